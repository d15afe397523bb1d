' Exports a tree's shadow outline as a text command script while drawing the same outline on
' screen, sums shadow and overlap areas from per-column tables, nudges trees and area points away
' from nearby objects, resets tree and program state, loads a background bitmap from a file or the
' clipboard, and keeps a five-entry recent-file list. conv_alison reads 801 columns forward along
' row 0 and then backward along row 1, so the script path and the screen polygon each form one
' closed loop. Most routines share form and module scratch fields such as x1, y1, x2, y2 and the
' loop counters, so calling one overwrites values another may have left there.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form
#Region "Conv Alison To AutoCAD"
    Private Sub conv_alison(ByVal taka As Boolean, ByVal figgy As String)
        Dim ann_tree As Byte
        Dim pcou As Integer
        Dim startx, starty As Single
        Dim plot As Boolean
        main_code.get_dime(current_tree, 0)
        ' When target_hght_stat is zero, nothing is written or drawn and control jumps straight to
        ' the refresh at lex_fime.
        If target_hght_stat = 0 Then GoTo lex_fime
        ' With taka False the shadow is recomputed by do_shadey and read from table slot 0;
        ' otherwise the current tree's own slot is read. The screen origin is the same in both
        ' cases, e.g. tree x 1200, window_x 1000, bit_zoom 0.75 gives actual_x 150.
        If taka = False Then
            do_shadey(True, False, current_tree, CShort(cmin), cday, cmonth, False)
            ann_tree = 0
            actual_x = (trees_xpos(current_tree) - window_x) * bit_zoom
            actual_y = (trees_ypos(current_tree) - window_y) * bit_zoom
        Else
            ann_tree = current_tree
            actual_x = (trees_xpos(ann_tree) - window_x) * bit_zoom
            actual_y = (trees_ypos(ann_tree) - window_y) * bit_zoom
        End If
        pcou = 0
        plot = False
        Dim first_round, lins As Boolean
        Dim starx, stary, scart1, scart2 As Single
        Dim xx1, yy1 As Single
        Dim base_q As Byte
        ' 1603 slots cover at most 801 points from each of the two passes.
        ReDim com(1602)
        Dim oem As IO.StreamWriter
        ' FileMode.Create truncates any existing file at this path.
        oem = New IO.StreamWriter(IO.File.Open(figgy, IO.FileMode.Create))
        pcou = 0
        first_round = False

        Dim tdiv As Short
        tdiv = 1
        ' With acad_unit set, every written coordinate is divided by 1000, so 2500 is written as
        ' 2.5.
        If acad_unit = True Then tdiv = 1000
        base_q = 0
        oem.WriteLine("circle")
        oem.WriteLine("@0,0")
        oem.WriteLine(500 / tdiv)
        For main_code.loop1_short = -400 To 400

            ' Column index is the loop value plus 400, so -400..400 maps to 0..800; columns whose
            ' row-0 value is zero are skipped.
            If main_code.alizon(ann_tree, main_code.loop1_short + 400, 0) <> 0 Then
                x1 = main_code.alizon_x(ann_tree, main_code.loop1_short + 400, 0)
                y1 = main_code.alizon(ann_tree, main_code.loop1_short + 400, 0)
                ' The first present column starts the line command. Written y values are negated
                ' while screen y values are not, so the two outputs are vertically flipped
                ' relative to each other.
                If first_round = False Then
                    startx = x1
                    starty = y1 * -1
                    first_round = True
                    oem.WriteLine("line")
                    oem.WriteLine("@" & x1 / tdiv & "," & y1 * -1 / tdiv)
                    scart1 = x1
                    scart2 = y1 * -1
                Else
                    ' After the first point, only every acad_frequency-th point is written, as a
                    ' displacement from the last written point held in scart1/scart2. E.g. last
                    ' (100,-50), current x1 130, y1 80 with tdiv 1 writes @30,-30; a zero
                    ' displacement writes nothing.
                    base_q = base_q + 1
                    If base_q >= acad_frequency Then
                        base_q = 0
                        starx = (x1 - scart1) / tdiv
                        stary = (y1 * -1 - scart2) / tdiv
                        If starx = 0 And stary = 0 Then
                        Else
                            oem.WriteLine("@" & starx & "," & stary)
                        End If
                        scart1 = x1
                        scart2 = y1 * -1
                    End If
                End If
                ' Every present point goes to the screen and into com, whatever the acad_frequency
                ' thinning; table values are scaled down by gfx_zoom and offset by the tree's
                ' screen origin.
                x1 = actual_x + x1 / gfx_zoom
                y1 = actual_y + y1 / gfx_zoom
                com(pcou).X = Int(x1)
                com(pcou).Y = Int(y1)
                pcou = pcou + 1
                ' The first screen point is kept in xx1/yy1 so the outline can be closed after the
                ' return pass.
                If plot = False Then
                    xx1 = x1
                    yy1 = y1
                    x2 = x1
                    y2 = y1
                    plot = True
                Else
                    m_gra.DrawLine(Pens.Red, x2, y2, x1, y1)
                    x2 = x1
                    y2 = y1
                End If
            End If

        Next
        ' Priming base_q to acad_frequency makes the first point of the return pass always
        ' written.
        base_q = acad_frequency
        cas1_short = 400
        ' The return pass walks columns 800 down to 0 through cas1_short, reading row 1 but
        ' testing presence on row 0, so it visits the same columns as the forward pass.
        For main_code.loop1_short = -400 To 400
            If main_code.alizon(ann_tree, cas1_short + 400, 0) <> 0 Then

                x1 = main_code.alizon_x(ann_tree, cas1_short + 400, 1)
                y1 = main_code.alizon(ann_tree, cas1_short + 400, 1)

                base_q = base_q + 1
                If base_q >= acad_frequency Then
                    base_q = 0
                    starx = (x1 - scart1) / tdiv
                    stary = (y1 * -1 - scart2) / tdiv
                    If starx = 0 And stary = 0 Then
                    Else
                        oem.WriteLine("@" & starx & "," & stary)
                    End If
                    scart1 = x1
                    scart2 = y1 * -1
                End If

                x1 = actual_x + x1 / gfx_zoom
                y1 = actual_y + y1 / gfx_zoom
                ' The screen line continues from the last forward-pass point, joining the two
                ' passes.
                m_gra.DrawLine(Pens.Red, x2, y2, x1, y1)
                x2 = x1
                y2 = y1
                com(pcou).X = Int(x1)
                com(pcou).Y = Int(y1)
                pcou = pcou + 1

            End If
            cas1_short = cas1_short - 1
        Next
        ' Both outputs are closed: a screen segment back to the first point, and a final
        ' displacement back to startx/starty, followed by an empty line.
        m_gra.DrawLine(Pens.Red, x2, y2, xx1, yy1)
        oem.WriteLine("@" & (startx - scart1) / tdiv & "," & (starty - scart2) / tdiv)
        oem.WriteLine()
        oem.Close()
        ' com is trimmed to the points actually stored so that DrawPolygon receives no unused zero
        ' entries.
        ReDim Preserve com(pcou - 1)
        m_gra.DrawPolygon(Pens.Blue, com)
