' Handles the main window's lifecycle, the Open command, the scale dialog and every mouse-down on
' the picture box, plus a decoder that turns a coded string into four text fields and checks its
' checksum. The form's shared state ties these together: soperation and synch pick what a click
' does, the user_point fields hold the anchor of a drag or rubber-band that later handlers finish,
' and current_tree, current_area, tree_move and point_move record the selection and what is being
' dragged. Most steps end with dsp_scrn so the view is redrawn after the state changes.
Imports System.Math
Imports System.IO
Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Either unsaved-changes check can veto the close by cancelling the event. The file is saved
    ''' only after both checks pass, and only when napp_path is set.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If chk_changes() = False Then e.Cancel = True : Exit Sub

        If chk_ana_changes() = False Then e.Cancel = True : Exit Sub

        If napp_path <> "" Then save_file("", 1)

        ' Cleared last, after any save, so nothing is drawn while the form closes.
        dsp_flag = False

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        startup()

        Exit Sub

    End Sub


    Private Sub zoomin_but_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles zoomin_but.Click

        zoomin()

    End Sub

    Private Sub zoomout_but_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles zoomout_but.Click

        zoomout()

    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' In anaz mode resizing does not redraw at all.
        If anaz Then Exit Sub
        ' disable_splitter is held True only for the length of this redraw and is reset straight
        ' after it.
        disable_splitter = True
        dsp_scrn()
        disable_splitter = False

    End Sub

    ''' <summary>
    ''' Brings the notes window up restored and on top, with nothing in its text selected.
    ''' </summary>
    Private Sub do_note_win()

        notes_win.Show()
        notes_win.WindowState = FormWindowState.Normal
        notes_win.BringToFront()
        notes_win.note_tb.SelectionLength = 0

    End Sub

    ''' <summary>
    ''' Remembers the path so the next Open dialog starts in the same folder with the same name,
    ''' then loads the file and shows the notes window only if the loaded notes are not empty.
    ''' </summary>
    Private Sub loada(ByVal ki As String)


        load_save_filenama = ki
        load_file(ki, False, 0, True)
        If notes_win.note_tb.Text <> "" Then do_note_win()
    End Sub

    Private Sub fm_open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fm_open.Click
        If anaz Then Exit Sub
        ' If the unsaved-changes check declines, no dialog is shown.
        If chk_changes() = False Then Exit Sub
        ofd.FileName = get_filename(load_save_filenama)
        ofd.InitialDirectory = remove_filename(load_save_filenama)
        ofd.Filter = "AllaVexow Files [ATF]|*.atf"
        ofd.Title = "Open AllaVexow Project File"
        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then loada(ofd.FileName)
    End Sub

#Region " Viewing Paper Size " 'Or Scale "
    Private Sub fp_sg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fp_sg.Click
        Dim gsclwin As gfx_scale
        gsclwin = New gfx_scale
        gsclwin.ShowDialog()
        ' A synch value of 1 after the dialog means a scale line is to be picked: the next
        ' mouse-down goes to hhh1. The project is marked as changed at the same time.
        If synch = 1 Then disable_gaff(False) : changes = True : dsp_scrn()
    End Sub
