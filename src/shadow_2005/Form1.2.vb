' Draws and manages the main map view of a tree-shadow planning form: dsp_scrn is the central
' redraw that rebuilds the bitmap, draws areas, shadows, trees and overlays, then calls
' dsp_stat_bar to report the computed areas. The area editing routines (add_point, add_area,
' delete_area) change the shared area counters and then call dsp_scrn, so every edit is followed
' by a full repaint. Coordinate helpers share form-level fields: window_x/window_y and
' pixel_x/pixel_y are written by one routine and read by the next, so calls must run in order. A
' web check reads an update text file and reports version and news lines.
Imports System.Drawing.Drawing2D

Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' STAThread gives the UI thread the single-threaded apartment that Windows Forms needs, and
    ''' Application.Run keeps the message loop alive until the default Form1 instance closes.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(My.Forms.Form1)
    End Sub

    'dsp_stat_bar  -  displays the status of the settings in the status bar
    Private Sub dsp_stat_bar()
        stat_bar.Panels(0).Text = "Current Tree: " & trees_name(current_tree)
        ' grid_size is divided by 1000 for display, so a grid_size of 5000 shows as "Grid Size:
        ' 5m".
        stat_bar.Panels(1).Text = "Grid Size: " & CStr(grid_size / 1000) & "m"
        If show_current Then
            stat_bar.Panels(2).Text = "Process CURRENT"
        Else
            stat_bar.Panels(2).Text = "Process ALL"
        End If
        If time_type Then
            stat_bar.Panels(3).Text = "LOCAL TIME"
        Else
            stat_bar.Panels(3).Text = "SOLAR TIME"
        End If
        If shadow Then
            ' Chr(178) is the superscript two character, so the area reads as square metres.
            stat_bar.Panels(4).Text = "Shadow: " & CStr(Math.Round(tree_area, 2)) & "m " & Chr(178)
        Else
            stat_bar.Panels(4).Text = "Shadow: -"
        End If
        ' Overlap only has meaning when a reference object area exists, so it is shown only when
        ' area_area is non-zero and shadows are turned on.
        If area_area <> 0 Then
            stat_bar.Panels(5).Text = "Object: " & CStr(Math.Round(area_area, 2)) & "m " & Chr(178)
            If shadow Then
                stat_bar.Panels(6).Text = "Overlap: " & CStr(Math.Round(overlap_area, 2)) & "m " & Chr(178)
            Else
                stat_bar.Panels(6).Text = "Overlap: -"
            End If
        Else
            stat_bar.Panels(5).Text = "Object: -"
            stat_bar.Panels(6).Text = "Overlap: -"
        End If
    End Sub

    'convert_to_map  -  takes a mouse click on the dsp_data() map and converts the pixels
    'to map coordinates
    Private Sub convert_to_map(ByVal xpix As Short, ByVal ypix As Short)
        ' Works out the map coordinate of the view's top-left corner from the view centre. With
        ' pb_main 800 pixels wide, bit_zoom 2 and view_x 1000, window_x is 1000 - 200 = 800, and a
        ' click at xpix 100 maps to pixel_x 800 + 50 = 850. The results are left in the
        ' pixel_x/pixel_y fields for the caller to read.
        window_x = view_x - ((pb_main.Width / 2) / bit_zoom)
        window_y = view_y - ((pb_main.Height / 2) / bit_zoom)
        pixel_x = window_x + (xpix / bit_zoom)
        pixel_y = window_y + (ypix / bit_zoom)
    End Sub

    'display warning message on program
    Private Sub do_warn(ByVal warn As String, ByVal way As Byte)
        ' way 0 writes the first warning label. way 1 writes the second label and shifts it to the
        ' right of the first when the first is showing. Any other value is ignored.
        If way = 0 Then
            warn_lab.Left = pb_main.Left + 10
            warn_lab.Top = 5
            warn_lab.Text = warn
            warn_lab.Visible = True
        End If
        If way = 1 Then
            warn2_lab.Top = 5
            warn2_lab.Left = pb_main.Left + 10
            If warn_lab.Visible = True Then
                warn2_lab.Left = warn2_lab.Left + warn_lab.Width + 10
            End If
            warn2_lab.Text = warn
            warn2_lab.Visible = True
        End If
    End Sub

    Private Sub dsp_scrn()
        ' Returns early when dsp_flag is off or the form is minimized, so nothing is drawn or
        ' recomputed in those states.
        If dsp_flag = False Then Exit Sub

        Dim a As Byte
        Dim ua As Short

        ' hoverlap is cleared here, so only a flag raised during this redraw can trigger the
        ' per-tree overlap drawing further down.
        hoverlap = False

        If WindowState = FormWindowState.Minimized Then Exit Sub

        promise = 0

        ' Fast path: repaints the cached bitmap c_bit and lays only the user's marker points over
        ' it, skipping all shadow and area calculation. The routine exits as soon as pb_main is
        ' refreshed.
        If use_copy = True Then
            m_gra.DrawImage(c_bit, 0, 0, pb_main.Width, pb_main.Height)
            If user_point Then
                conv_to_pix(user_point_x, user_point_y)
                cas_x_single = pixel_x
                cas_y_single = pixel_y
                plot_cross(cas_x_single, cas_y_single)
            End If

            If user_point2 Then
                conv_to_pix(user_point_x2, user_point_y2)
                cas_x1_single = pixel_x
                cas_y1_single = pixel_y
                plot_cross(cas_x1_single, cas_y1_single)
                ' conv_to_pix writes into the shared pixel_x/pixel_y fields, so each result is
                ' copied out before the next call overwrites it.
                x1 = cas_x_single
                y1 = cas_y_single
                x2 = cas_x1_single
                y2 = cas_y1_single
                If user_point2 = 1 Then
                    m_gra.DrawLine(Pens.Red, x1, y1, x2, y2)
                End If
                ' Mode 2 draws a translucent box between the two points. The corners are swapped
                ' where needed so the width and height passed to FillRectangle are never negative.
                If user_point2 = 2 Then
                    gp_colour = Color.FromArgb(77, 53, 56, 28)
                    gp_brush.Color = gp_colour
                    If x1 > x2 Then
                        cas1_single = x2
                        x2 = x1
                        x1 = cas1_single
                    End If
                    If y1 > y2 Then
                        cas1_single = y2
                        y2 = y1
                        y1 = cas1_single
                    End If
                    m_gra.FillRectangle(gp_brush, x1, y1, x2 - x1, y2 - y1)
                    m_gra.DrawRectangle(Pens.Black, x1, y1, x2 - x1, y2 - y1)
                End If
                do_mmess(0, user_text)
            End If
            pb_main.Visible = True
            pb_main.Refresh()
            Exit Sub
        End If

        dsp_menu_date()

        arrester()

        tv.Visible = data_win

        stat_bar.SendToBack()
        update_menu()
        mpan2.Left = pb_main.Left + pb_main.Width - 5 - mpan2.Width
        mpan.Left = pb_main.Left + pb_main.Width - 5 - mpan.Width
        mpan2.Top = pb_main.Top + pb_main.Height - 5 - mpan2.Height
        mpan.Top = pb_main.Top + pb_main.Height - 5 - (mpan.Height + mpan2.Height)
        mpan.Visible = mpan_switch
        mpan2.Visible = True
        ' The scrollbar values are the map coordinates of the view centre.
        view_x = vb_hsb.Value
        view_y = vb_vsb.Value


        ' gfx_zoom is millimetres per picked pixel divided by bit_zoom, so it is the map scale per
        ' screen pixel at the current zoom.
        picked_mm_per_pix = prog_meter / prog_pixel
        gfx_zoom = picked_mm_per_pix / bit_zoom

        'Calculate the new window coords from the view_x/view_y and the pb_main/m_bit resolution
        window_x = view_x - ((pb_main.Width / 2) / bit_zoom)
        window_y = view_y - ((pb_main.Height / 2) / bit_zoom)

        ' The bitmap and graphics object are disposed and rebuilt on every full redraw, so they
        ' always match the current size of pb_main.
        If Not m_bit Is Nothing Then
            m_bit.Dispose()
        End If
        If Not m_gra Is Nothing Then
            m_gra.Dispose()
        End If
        m_bit = New Bitmap(pb_main.Width, pb_main.Height)
        m_gra = Graphics.FromImage(m_bit)
        pb_main.Image = m_bit

        'state labels used for bad alt/azi
        warn_lab.Visible = False
        ' Both warning labels are hidden before drawing and are shown again only by do_warn calls
        ' later in this pass, so stale warnings do not carry over.
        warn2_lab.Visible = False

        dsp_plan()

        arrest()  ' arrest escapes any rogue areas (ie: camaras)

        If tree_sprd_m <> 0 Or tree_sprd_p <> 0 Or tree_hgt_m <> 0 Or tree_hgt_p <> 0 Then
            ' When nemoo is set, the height and spread modifiers are forced back to zero, so they
            ' have no effect in that mode.
            If nemoo = False Then
                do_warn("Height/Spread Modification Active", 0)
            Else
                do_warn("Height/Spread Modification NOT Available in Demo Mode.", 0)
                tree_sprd_m = 0
                tree_sprd_p = 0
                tree_hgt_m = 0
                tree_hgt_p = 0
            End If
        End If

        If scaled = False Then
            do_warn("WARNING: Plan has not been scaled", 0)
        End If

        If soperation = 0 Then
            sop_lab.Visible = False
            stat_bar.Panels(7).Text = " Filename: " & get_filename(load_save_filenama)
        End If

        clear_area_buffs()
        area_area = 0

        If tot_areas Then
            If hide_area = False Then
                calc_areas()
                dsp_area()
                ' The object area is calculated only when the current area's status and legal
                ' flags are set. Every tree's object array is filled first, and then the area is
                ' read from slot total_trees + current_tree - 1.
                If areas_stat(current_area - 1) Then
                    If areas_legal(current_area - 1) Then

                        For a = 1 To total_trees
                            fill_obj_array(a)
                        Next
                        area_area = calc_array_area(total_trees + current_tree - 1 _
                        , 0)


                    End If
                End If
                ' test_areas returns a non-zero value when any area is marked not legal, so one
                ' bad area raises this warning even when the current one is fine.
                If test_areas() Then
                    do_warn(" Error:  Area shape wrongly formatted ", 0)
                End If
            End If
        End If

        If trace = 1 Then
            If show_current Then
                get_dime(current_tree, get_target_height)
                If target_hght_stat Then
                    do_shadey(1, 1, current_tree, cmin, cday, cmonth, 0)
                End If
                aliz_state = 1
            Else
                For a = 1 To total_trees
                    get_dime(a, get_target_height)
                    If target_hght_stat Then
                        do_shadey(1, 1, a, cmin, cday, cmonth, 0)
                    End If
                Next
                aliz_state = 1
            End If
        End If

        overlap_area = 0
        curr_overlap_area = 0

        clear_overlap_buffs()

        If shadow Then

            calc_alt(0, cmin, cday, cmonth)

            ' 0.10471976 radians is 6 degrees. Below that sun altitude no shadow is computed, and
            ' promise is set so the warning is shown after drawing.
            If alt_in_rad > 0.10471976F Then

                If bhatch Then
                    If get_target_height() Then
                        ' The hatched pass at the target height handles the other trees first,
                        ' unless only the current tree is being processed, and handles the current
                        ' tree last.
                        If show_current = 0 Then

                            For a = 1 To total_trees
                                If a <> current_tree Then
                                    get_dime(a, 0)
                                    If target_hght_stat Then
                                        do_shadey(1, 0, a, cmin, cday, cmonth, 1)
                                    End If
                                End If
                            Next
                        End If


                        get_dime(current_tree, 0)
                        If target_hght_stat Then
                            do_shadey(1, 0, current_tree, cmin, cday, cmonth, 1)
                        End If
                    End If
                End If


                If show_current = 0 Then

                    For a = 1 To total_trees
                        If a <> current_tree Then
                            get_dime(a, get_target_height)

                            If target_hght_stat Then
                                do_shadey(1, 0, a, cmin, cday, cmonth, 0)
                                ' When a reference object exists, each tree's shadow overlap is
                                ' calculated right after that tree's shadow is built.
                                If area_area Then
                                    calc_overlap(a - 1)
                                End If
                            End If
                        End If
                    Next

                End If

                get_dime(current_tree, get_target_height)

                If target_hght_stat Then
                    do_shadey(1, 0, current_tree, cmin, cday, cmonth, 0)
                End If

                ' tree_area is taken after the current tree's shadow has been built, and
                ' dsp_stat_bar shows it as the shadow area.
                tree_area = calc_tree_array_area(0)

                If area_area Then
                    calc_overlap(current_tree - 1)
                    ' Overlap buffers are filled for both halves of the array, indices total_trees
                    ' to 2*total_trees-1 and then 0 to total_trees-1, before the current tree's
                    ' overlap is measured.
                    For a = 1 To total_trees
                        fill_overlap(total_trees + a - 1)
                    Next

                    For a = 1 To total_trees
                        fill_overlap(a - 1)
                    Next
                    curr_overlap_area = calc_array_area(current_tree - 1, 0)

                    If total_trees > 1 Then
                        sort_overlap()
                    End If

                    ' The total overlap adds up each tree's overlap with negative values clamped
                    ' to zero, then caps the sum at the object area. For example, parts of 3.2,
                    ' -0.5 and 4.0 against an object of 6 give 7.2, which is reported as 6.
                    overlap_area = 0
                    For a = 1 To total_trees
                        cas1_single = calc_array_area(a - 1, 1)
                        If cas1_single < 0 Then
                            cas1_single = 0
                        End If
                        overlap_area = overlap_area + cas1_single
                    Next

                    If overlap_area > area_area Then
                        overlap_area = area_area
                    End If
                    If hoverlap Then
                        For a = 1 To total_trees
                            do_multi_aria(a - 1, 1)
                        Next
                    End If
                End If
            Else
                promise = 1
            End If
        End If

        ' The current tree's dimensions are reloaded last, so the shadow width and length shown in
        ' the data panel belong to the current tree and not to the last tree in the loops.
        get_dime(current_tree, get_target_height)
        calc_shad_width(azi_in_rad)
        get_shad_len(current_tree, cmin, cday, cmonth, 1)

        dsp_data()
        dsp_stat_bar()

        ' Trees are drawn first and their centres in a separate later loop, so the sun icon and
        ' clock are painted between them and the centre markers end up on top.
        For a = 1 To total_trees
            get_dime(a, 0)
            dsp_tree(a)
        Next

        dsp_sun_icon(current_tree)
        dsp_clock(current_tree)

        For a = 1 To total_trees
            get_dime(a, 0)
            dsp_tree_cen(a)
        Next

        dsp_title()
        dsp_compass()

        If promise = 1 Then
            do_warn("Shadow Not Displayed: Sun is below 6 Degrees in Altitude.", 0)
        End If

        If get_target_height() Then
            If nemoo = False Then
                do_warn("Elevated Target Height Active", 1)
            Else
                do_warn("Elevated Target Height Assessment not Available in Demo mode.", 1)
            End If
        End If


        If add_border Then
            m_gra.DrawRectangle(Pens.Black, 0, 0, pb_main.Width - 1, pb_main.Height - 1)
        End If


        pro_lab.Visible = False
        pro_lab.Refresh()
        pb_main.Visible = True
        pb_main.Refresh()
        pb_main.Focus()
    End Sub

    Private Sub add_point()
        ' A maximum of 10 areas or points is kept. The new entry becomes the current one, and the
        ' second argument of rst_areas marks it as a point (0) or an area (1).
        If tot_areas >= 10 Then Exit Sub
        tot_areas = tot_areas + 1
        current_area = tot_areas
        rst_areas(current_area - 1, 0)
        mod_point_position(current_area - 1)
        update_area_menu()
        dsp_scrn()
        changes = True
    End Sub

    Private Sub delete_area()
        If tot_areas <= 0 Then Exit Sub

        If MsgBox("Continue and Delete the active Area/Point ?", MsgBoxStyle.YesNo, "Delete Reference Point") = MsgBoxResult.No Then Exit Sub
        ' Removes the current entry by copying each later entry down one slot. With 5 entries and
        ' current 2, slots 1..3 receive slots 2..4 (zero-based). The last entry then becomes
        ' current, and current_area becomes 0 when none remain.
        If current_area <> tot_areas Then
            For loop1_short = current_area - 1 To tot_areas - 2
                copy_area(loop1_short, loop1_short + 1)
            Next
        End If
        tot_areas = tot_areas - 1
        current_area = tot_areas
        update_area_menu()
        dsp_scrn()
        changes = True
    End Sub

    Private Sub add_area()
        If tot_areas >= 10 Then Exit Sub
        tot_areas = tot_areas + 1
        current_area = tot_areas
        rst_areas(current_area - 1, 1)
        update_area_menu()
        dsp_scrn()
        changes = True
    End Sub

    ''' <summary>
    ''' Returns the 1-based index of the first area whose legal flag is zero, or 0 when there are no
    ''' areas or all are legal.
    ''' </summary>
    Private Function test_areas() As Byte
        If tot_areas = 0 Then Return 0
        For loop1_short = 0 To tot_areas - 1
            If areas_legal(loop1_short) = 0 Then Return loop1_short + 1
        Next
        Return 0
    End Function

    Private Sub get_xy_pos(ByVal angle As Single, ByVal length As Single)
        ' Converts a bearing in degrees to radians (pi/180). Sin gives the east offset and cos the
        ' north offset, so 0 degrees points straight up and 90 degrees points right.
        cas_x_single = Math.Sin(angle * 0.017453292F) * length
        cas_y_single = Math.Cos(angle * 0.017453292F) * length
    End Sub

    'draw a line at a given b angle (degrees) at a given length (metres) from 
    'the given points
    Private Sub draw_ang_line(ByVal xpos As Single, ByVal ypos As Single, ByVal angle _
    As Single, ByVal length As Single)
        get_xy_pos(angle, length)

        actual_x = (xpos - window_x) * bit_zoom
        actual_y = (ypos - window_y) * bit_zoom
        x1 = actual_x
        y1 = actual_y
        x2 = cas_x_single + actual_x
        ' The north offset is subtracted because screen y grows downward.
        y2 = actual_y - cas_y_single
        m_gra.DrawLine(Pens.Red, x1, y1, x2, y2)
    End Sub

    'chk_web_update - Compares the version number of the current program with one
    'stored on the program's website.  Returns a notification if the version on the
    'website is newer, or is the same.
    'metho = 0 - AT STARTUP - only tell user if a newer version is available on the
    'website OR if there is a latestst news that hasn't been viewed.
    'metho = 1 - FROM THE MENU - tell user either way.

    Private Sub chk_web_update(ByVal metho As Byte)
        Dim apx_pres As Boolean
        Dim notify_it As Boolean
        Dim update_mess As String

        Dim a As Byte
        Dim tweb_vers As String
        Dim rtext As String
        a = 0
        ' Any failure while fetching or reading jumps to bug_err. That handler closes the response
        ' and shows an error only for the menu call, so a startup check fails silently.
        On Error GoTo bug_err

        Dim WR As System.Net.WebRequest
        Dim WRESP As System.Net.WebResponse
        Dim ferro As Boolean
        Dim MyStream As System.IO.Stream
        Dim web_info_status As Byte = 0

        tweb_vers = 0           'this is the latest version number from the website
        apx_pres = False        'already done the "Changes/Additions to new version Info.
        update_mess = ""
        notify_it = False
        ferro = False

        a = 1
        WR = System.Net.WebRequest.Create("http://www.arbor-updates.example/allavexow/update.txt")
        a = 2
        WRESP = WR.GetResponse

        a = 3

        MyStream = WRESP.GetResponseStream


        a = 4

        sr = New System.IO.StreamReader(MyStream)

        tp = sr.ReadLine

        ' The file is processed only when its first line equals the expected marker. After that,
        ' each tag line is followed by its value line.
        If tp = "cs_as_uf_39972" Then
            update_mess = update_mess & "Update Information Found and Downloaded."

            Do While sr.Peek <> -1
                tp = sr.ReadLine
                If tp = "ac_if" Then
                    tp = sr.ReadLine
                    ' At startup, a news tag equal to the stored update_stat counts as already
                    ' seen and sets notify_it. The stored tag is then updated in every case.
                    If metho = 0 Then       'at startup ONLY
                        If update_stat = tp Then
                            notify_it = True
                        End If
                    End If
                    update_stat = tp
                End If
                If tp = "ac_vn" Then
                    tp = sr.ReadLine
                    rtext = Str(3.05F)
                    tweb_vers = tp
                    ' The running version and the remote value are both compared as numbers
                    ' through Val, so a remote value of 3.1 is newer and 3.05 is treated as the
                    ' same.
                    If Val(rtext) < Val(tweb_vers) Then
                        ferro = True
                        update_mess = update_mess & nl & nl & "A newer version (version: " & tweb_vers & ") of AllaVexow is now available for download and installation."
                    Else
                        ferro = False
                        update_mess = update_mess & nl & nl & "Latest Version: " & tweb_vers & " - No newer versions of AllaVexow are available at this time."
                    End If
                End If
                If tp = "ac_px" Then
                    tp = sr.ReadLine          'read the line below.
                    ' Only news lines set web_info_status, so a file without any news lines counts
                    ' as having no status information.
                    web_info_status = 2
                    If apx_pres = False Then
                        update_mess = update_mess & nl & nl    'to push the text down onto a new line below the initial message.
                        apx_pres = True
                    End If
                    update_mess = update_mess & tp & nl

                End If
            Loop
        End If

        sr.Close()

        WRESP.Close()

        If metho = 1 Then   ' ie: from menu
            If (web_info_status = 0) Then
                update_mess = update_mess & "ERROR:  AllaVexow program update status information could not be found."
            End If
            MsgBox(update_mess, MsgBoxStyle.Information, "Program/Website Information")
        Else
            If Not (web_info_status = 0) Then
                ' At startup a message appears only when news lines were found, and then only if a
                ' newer version exists or the news has not been seen.
                If (ferro = True) Or (notify_it = False) Then   ' ie: if a newer version exists OR the NEWS has not yet been viewed
                    MsgBox(update_mess, MsgBoxStyle.Information, "Program/Website Information")
                End If
            End If
        End If

        Exit Sub

bug_err:

        If Not WRESP Is Nothing Then
            WRESP.Close()
        End If
        If metho = 1 Then
            tp = "An error has occurred during an attempt to obtain the update status " & _
            "file from the AllaVexow website."
            MsgBox(tp, MsgBoxStyle.Critical, "Update Information Error")
        End If
    End Sub

    Private Sub make_tv()
        Dim a As Byte
        a = 0
        ' Builds six top-level groups with a fixed number of blank child nodes each. Other code
        ' presumably fills in their text, so the child counts must match the rows it expects.
        tv.Nodes.Clear()
        tv.Nodes.Add("Selected Tree")
        aid(a, 17)
        a = a + 1
        tv.Nodes.Add("Shadow")
        aid(a, 5)
        a = a + 1
        tv.Nodes.Add("Sun Position")
        aid(a, 4)
        a = a + 1
        tv.Nodes.Add("Site Position")
        aid(a, 4)
        a = a + 1
        tv.Nodes.Add("Ref Objects")
        aid(a, 14)
        a = a + 1
        tv.Nodes.Add("Date & Time")
        aid(a, 6)
        a = a + 1
        tv.ExpandAll()
    End Sub

    Private Sub aid(ByVal tim As Byte, ByVal aidee As Byte)
        ' The loop's upper bound is read once before the first pass, so reusing aidee as the
        ' counter still adds aidee child nodes under top-level node tim.
        For aidee = 1 To aidee
            tv.Nodes.Item(tim).Nodes.Add(" ")
        Next
    End Sub
End Class
End Namespace