lex_fime:
        pb_main.Refresh()
    End Sub
#End Region
#Region "Get Shadow / Daninka Size"
    ''' <summary>
    ''' Adds, for each column present in row 0, the row gap divided by 1000 and multiplied by 0.25
    ''' into shad_area; a gap of 2000 adds 0.5. The result lives in the field; the return value is
    ''' always 0.
    ''' </summary>
    Private Function get_array_area(ByVal taked As Byte) As Byte
        shad_area = 0
        For loop1_short = -400 To 400
            If main_code.alizon(taked, loop1_short + 400, 0) <> 0 Then
                y1 = main_code.alizon(taked, loop1_short + 400, 0)
                y2 = main_code.alizon(taked, loop1_short + 400, 1)
                shad_area = shad_area + (((Math.Abs(y2 - y1)) / 1000) * 0.25)
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Same summation into overlap_area from the dano table, but only for columns whose two
    ''' dano_cont flags are both True.
    ''' </summary>
    Private Function get_overlap_area(ByVal taked As Byte) As Byte
        overlap_area = 0
        For loop1_short = -400 To 400
            If main_code.dano_cont(taked, loop1_short + 400, 0) = False Or _
                main_code.dano_cont(taked, loop1_short + 400, 1) = False Then
            Else
                y1 = main_code.dano(taked, loop1_short + 400, 0)
                y2 = main_code.dano(taked, loop1_short + 400, 1)
                overlap_area = overlap_area + (((Math.Abs(y2 - y1)) / 1000) * 0.25)
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Moves tree tnum by -100 on both axes whenever it lies strictly within 50 units of another
    ''' tree on both axes, then rescans every tree from the start; it ends once a full pass finds no
    ''' neighbour. E.g. (1000,1000) near (1030,980) moves to (900,900), which is 130 and 80 away and
    ''' stays.
    ''' </summary>
    Private Sub mod_tree_position(ByVal tnum As Byte)
        Dim nook As Boolean
        nook = False
        While nook = False
            nook = True
            x1 = trees_xpos(tnum)
            y1 = trees_ypos(tnum)
            For main_code.cas1_short = 1 To main_code.total_trees
                If CInt(main_code.cas1_short) <> tnum Then
                    x2 = trees_xpos(main_code.cas1_short)
                    y2 = trees_ypos(main_code.cas1_short)
                    If x1 > x2 - 50 And x1 < x2 + 50 And _
                    y1 > y2 - 50 And y1 < y2 + 50 Then
                        x1 = x1 - 100
                        y1 = y1 - 100
                        trees_xpos(tnum) = Int(x1)
                        trees_ypos(tnum) = Int(y1)
                        nook = False
                        Exit For
                    End If
                End If

            Next
        End While
    End Sub
#End Region
    ''' <summary>
    ''' Two phases on point 0 of area anum: first it is moved away from every tree, then away from
    ''' the points of every other area, each phase repeating until a full scan moves nothing.
    ''' </summary>
    Private Sub mod_point_position(ByVal anum As Byte)
        Dim nook As Boolean
        nook = False
        While nook = False
            nook = True
            x1 = areas_poz(anum, 0, 0)
            y1 = areas_poz(anum, 0, 1)
            For main_code.cas1_short = 1 To main_code.total_trees
                x2 = trees_xpos(main_code.cas1_short)
                y2 = trees_ypos(main_code.cas1_short)
                If x1 > x2 - 50 And x1 < x2 + 50 And _
                    y1 > y2 - 50 And y1 < y2 + 50 Then
                    x1 = x1 - 100
                    y1 = y1 - 100
                    areas_poz(anum, 0, 0) = Int(x1)
                    areas_poz(anum, 0, 1) = Int(y1)
                    nook = False
                    Exit For
                End If
            Next
        End While
        nook = False
        While nook = False
            nook = True
            x1 = areas_poz(anum, 0, 0)
            y1 = areas_poz(anum, 0, 1)
            For main_code.cas1_short = 0 To tot_areas - 1
                If CInt(main_code.cas1_short) <> anum Then
                    ' Areas whose areas_stat is 0 are checked only at point 0; others at points 0
                    ' to 4.
                    If main_code.areas_stat(main_code.cas1_short) = 0 Then
                        loop2_short = 0
                    Else
                        loop2_short = 4
                    End If
                    For loop1_short = 0 To loop2_short
                        x2 = areas_poz(main_code.cas1_short, loop1_short, 0)
                        y2 = areas_poz(main_code.cas1_short, loop1_short, 1)
                        If x1 > x2 - 50 And x1 < x2 + 50 And _
                        y1 > y2 - 50 And y1 < y2 + 50 Then
                            x1 = x1 - 100
                            y1 = y1 - 100
                            areas_poz(anum, 0, 0) = Int(x1)
                            areas_poz(anum, 0, 1) = Int(y1)
                            nook = False
                            ' This leaves only the point loop; the area scan continues with the
                            ' moved x1/y1, and nook False forces another full pass.
                            Exit For
                        End If
                    Next
                End If
            Next
        End While
    End Sub
    ''' <summary>
    ''' When nemoo is set, trees 1 to 10 get dimensions scaled from tate and rate_x; e.g. tate 10
    ''' gives aythh 7000 and ayshh 1000.
    ''' </summary>
    Private Sub arrest()
        If main_code.nemoo Then
            For main_code.cas1_single = 1 To 10
                aycs(main_code.cas1_single, 0, 0) = main_code.tate * 200
                aycs(main_code.cas1_single, 0, 1) = rate_x * 2000
                aycs(main_code.cas1_single, 0, 2) = rate_x * 2000
                aycs(main_code.cas1_single, 0, 3) = 5000
                aythh(main_code.cas1_single) = tate * 600 + 1000
                ayshh(main_code.cas1_single) = tate * 100
                aycs(main_code.cas1_single, 1, 0) = rate_x * 1000
                aycs(main_code.cas1_single, 1, 1) = rate_x * 1000
                aycs(main_code.cas1_single, 1, 2) = rate_x * 1000
                aycs(main_code.cas1_single, 1, 3) = rate_x * 1000
                trees_shape_p(main_code.cas1_single) = 50
                trees_shape_s(main_code.cas1_single) = False
            Next
        End If
    End Sub
#Region "Re-Set Tree"
    ''' <summary>
    ''' Gives tree tnum fixed default dimensions, shape values and name, and places it at the
    ''' current view origin.
    ''' </summary>
    Private Sub rst_tree(ByVal tnum As Byte)
        aycs(tnum, 0, 0) = 6000
        aycs(tnum, 0, 1) = 6000
        aycs(tnum, 0, 2) = 6000
        aycs(tnum, 0, 3) = 6000
        aythh(tnum) = 16000
        ayshh(tnum) = 3000
        aycs(tnum, 1, 0) = 3000
        aycs(tnum, 1, 1) = 3000
        aycs(tnum, 1, 2) = 3000
        aycs(tnum, 1, 3) = 3000
        trees_shape_p(tnum) = 50
        trees_shape_s(tnum) = False
        trees_xpos(tnum) = view_x
        trees_ypos(tnum) = view_y
        trees_name(tnum) = "New Tree"
    End Sub
#End Region
#Region "Install Source Bitmap"

    Friend Sub set_source(ByVal filen As String, ByVal scalar As Boolean)
        Dim dataObject As IDataObject
        Dim ring As String
        If plan_stat = True Then
            If MsgBox("Do you wish to overwrite the existing plan?", MsgBoxStyle.YesNo, "Insert Plan") = MsgBoxResult.No Then Exit Sub
        End If
        ' plan_stat is cleared before the source is checked, so an empty clipboard leaves it False
        ' and exits.
        dataObject = Clipboard.GetDataObject
        On Error GoTo err_file
        plan_stat = False
        ' An empty filen means the clipboard bitmap is used.
        If filen = "" Then
            If dataObject.GetDataPresent(GetType(Bitmap)) Then
                If Not s_bit Is Nothing Then s_bit.Dispose()
                If Not s_gra Is Nothing Then s_gra.Dispose()
                ring = Dir(napp_path & "arbor_image.tmp", FileAttribute.Normal)
                If ring <> "" Then Kill(napp_path & "arbor_image.tmp")
                s_bit = CType(dataObject.GetData(GetType(Bitmap)), Bitmap)
            Else
                Exit Sub
            End If
        Else
            If Not s_bit Is Nothing Then s_bit.Dispose()
            If Not s_gra Is Nothing Then s_gra.Dispose()
            ring = Dir(napp_path & "arbor_image.tmp", FileAttribute.Normal)
            If ring <> "" Then Kill(napp_path & "arbor_image.tmp")
            ' The bitmap is loaded from a copy in the application folder, so the user's file is
            ' not held open by the Bitmap; backslashes become the platform separator.
            FileCopy(filen, napp_path & "arbor_image.tmp")
            s_bit = New Bitmap((napp_path & "arbor_image.tmp").Replace("\", IO.Path.DirectorySeparatorChar))
        End If
        plan_w = s_bit.Width
        plan_h = s_bit.Height
        ' A bitmap under 100 pixels on either side is disposed and rejected, leaving plan_stat
        ' False.
        If plan_w < 100 Or plan_h < 100 Then
            MsgBox("The specified bitmap has a size of " & plan_w & " x " & plan_h & " pixels. " & _
            "It must have both its height and width greater than 100 pixels.", MsgBoxStyle.Critical, "Error - Abort Operation")
            If Not s_bit Is Nothing Then s_bit.Dispose()
            Exit Sub
        End If
        ' Centres the plan on the origin: an 800 x 600 bitmap gives plan_x -400 and plan_y -300.
        plan_x = -(s_bit.Width / 2)
        plan_y = -(s_bit.Height / 2)
        s_gra = Graphics.FromImage(s_bit)
        plan_stat = True
        If scalar = True Then scaled = False
        Exit Sub
' Any runtime error after On Error lands here and leaves no plan marked as loaded.
err_file:
        MsgBox("The following error was returned by Windows:" & nl & nl & Err.Description, , "Error in Install Bitmap")
        plan_stat = False
    End Sub
#End Region
#Region "Reset"
    Private Sub reset()
        scaled = True
        If Not s_bit Is Nothing Then s_bit.Dispose()
        store_z = 0
        total_trees = 1
        current_tree = 1
        ' total_trees and current_tree are already 1 when redim_arrays runs.
        redim_arrays()
        trace = 0
        shadow = True
        show_current = False

        prog_pixel = 100
        prog_meter = 5000
        bit_zoom = 0.75
        plan_stat = False
        back_text = False
        locked = False
        clear_area_data()

        tot_areas = 0
        current_area = 1
        outline = True
        thatch = True
        bhatch = True

        cmin = 720
        cday = 20
        cmonth = 5
        ' The year comes from the system clock; the other time fields take fixed defaults.
        cyeara = CType(DateAndTime.Year(Now), Short)
        hide_area = False
        grid_x = 0 : grid_y = 0
        load_reset()
        ' The view origin is zeroed before rst_tree(1), so tree 1 is placed at 0,0 and the scroll
        ' bars follow it.
        view_x = 0 : view_y = 0
        rst_tree(1)
        vb_hsb.Value = trees_xpos(current_tree)
        vb_vsb.Value = trees_ypos(current_tree)
        clear_note()
        clear_ali()
        update_area_menu()
        update_tree_menu()

        set_dst(0, cyeara)
        ' The change flags are cleared last, after every reset step above has run.
        changes = False
        scanner_changes = False
    End Sub
    ''' <summary>
    ''' Cancels any in-progress point or tree move, copy or opacity adjustment and clears the
    ''' pending tree size values.
    ''' </summary>
    Private Sub load_reset()
        user_point = 0
        user_point2 = 0
        point_move = 0
        tree_move = 0
        use_copy = False
        soperation = 0
        adj_area_opacity = False
        aso_pan.Visible = False
        adj_plan_opacity = False
        adj_grid_opacity = False
        adj_xshad_opacity = False
        adj_bshad_opacity = False
        adj_tshad_opacity = False
        tree_hgt_m = 0
        tree_hgt_p = 0
        tree_sprd_m = 0
        tree_sprd_p = 0
    End Sub
#End Region
#Region "History"
    ''' <summary>
    ''' Pushes aman to the front of the five-entry list, dropping the last entry; nothing changes if
    ''' it is already first. A name deeper in the list is not removed, so [a,b,c,d,e] plus b becomes
    ''' [b,a,b,c,d].
    ''' </summary>
    Private Sub sort_history(ByVal aman As String)
        If history(0) = aman Then
        Else
            history(4) = history(3)
            history(3) = history(2)
            history(2) = history(1)
            history(1) = history(0)
            history(0) = aman
        End If
    End Sub
    Private Sub load_history(ByVal aman As Byte)
        ' Loading is skipped when anaz is set or when chk_changes returns False.
        If anaz = True Then Exit Sub
        If chk_changes = False Then Exit Sub
        loada(history(aman))
    End Sub
    Friend Sub clr_history()
        history(0) = ""
        history(1) = ""
        history(2) = ""
        history(3) = ""
        history(4) = ""
    End Sub
#End Region
End Class
End Namespace