#End Region

    Private Sub pb_main_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pb_main.MouseDown
        'if in middle of sop and click with middle button then convert to moving window
        If soperation = 0 Then
            ' The middle button starts panning only when no other operation is under way. It also
            ' returns before the pick point is stored.
            If e.Button = Windows.Forms.MouseButtons.Middle Then soperation = 20 : midd_x = e.X : midd_y = e.Y : Cursor.Current = Cursors.SizeAll : Exit Sub
        End If
        ' The pick point is in picture-box pixels. convert_to_map turns it into map coordinates in
        ' pixel_x and pixel_y, which the tests below use.
        pb_main_xpick = e.X
        pb_main_ypick = e.Y
        If anaz Then Exit Sub
        ' These three menu items start disabled and are enabled again only when the right-click
        ' hits a tree or an area.
        rc_et.Enabled = False
        rc_eoh.Enabled = False
        rc_eon.Enabled = False

        'area stuff right click returns as lassoo because lassoo doesnt start
        'on coordinate basis only after second right click
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The hit tolerance is in map units and shrinks as zoom grows: at bit_zoom 2 a tree
            ' within 15 units counts.
            cas1_short = 30 / bit_zoom
            convert_to_map(e.X, e.Y)
            'check trees:
            For loop1_short = 1 To total_trees
                ' Trees are numbered from 1 to total_trees, but areas are stored from 0.
                ' current_area holds the area index plus one.
                If pixel_x > trees_xpos(loop1_short) - cas1_short And pixel_x < trees_xpos(loop1_short) + cas1_short Then
                    If pixel_y > trees_ypos(loop1_short) - cas1_short And pixel_y < trees_ypos(loop1_short) + cas1_short Then
                        current_tree = loop1_short : rc_et.Enabled = True : dsp_scrn() : Exit Sub
                    End If
                End If
            Next loop1_short


            'check areas
            If tot_areas <> 0 Then
                cas1_short = 10 / bit_zoom
                convert_to_map(pb_main_xpick, pb_main_ypick)
                For loop1_short = 0 To tot_areas - 1
                    ' Only areas whose status is 0 are hit-tested here, and only against their
                    ' first vertex, using a tighter tolerance of 10 / bit_zoom.
                    If areas_stat(loop1_short) = 0 Then
                        If pixel_x > areas_poz(loop1_short, 0, 0) - cas1_short Then
                            If pixel_x < areas_poz(loop1_short, 0, 0) + cas1_short Then
                                If pixel_y > areas_poz(loop1_short, 0, 1) - cas1_short Then
                                    If pixel_y < areas_poz(loop1_short, 0, 1) + cas1_short Then

                                        current_area = loop1_short + 1
                                        rc_eoh.Enabled = True
                                        rc_eon.Enabled = True
                                        update_area_menu()
                                        dsp_scrn()
                                        Exit Sub

                                    End If
                                End If
                            End If
                        End If
                    End If
                Next loop1_short
            End If

            If tot_areas <> 0 Then
                convert_to_map(pb_main_xpick, pb_main_ypick)

                ' The code relies on chk_areas leaving the zero-based index of the area that holds
                ' the point in cas1_short, or -1 when no area holds it.
                chk_areas(pixel_x, pixel_y, 99)
                If cas1_short <> -1 Then
                    current_area = cas1_short + 1
                    update_area_menu()
                    rc_eoh.Enabled = True
                    rc_eon.Enabled = True
                    dsp_scrn()
                Else
                    'do nothing
                End If
            End If

            ' A right-click never reaches the operation dispatch below, whether or not it hit
            ' anything.
            Exit Sub
        End If

        ' updated to have right click area on the 28/03/2000
        '        immediately.

        If synch = 1 Then GoTo hhh1
        ' The order of these tests matters: a pending scale pick (synch 1) comes before any
        ' soperation, and synch 2 is tested only after all the soperation cases.
        If soperation = 5 Then GoTo hhh2
        If soperation = 11 Then GoTo hhh3
        If soperation = 8 Then GoTo hhh4
        If soperation = 9 Then GoTo hhh5
        If soperation = 2 Then GoTo hhh6
        If soperation = 6 Then GoTo hhh7
        If soperation = 3 Or soperation = 1 Then GoTo hhh8
        If synch = 2 Then GoTo hhh9
        GoTo doithere
        '2 Multiple Line Draw
        '1 Move by Point
        '6 rectangles,
        '7 Moving COMPASS
        '8 Moving GONIOMETER
hhh1:

        ' First click of a scale pick: both ends of the rubber line start at the click, and synch
        ' 2 sends the next click to hhh9.
        sop_lab.Visible = False
        synch = 2
        convert_to_map(pb_main_xpick, pb_main_ypick)

        user_point_x = pixel_x
        user_point_y = pixel_y
        user_point_x2 = pixel_x
        user_point_y2 = pixel_y
        user_point = 1
        make_copy()
        dsp_scrn()
        Exit Sub

hhh2:
        ' Turns the operation from 5 into 6, so the next click ends the rectangle in hhh7. The
        ' rectangle is anchored at this click.
        soperation = soperation + 1
        convert_to_map(pb_main_xpick, pb_main_ypick)
        user_point_x = pixel_x
        user_point_y = pixel_y
        user_point_x2 = pixel_x
        user_point_y2 = pixel_y
        user_point = 1
        make_copy()
        dsp_scrn()
        sop_lab.Visible = False
        Exit Sub

hhh3:
        soperation = 0
        convert_to_map(pb_main_xpick, pb_main_ypick)
        ' dsp_flag is kept False while both scrollbars are moved and set True again before the one
        ' explicit redraw. Zoom is fixed at 2 and the view is centred on the click.
        dsp_flag = False
        vb_hsb.Value = pixel_x
        vb_vsb.Value = pixel_y
        dsp_flag = True
        bit_zoom = 2.0
        dsp_scrn()
        sop_lab.Visible = False
        disable_gaff(True)
        Exit Sub

hhh4:
        soperation = 0
        convert_to_map(pb_main_xpick, pb_main_ypick)
        ' Same re-centring as hhh3, but the zoom is left as it is.
        dsp_flag = False
        vb_hsb.Value = pixel_x
        vb_vsb.Value = pixel_y
        dsp_flag = True
        dsp_scrn()
        sop_lab.Visible = False
        disable_gaff(True)
        Exit Sub

hhh5:
        soperation = 0
        convert_to_map(pb_main_xpick, pb_main_ypick)
        ' The grid origin is set to the clicked map point.
        grid_x = pixel_x
        grid_y = pixel_y
        dsp_scrn()
        sop_lab.Visible = False
        disable_gaff(True)
        Exit Sub

hhh6:
        ' Turns the operation from 2 into 3 and anchors a line at the click, so the next click
        ' goes to hhh8.
        soperation = 3
        convert_to_map(pb_main_xpick, pb_main_ypick)
        user_point_x = pixel_x
        user_point_y = pixel_y
        user_point_x2 = pixel_x
        user_point_y2 = pixel_y
        user_point = 1
        make_copy()
        dsp_scrn()
        sop_lab.Visible = False
        Exit Sub

hhh7:
        use_copy = False
        x1 = user_point_x
        y1 = user_point_y
        x2 = user_point_x2
        y2 = user_point_y2
        ' The corners are put in order so that x1 <= x2 and y1 <= y2, however the rectangle was
        ' dragged.
        If x1 > x2 Then cas1_single = x2 : x2 = x1 : x1 = cas1_single
        If y1 > y2 Then cas1_single = y2 : y2 = y1 : y1 = cas1_single
        If soperation = 6 Then
            dsp_flag = False
            ' Zooms so the rectangle's width fills the picture box. For example, x1 = 100, x2 =
            ' 300 and a box 800 wide give bit_zoom 4, and the view is centred at x = 200. A
            ' rectangle with no width leaves the zoom unchanged.
            If x2 > x1 Then bit_zoom = pb_main.Width / (x2 - x1)
            vb_hsb.Value = x1 + (x2 - x1) / 2
            vb_vsb.Value = y1 + (y2 - y1) / 2
            dsp_flag = True
        End If
        disable_gaff(True)
        soperation = 0
        dsp_scrn()
        Exit Sub

hhh8:
        soperation = 0
        ' Ends a line or move-by-point operation and drops the saved copy from display.
        use_copy = False
        disable_gaff(True)
        dsp_scrn()
        Exit Sub

hhh9:
        sop_lab.Visible = False
        synch = 3
        ' The picked line's length is the hypotenuse of its x and y spans, truncated to a whole
        ' number. For example, spans of 30 and 40 give 50. synch 3 tells the scale dialog to use
        ' synch_pixel.
        pixel_x = Abs(user_point_x - user_point_x2)
        pixel_y = Abs(user_point_y - user_point_y2)
        pixel_x = (pixel_x ^ 2 + pixel_y ^ 2) ^ 0.5
        pixel_x = Int(pixel_x)
        synch_pixel = pixel_x
        Dim gsclwin As gfx_scale
        gsclwin = New gfx_scale
        gsclwin.ShowDialog()
        disable_gaff(True)

        use_copy = False
        dsp_scrn()
        Exit Sub

doithere:
        cas1_short = 10 / bit_zoom
        convert_to_map(e.X, e.Y)

        'check trees:
        For loop1_short = 1 To total_trees
            ' With no operation pending, a click on the tree that is already selected starts
            ' dragging it, unless editing is locked. A click on any other tree just selects it.
            If pixel_x > trees_xpos(loop1_short) - cas1_short And pixel_x < trees_xpos(loop1_short) + cas1_short Then
                If pixel_y > trees_ypos(loop1_short) - cas1_short And pixel_y < trees_ypos(loop1_short) + cas1_short Then
                    If current_tree = loop1_short Then
                        If Not locked Then
                            tree_move = current_tree
                            user_point_x = trees_xpos(loop1_short)
                            user_point_y = trees_ypos(loop1_short)
                            user_point_x2 = trees_xpos(loop1_short)
                            user_point_y2 = trees_ypos(loop1_short)
                            user_point = 1
                            make_copy()
                            disable_gaff(False)
                            dsp_scrn()
                            Exit Sub
                        Else
                            ' When locked, the cursor shows No and the loop goes on checking the
                            ' rest.
                            Cursor.Current = Cursors.No
                        End If
                    Else
                        current_tree = loop1_short
                        dsp_scrn()
                        Exit Sub
                    End If
                End If
            End If
        Next loop1_short

        'check areas
        If tot_areas <> 0 Then
            cas1_short = 10 / bit_zoom
            convert_to_map(pb_main_xpick, pb_main_ypick)
            For loop1_short = 0 To tot_areas - 1
                If areas_stat(loop1_short) = 0 Then
                    If pixel_x > areas_poz(loop1_short, 0, 0) - cas1_short Then
                        If pixel_x < areas_poz(loop1_short, 0, 0) + cas1_short Then
                            If pixel_y > areas_poz(loop1_short, 0, 1) - cas1_short Then
                                If pixel_y < areas_poz(loop1_short, 0, 1) + cas1_short Then
                                    ' Area first vertices act like trees: a click on the selected
                                    ' area's vertex starts moving that area, and a click on
                                    ' another area's vertex selects that area.
                                    If current_area - 1 = loop1_short Then
                                        If Not locked Then
                                            point_move = current_area
                                            user_point_x = areas_poz(loop1_short, 0, 0)
                                            user_point_y = areas_poz(loop1_short, 0, 1)
                                            user_point_x2 = areas_poz(loop1_short, 0, 0)
                                            user_point_y2 = areas_poz(loop1_short, 0, 1)
                                            user_point = 1
                                            make_copy()
                                            disable_gaff(False)
                                            dsp_scrn()
                                            Exit Sub
                                        Else
                                            Cursor.Current = Cursors.No
                                        End If
                                    Else
                                        current_area = loop1_short + 1
                                        update_area_menu()
                                        dsp_scrn()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next loop1_short
        End If

        If tot_areas <> 0 Then

            ' Indexes with current_area - 1, so this needs an area to be selected (current_area >=
            ' 1) whenever any areas exist.
            If areas_stat(current_area - 1) = 1 Then
                If Not locked Then


                    'check THE LINES
                    cas1_short = 10 / bit_zoom
                    convert_to_map(pb_main_xpick, pb_main_ypick)

                    ' Areas with status 1 have their five vertices, 0 to 4, tested. point_move2
                    ' records which vertex is being dragged.
                    For loop1_short = 0 To 4
                        If pixel_x > areas_poz(current_area - 1, loop1_short, 0) - cas1_short Then
                            If pixel_x < areas_poz(current_area - 1, loop1_short, 0) + cas1_short Then
                                If pixel_y > areas_poz(current_area - 1, loop1_short, 1) - cas1_short Then
                                    If pixel_y < areas_poz(current_area - 1, loop1_short, 1) + cas1_short Then
                                        point_move = current_area
                                        point_move2 = loop1_short
                                        user_point_x = areas_poz(current_area - 1, loop1_short, 0)
                                        user_point_y = areas_poz(current_area - 1, loop1_short, 1)
                                        user_point_x2 = areas_poz(current_area - 1, loop1_short, 0)
                                        user_point_y2 = areas_poz(current_area - 1, loop1_short, 1)
                                        user_point = 1
                                        make_copy()
                                        disable_gaff(False)
                                        dsp_scrn()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    Next loop1_short
                    '---------------------

                Else
                    Cursor.Current = Cursors.No
                End If
            End If
        End If

        If tot_areas <> 0 Then
            convert_to_map(pb_main_xpick, pb_main_ypick)

            ' A click inside an area's outline, not on a vertex, only selects that area.
            chk_areas(pixel_x, pixel_y, 99)
            If cas1_short <> -1 Then
                current_area = cas1_short + 1
                update_area_menu()
                dsp_scrn()
                Exit Sub
            End If
        End If

        'check compass
        If compass And soperation = 0 And Not compass_lock Then
            ' The compass and title boxes are tested in picture-box pixels, not map units. The
            ' grab offset inside the box is kept in user_point so the box follows the cursor
            ' without jumping.
            If pb_main_xpick > compass_x And pb_main_xpick < compass_x + compass_w Then
                If pb_main_ypick > compass_y And pb_main_ypick < compass_y + compass_h Then
                    soperation = 7
                    user_point_x = pb_main_xpick - compass_x
                    user_point_y = pb_main_ypick - compass_y
                    Cursor.Current = Cursors.SizeAll
                    disable_gaff(False)
                    dsp_scrn()
                    Exit Sub
                End If
            End If
        End If

        If title_win And soperation = 0 Then
            If pb_main_xpick > title_x And pb_main_xpick < title_x + title_w Then
                If pb_main_ypick > title_y And pb_main_ypick < title_y + title_h Then
                    soperation = 10
                    user_point_x = pb_main_xpick - title_x
                    user_point_y = pb_main_ypick - title_y
                    Cursor.Current = Cursors.SizeAll
                    disable_gaff(False)
                    dsp_scrn()
                    Exit Sub
                End If
            End If
        End If

        '------------------
        If soperation = 0 Then
            ' A left click that hits nothing starts panning, from the same pan mode as the middle
            ' button.
            If e.Button = Windows.Forms.MouseButtons.Left Then soperation = 20 : midd_x = e.X : midd_y = e.Y : Cursor.Current = Cursors.SizeAll
        End If

    End Sub

#Region " string code stuff "

    ''' <summary>
    ''' Reads two two-digit decimal fields from sax: ua from positions peep*6+1 and +2, and ub from
    ''' positions +4 and +5. That is the (2*peep)th and (2*peep+1)th entries of a comma-separated
    ''' list. The character in dax at position ua + ub*17 + 1 is then picked, so dax must be at
    ''' least that long. For example, fields 03 and 02 pick position 3 + 34 + 1 = 38.
    ''' </summary>
    Private Function decode_char(ByVal sax As String, ByVal dax As String, ByVal peep As Integer, ByVal csum As Byte) As Integer

        Dim ua, ub, uc As Integer
        Dim cas1_int As Integer

        cas1_int = Asc(Mid(sax, peep * 6 + 1, 1)) - 48
        cas1_int *= 10
        ua = Asc(Mid(sax, peep * 6 + 1 + 1, 1)) - 48
        ua += cas1_int

        cas1_int = Asc(Mid(sax, peep * 6 + 1 + 3, 1)) - 48
        cas1_int *= 10
        ub = Asc(Mid(sax, peep * 6 + 1 + 1 + 3, 1)) - 48
        ub += cas1_int

        cas1_int = ua + ub * 17
        cas1_int += 1

        cas1_int = Asc(Mid(dax, cas1_int, 1))

        ' 0 sonuc pafta algoritmasi
        If csum = 0 Then
            cas1_int += ua
            cas1_int += ub
            If Not cas1_int = 95 Then
                If cas1_int < 65 Then Return 0
                If cas1_int > 122 Then Return 0
                If cas1_int > 90 And cas1_int < 97 Then Return 0
            Else
                cas1_int = 32
            End If
        End If

        'normal char
        If csum = 2 Then
            cas1_int -= ua
            cas1_int -= ub
            If cas1_int < 48 Then Return 0
            If cas1_int > 57 Then Return 0
        End If

        Return cas1_int

    End Function

    ''' <summary>
    ''' Each table holds two entries for every character read, so its entry count is twice its loop
    ''' count: 40 entries give 20 characters and 12 give 6. The results go into the form fields
    ''' neen, aeen, ueen and ceen. The function returns 1 for a rejected letter, 0 for a checksum
    ''' mismatch, and the checksum itself when it matches.
    ''' </summary>
    Private Function decode(ByVal stok As String) As Integer
        Dim ef1, ef2, ef3 As String
        Dim ef4 As String = "08,13,08,08,09,16,10,06,00,06,00,16,16,08,13,03,04,00,15,16,01,02,03,08,05,14,16,02,00,11,04,03,09,01,02,13,13,08,12,12"
        ef2 = "07,06,05,02,10,00,14,05,15,06,01,07,00,13,11,16,13,13,01,00,00,01,16,14,10,09,09,05,05,04,02,04,01,12,01,16,13,16,10,03,08,03,15,12,05,11,16,12,06,01,14,11,14,13,05,07,03,16,11,01"
        Dim ef5 As String = "08,00,00,08,16,04,16,16,07,10"
        ef1 = "16,00,02,02,11,10,02,15,05,05"
        ef3 = "15,03,04,16,03,00,06,05,14,08,06,16"

        ' Each field is cleared before it is filled, so an early return leaves the fields already
        ' filled plus one partial field.
        neen = ""
        Dim x, ua, ub, retval, uc, ud As Integer
        Dim checksum_val As Double
        Dim bax, se, checksum_str As String
        Dim cux As Boolean

        For x = 0 To 19
            retval = decode_char(ef4, stok, x, 0)
            If retval = 0 Then Return 1
            neen = neen & Chr(retval)
        Next x

        aeen = ""
        For x = 0 To 29
            retval = decode_char(ef2, stok, x, 0)
            If retval = 0 Then Return 1
            aeen = aeen & Chr(retval)
        Next x

        ueen = ""
        For x = 0 To 4
            retval = decode_char(ef5, stok, x, 0)
            If retval = 0 Then Return 1
            ueen = ueen & Chr(retval)
        Next x

        ceen = ""
        For x = 0 To 4
            retval = decode_char(ef1, stok, x, 0)
            If retval = 0 Then Return 1
            ceen = ceen & Chr(retval)
        Next x

        bax = ""

        ' The same six position pairs are read twice: once raw (mode 1) to build bax, and once as
        ' digits (mode 2) to build the checksum text.
        For x = 0 To 5
            bax = bax & Chr(decode_char(ef3, stok, x, 1))
        Next x

        checksum_str = ""

        For x = 0 To 5
            checksum_str = checksum_str & Chr(decode_char(ef3, stok, x, 2))
        Next x

        retval = 0

        ' The checksum is the sum of the character codes of the whole input minus the codes of the
        ' six raw characters in bax. It must equal the number that Val reads from the six digit
        ' characters.
        For x = 1 To Len(stok)
            retval += Asc(Mid(stok, x, 1))
        Next x

        For x = 1 To Len(bax)
            retval -= Asc(Mid(bax, x, 1))
        Next x


        checksum_val = Val(checksum_str)

        If Not checksum_val = retval Then Return 0

        Return retval

    End Function

#End Region
End Class
End Namespace
