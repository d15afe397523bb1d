' Menu, button and control handlers for the main window's drawing view. Almost every handler
' changes shared form state and then calls dsp_scrn to redraw. That state includes display flags,
' opacities, grid size, tree sizing, the stored view and file paths. Handlers that change the
' month, tree sizing, time type, location or preferences call clear_ali before the redraw. Image,
' clipboard and print output turn add_border on for one redraw, so the bordered picture in pb_main
' is what leaves the program, and then redraw without it. The opacity menus share one adjustment
' panel, and its value box writes into whichever single adj_ flag is set.
Imports System.Math
Imports System.IO
Imports System.Drawing.Imaging

Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Steps the month back by one and refreshes the month list and the view. Like many handlers
    ''' here, it does nothing while anaz is set.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If anaz Then Exit Sub
        ' Clamps at zero, so pressing this at month 0 leaves cmonth at 0 but still clears and
        ' redraws.
        If cmonth > 0 Then cmonth = cmonth - 1

        ' The order matters: clear_ali runs before the list is rebuilt and the screen redrawn, as
        ' in every handler here that changes calculation inputs.
        clear_ali()
        update_mon_list()
        dsp_scrn()
    End Sub

    Private Sub fm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fm.Click
    End Sub

    Private Sub fm_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fm_save.Click
        If anaz Then Exit Sub

        ' Prefills the dialog by splitting the last project path into its file name and its
        ' folder.
        ifd.FileName = get_filename(load_save_filenama)
        ifd.InitialDirectory = remove_filename(load_save_filenama)
        ifd.Filter = "AllaVexow Files [ATF]|*.atf"
        ifd.Title = "Save AllaVexow Project File"
        If ifd.ShowDialog = DialogResult.OK Then
            ' Remembers the chosen path before saving, so the next save offers the same file. A
            ' cancelled dialog leaves both the path and the file untouched.
            load_save_filenama = ifd.FileName
            save_file(ifd.FileName, 0)
        End If

    End Sub

    Private Sub MenuItem29_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stw.Click
        If title_win Then title_win = False Else title_win = True
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' Saves the current drawing as a bitmap in the format picked in the dialog's filter list.
    ''' </summary>
    Private Sub MenuItem32_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem32.Click
        If anaz Then Exit Sub

        ifd.InitialDirectory = user_other_path
        ifd.FileName = ""
        ifd.Filter = "*.BMP|*.BMP|*.GIF|*.GIF|*.JPG|*.JPG"
        ifd.Title = "Save Bitmap File"
        If ifd.ShowDialog = DialogResult.OK Then
            ' Remembers the chosen folder for the next image or script export.
            user_other_path = remove_filename(ifd.FileName)
            ' Redraws once with the border so pb_main.Image holds the bordered picture. The flag
            ' is cleared right away, so only this one redraw includes it.
            add_border = True
            dsp_scrn()
            add_border = False
            ' FilterIndex is 1-based over the pairs in the filter string: 1 is BMP, 2 is GIF and 3
            ' is JPG. The format follows the chosen filter, not the extension typed into the name.
            If ifd.FilterIndex = 1 Then pb_main.Image.Save(ifd.FileName, ImageFormat.Bmp)
            If ifd.FilterIndex = 3 Then pb_main.Image.Save(ifd.FileName, ImageFormat.Jpeg)
            If ifd.FilterIndex = 2 Then pb_main.Image.Save(ifd.FileName, ImageFormat.Gif)
            ' The second redraw puts the normal, borderless view back on screen.
            dsp_scrn()
        End If

    End Sub

    Private Sub MenuItem36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem36.Click
        If anaz Then Exit Sub

        ' Uses the same bordered redraw as the image save, so the clipboard gets the bordered
        ' picture.
        add_border = True
        dsp_scrn()
        add_border = False
        ' The True argument asks the clipboard to keep the image after the program exits.
        Clipboard.SetDataObject(pb_main.Image, True)
        dsp_scrn()

    End Sub

    ''' <summary>
    ''' Drops the loaded plan, asking first only when a plan is present.
    ''' </summary>
    Private Sub MenuItem38_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cp.Click
        If plan_stat Then
            If MsgBox("Do you wish to continue and remove the existing plan?", MsgBoxStyle.YesNo, "Clear Plan") = MsgBoxResult.No Then Exit Sub
        End If

        ' Marks the project as changed, so chk_changes warns before later actions that would
        ' discard it.
        changes = True
        plan_stat = False
        scaled = True
        dsp_scrn()
    End Sub

    Private Sub MenuItem39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sg.Click
        If grid Then grid = False Else grid = True
        dsp_scrn()
    End Sub

    Private Sub MenuItem42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem42.Click
        ' Moves the grid origin onto the position of the current tree.
        grid_x = trees_xpos(current_tree)
        grid_y = trees_ypos(current_tree)
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' The grid size menus set grid_size to 250, 1000, 2000, 5000 or 10000 and redraw.
    ''' </summary>
    Private Sub MenuItem45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gs1.Click
        grid_size = 1000
        dsp_scrn()
    End Sub

    Private Sub MenuItem46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gs5.Click
        grid_size = 5000
        dsp_scrn()
    End Sub

    Private Sub MenuItem47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gs10.Click
        grid_size = 10000
        dsp_scrn()
    End Sub

    Private Sub MenuItem43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem43.Click
        soperation = 9
        disable_gaff(False)
    End Sub

    Private Sub MenuItem48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gs2.Click
        grid_size = 2000
        dsp_scrn()
    End Sub

    Private Sub MenuItem49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles harea.Click
        If hide_area Then hide_area = False Else hide_area = True
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' Returns True when it is fine to go ahead: either nothing has changed, or the user agreed to
    ''' lose the changes. Callers exit when it returns False.
    ''' </summary>
    Private Function chk_changes() As Boolean
        If changes = False Then Return True
        If MsgBox("You have made changes to your project file which will be lost! Do you wish to contine and lose your changes?", MsgBoxStyle.YesNo, "Project File - Warning") = MsgBoxResult.Yes Then Return True
        Return False

    End Function

    ''' <summary>
    ''' Resets the project after the unsaved-changes check passes.
    ''' </summary>
    Private Sub MenuItem29_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem29.Click
        If anaz Then Exit Sub
        If Not chk_changes() Then Exit Sub

        ' dsp_flag stays False while reset runs and is set back before the single explicit redraw.
        ' The same False/True bracket appears around the other bulk state changes in this form.
        dsp_flag = False
        reset()
        dsp_flag = True
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' Each tree height item sets one of the pair tree_hgt_m and tree_hgt_p and zeroes the other,
    ''' so at most one of them is non-zero. For example, 25 here gives tree_hgt_m 0 and tree_hgt_p
    ''' 25.
    ''' </summary>
    Private Sub ith_25p_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ith_25p.Click
        tree_hgt_m = 0
        tree_hgt_p = 25
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ith_33p_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ith_33p.Click
        tree_hgt_m = 0
        tree_hgt_p = 33
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ith_50p_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ith_50p.Click
        tree_hgt_m = 0
        tree_hgt_p = 50
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ith_100p_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ith_100p.Click
        tree_hgt_m = 0
        tree_hgt_p = 100
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ith_2m_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ith_2m.Click
        tree_hgt_m = 2
        tree_hgt_p = 0
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ith_5m_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ith_5m.Click
        tree_hgt_m = 5
        tree_hgt_p = 0
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ith_10m_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ith_10m.Click
        tree_hgt_m = 10
        tree_hgt_p = 0
        clear_ali()
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' Zeroes both spread values, unlike the other spread items, which set exactly one of them.
    ''' </summary>
    Private Sub MenuItem51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem51.Click
        tree_sprd_m = 0
        tree_sprd_p = 0
        clear_ali()
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' Zeroes both height values, clearing the choice made by the ith_ items.
    ''' </summary>
    Private Sub MenuItem48_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem48.Click
        tree_hgt_m = 0
        tree_hgt_p = 0
        clear_ali()
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' The spread items follow the same one-of-two rule as the height items, using tree_sprd_m and
    ''' tree_sprd_p.
    ''' </summary>
    Private Sub ics_10p_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ics_10p.Click
        tree_sprd_m = 0
        tree_sprd_p = 10
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ics_25p_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ics_25p.Click
        tree_sprd_m = 0
        tree_sprd_p = 25
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ics_33p_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ics_33p.Click
        tree_sprd_m = 0
        tree_sprd_p = 33
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ics_50p_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ics_50p.Click
        tree_sprd_m = 0
        tree_sprd_p = 50
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ics_100p_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ics_100p.Click
        tree_sprd_m = 0
        tree_sprd_p = 100
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ics_2m_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ics_2m.Click
        tree_sprd_m = 2
        tree_sprd_p = 0
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ics_3m_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ics_3m.Click
        tree_sprd_m = 3
        tree_sprd_p = 0
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ics_5m_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ics_5m.Click
        tree_sprd_m = 5
        tree_sprd_p = 0
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ics_10m_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ics_10m.Click
        tree_sprd_m = 10
        tree_sprd_p = 0
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub MenuItem46_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem46.Click
        ' Shows the latlong dialog modally, then recomputes and stores settings whatever the
        ' dialog result.
        Dim tlat As New latlong

        tlat.ShowDialog()
        clear_ali()
        ' set_dst runs after the dialog closes, so it sees any values the dialog changed, and
        ' before the redraw that depends on them.
        set_dst(0, cyeara)
        ' Calls save_file with an empty name and mode 1, unlike the project save, which passes the
        ' chosen path and mode 0.
        save_file("", 1)
        dsp_scrn()
    End Sub

    Private Sub ust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ust.Click
        ' time_type is False for this item and True for ult. Both then clear and redraw.
        time_type = False
        clear_ali()
        dsp_scrn()
    End Sub

    Private Sub ult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ult.Click
        time_type = True
        clear_ali()
        dsp_scrn()
    End Sub


    Private Sub MenuItem37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem37.Click
        If anaz Then Exit Sub

        ' The bordered redraw happens only when the print dialog is confirmed. The final redraw
        ' runs on both paths and shows the normal view again.
        If pdia.ShowDialog() = DialogResult.OK Then
            add_border = True
            dsp_scrn()
            add_border = False
            pdoc.Print()
        End If
        dsp_scrn()
    End Sub

    Private Sub MenuItem54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem54.Click
        ' Builds the about text in the shared tp buffer, with pairs of nl between lines.
        tp = "ALLAVEXOW    V" & 3.05F & nl & nl
        tp += "Design & Programming by Pat Example 2005/2010" & nl & nl
        tp += "Copyright Pat Example 2005/2010.  All Rights Reserved." & nl & nl

        MsgBox(tp, MsgBoxStyle.Information, "AllaVexow")
    End Sub

    ''' <summary>
    ''' Opens the preferences dialog modally, then clears, saves with mode 1 and redraws, as the
    ''' location item does.
    ''' </summary>
    Private Sub MenuItem57_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem57.Click
        If anaz Then Exit Sub

        Dim t_prefs As New prefs

        t_prefs.ShowDialog()
        clear_ali()
        save_file("", 1)
        dsp_scrn()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If anaz Then Exit Sub

        ' Toggles the mpan panel. Focus then goes back to pb_main so keyboard input reaches the
        ' drawing again.
        If mpan_switch Then mpan_switch = False Else mpan_switch = True
        mpan.Visible = mpan_switch
        pb_main.Focus()
    End Sub

    Private Sub ssi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ssi.Click
        If show_sun Then show_sun = False Else show_sun = True
        dsp_scrn()
    End Sub

    Private Sub tv_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tv.AfterSelect

    End Sub

    ''' <summary>
    ''' After the splitter moves, this wipes the off-screen graphics to white and refreshes pb_main
    ''' before the full redraw. It is skipped while anaz or disable_splitter is set.
    ''' </summary>
    Private Sub Splitter1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter1.SplitterMoved
        If anaz Then Exit Sub
        If disable_splitter Then Exit Sub

        m_gra.Clear(Color.White)
        pb_main.Refresh()
        dsp_scrn()
    End Sub

    Private Sub fm_quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fm_quit.Click
        Me.Close()
    End Sub

    Private Sub MenuItem33_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sca.Click
        If axis_lines Then axis_lines = False Else axis_lines = True
        dsp_scrn()
    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmp.Click
        If compass Then compass = False Else compass = True
        dsp_scrn()
    End Sub

    Private Sub MenuItem16_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scm.Click
        If show_clock Then show_clock = False Else show_clock = True
        dsp_scrn()
    End Sub

    Private Sub lctt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lctt.Click
        If compass_lock Then compass_lock = False Else compass_lock = True
        dsp_scrn()
    End Sub

    Private Sub MenuItem16_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtb.Click
        If show_btitle Then show_btitle = False Else show_btitle = True
        dsp_scrn()

    End Sub

    Private Sub pb_main_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_main.Click

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        cent_zoom()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles adj_label1.Click
    End Sub

    ''' <summary>
    ''' Sets up the shared adjustment panel for a range from min_v to max_v that starts at now_v,
    ''' then centres it over pb_main.
    ''' </summary>
    Private Function set_adj_box(ByVal min_v As Short, ByVal max_v As Short, ByVal now_v As Short, ByVal tit1 As String, ByVal tit2 As String) As Short

        dsp_flag = False
        adj_label1.Text = tit1
        adj_label2.Text = tit2
        ' Minimum is dropped to 0 first so that Value can be set to min_v without going below the
        ' old Minimum. Then the real bounds are applied, followed by now_v. now_v must lie between
        ' min_v and max_v, or the control rejects it.
        sdbox.Minimum = 0
        ' Each Value change can raise sdbox_ValueChanged, which writes into the active opacity
        ' variable. That variable briefly holds min_v until the final assignment of now_v.
        sdbox.Value = min_v
        sdbox.Minimum = min_v
        sdbox.Maximum = max_v
        sdbox.Value = now_v
        ' Centres the panel horizontally over pb_main. For example, with Left 200, Width 800 and a
        ' panel width of 300, the result is 200 + 400 - 150 = 450.
        aso_pan.Left = (pb_main.Left + (pb_main.Width / 2)) - (aso_pan.Width / 2)
        aso_pan.Top = 10
        aso_pan.Visible = True
        dsp_flag = True


    End Function

    ''' <summary>
    ''' Each opacity menu toggles its own adj_ flag. When the flag turns on, the other five are
    ''' cleared, so the shared box edits exactly one variable. Clicking again clears the flag but
    ''' leaves the panel showing.
    ''' </summary>
    Private Sub MenuItem13_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles aso_menu.Click
        If adj_xshad_opacity Then adj_xshad_opacity = False Else adj_xshad_opacity = True

        If adj_xshad_opacity Then
            adj_grid_opacity = False
            adj_plan_opacity = False
            adj_area_opacity = False
            adj_tshad_opacity = False
            adj_bshad_opacity = False
            set_adj_box(0, 250, xshad_opacity, "Adj Shadow Opacity", "(0-250)")
        End If
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' Closes the adjustment panel and clears all six adj_ flags, so later box changes alter
    ''' nothing.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        adj_xshad_opacity = False
        adj_bshad_opacity = False
        adj_tshad_opacity = False
        adj_grid_opacity = False
        adj_plan_opacity = False
        adj_area_opacity = False

        aso_pan.Visible = False
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' Each flag is tested on its own. Because the menu handlers keep at most one set, a change
    ''' updates a single opacity and redraws immediately.
    ''' </summary>
    Private Sub sdbox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sdbox.ValueChanged
        If adj_xshad_opacity Then xshad_opacity = sdbox.Value
        If adj_bshad_opacity Then bshad_opacity = sdbox.Value
        If adj_plan_opacity Then plan_opacity = sdbox.Value
        If adj_tshad_opacity Then tshad_opacity = sdbox.Value
        If adj_grid_opacity Then grid_opacity = sdbox.Value
        If adj_area_opacity Then area_opacity = sdbox.Value

        dsp_scrn()
    End Sub

    ''' <summary>
    ''' Turns the loaded plan bitmap s_bit to gray scale in place, one pixel at a time.
    ''' </summary>
    Private Sub MenuItem16_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spg.Click
        If MsgBox("The current plan will be turned to gray scale. This operation may take a few seconds." & nl & nl & "Select Yes to Continue or No to cancel.", MsgBoxStyle.YesNo, "Modify Plan") = MsgBoxResult.No Then Exit Sub

        ' Refresh paints the label right away, since the pixel loop runs on the UI thread and
        ' blocks painting until it ends.
        pro_lab.Text = "PROCESSING - Please Wait"
        pro_lab.Visible = True
        pro_lab.Refresh()
        For loop1_short = 0 To s_bit.Width - 1
            For loop2_short = 0 To s_bit.Height - 1
                gp_colour = s_bit.GetPixel(loop1_short, loop2_short)
                Dim tot, red, green, blue As Long

                red = gp_colour.R
                green = gp_colour.G
                blue = gp_colour.B

                ' Averages the three channels. For example, (200 + 100 + 31) / 3 is 110.33, which
                ' is stored in the Long as 110.
                tot = (red + green + blue) / 3
                ' FromArgb with three values gives a fully opaque colour, so any alpha in the plan
                ' pixel is replaced.
                s_bit.SetPixel(loop1_short, loop2_short, Color.FromArgb(tot, tot, tot))
            Next
        Next
        ' Resets the plan opacity after the conversion, before the redraw.
        plan_opacity = 0
        dsp_scrn()

        pro_lab.Visible = False
    End Sub


    Private Sub MenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles apo.Click
        If adj_plan_opacity Then adj_plan_opacity = False Else adj_plan_opacity = True

        If adj_plan_opacity Then
            adj_xshad_opacity = False
            adj_bshad_opacity = False
            adj_grid_opacity = False
            adj_tshad_opacity = False
            adj_area_opacity = False
            set_adj_box(0, 250, plan_opacity, "Adj Plan Opacity", "(0-250)")
        End If
        dsp_scrn()
    End Sub

    Private Sub atso_menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xatso_menu.Click
        If adj_tshad_opacity Then adj_tshad_opacity = False Else adj_tshad_opacity = True

        If adj_tshad_opacity Then
            adj_plan_opacity = False
            adj_area_opacity = False
            adj_xshad_opacity = False
            adj_bshad_opacity = False
            adj_grid_opacity = False
            set_adj_box(0, 250, tshad_opacity, "Adj Trace Opacity", "(0-250)")
        End If
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' Zooms so the whole plan fits the picture box, using its larger side plus a margin of 100,
    ''' and resets both scrollbars to 0.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles zwm.Click
        dsp_flag = False
        ' If plan_w < plan_h, the height governs; otherwise the width does, including when they
        ' are equal. For example, a plan 800 wide and 600 high in a box 900 wide gives 900 / 900 =
        ' 1.
        If plan_w < plan_h Then bit_zoom = pb_main.Height / (plan_h + 100) Else bit_zoom = pb_main.Width / (plan_w + 100)
        vb_hsb.Value = 0
        vb_vsb.Value = 0
        dsp_flag = True
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' Zooms and centres on the bounding box of all trees and areas. Trees are indexed from 1 and
    ''' areas from 0.
    ''' </summary>
    Private Sub MenuItem10_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        x1 = trees_xpos(1)
        y1 = trees_ypos(1)
        x2 = trees_xpos(1)
        y2 = trees_ypos(1)

        If total_trees > 1 Then
            For cas1_short = 2 To total_trees
                If trees_xpos(cas1_short) < x1 Then x1 = trees_xpos(cas1_short)
                If trees_ypos(cas1_short) < y1 Then y1 = trees_ypos(cas1_short)
                If trees_xpos(cas1_short) > x2 Then x2 = trees_xpos(cas1_short)
                If trees_ypos(cas1_short) > y2 Then y2 = trees_ypos(cas1_short)
            Next
        End If

        If tot_areas <> 0 Then
            ' Areas with areas_stat 1 add their five points, indices 0 to 4, to the box. Other
            ' areas add only point 0.
            For cas1_short = 0 To tot_areas - 1

                If areas_stat(cas1_short) = 1 Then
                    For loop1_short = 0 To 4
                        actual_x = areas_poz(cas1_short, loop1_short, 0)
                        actual_y = areas_poz(cas1_short, loop1_short, 1)

                        If actual_x < x1 Then x1 = actual_x
                        If actual_y < y1 Then y1 = actual_y
                        If actual_x > x2 Then x2 = actual_x
                        If actual_y > y2 Then y2 = actual_y
                    Next

                Else
                    actual_x = areas_poz(cas1_short, 0, 0)
                    actual_y = areas_poz(cas1_short, 0, 1)

                    If actual_x < x1 Then x1 = actual_x
                    If actual_y < y1 Then y1 = actual_y
                    If actual_x > x2 Then x2 = actual_x
                    If actual_y > y2 Then y2 = actual_y
                End If
            Next
        End If

        ' A zero-width or zero-height box is widened by 500 each way. For example, a single tree
        ' at x 2000 gives the range 1500 to 2500, which avoids dividing by a span of only the 100
        ' margin.
        If x1 = x2 Then x1 -= 500 : x2 += 500
        If y1 = y2 Then y1 -= 500 : y2 += 500

        dsp_flag = False

        ' The narrower span picks the governing side, as in the plan zoom. The scrollbars are then
        ' set to the box centre, which must lie inside their ranges.
        If (x2 - x1) < (y2 - y1) Then bit_zoom = pb_main.Height / ((y2 - y1) + 100) Else bit_zoom = pb_main.Width / ((x2 - x1) + 100)
        vb_hsb.Value = x1 + ((x2 - x1) / 2)
        vb_vsb.Value = y1 + ((y2 - y1) / 2)

        dsp_flag = True

        dsp_scrn()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rc_et.Click
        edit_the_tree()
    End Sub

    Private Sub MenuItem55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem55.Click
        chk_web_update(1)
    End Sub

    Private Sub MenuItem5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        ' Errors from launching the browser are ignored, so a failure leaves the program running
        ' without any message.
        On Error Resume Next

        Process.Start("http://www.author-site.example/allavexow/index.html")

    End Sub
    ''' <summary>
    ''' Writes the trace shadow as a script file. conv_alison gets True here and False in the
    ''' true-shadow export.
    ''' </summary>
    Private Sub MenuItem14_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exp_dts.Click

        Dim in_f As StreamWriter
        If anaz Then Exit Sub

        ifd.InitialDirectory = user_other_path
        ifd.FileName = ""
        ifd.Filter = "Script Files [SCR]|*.scr"
        ifd.Title = "Save TRACE SHADOW as AutoCAD Script File"
        If ifd.ShowDialog = DialogResult.OK Then
            user_other_path = remove_filename(ifd.FileName)
            conv_alison(True, ifd.FileName)
            dsp_scrn()
        End If

    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exp_ts.Click

        Dim in_f As StreamWriter
        If anaz Then Exit Sub

        ifd.InitialDirectory = user_other_path
        ifd.FileName = ""
        ifd.Filter = "Script Files [SCR]|*.scr"
        ifd.Title = "Save TRUE SHADOW as AutoCAD Script File"
        If ifd.ShowDialog = DialogResult.OK Then
            user_other_path = remove_filename(ifd.FileName)
            conv_alison(False, ifd.FileName)
            dsp_scrn()
        End If

    End Sub

    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        Dim in_f As StreamWriter
        If anaz Then Exit Sub

        ifd.InitialDirectory = user_other_path
        ifd.FileName = ""
        ifd.Filter = "Script Files [SCR]|*.scr"
        ifd.Title = "Save TREE CANOPIES as an AutoCAD Script File"
        If ifd.ShowDialog = DialogResult.OK Then
            user_other_path = remove_filename(ifd.FileName)
            ' Exports canopies through acad_cspread, passing 0 and the current tree index.
            acad_cspread(ifd.FileName, 0, current_tree)
            dsp_scrn()
        End If

    End Sub

    Private Sub MenuItem17_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ssd.Click
        If dimensions Then dimensions = False Else dimensions = True
        dsp_scrn()
    End Sub

    Private Sub vb_vsb_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles vb_vsb.Scroll
        If anaz Then Exit Sub
    End Sub

    Private Sub MenuItem17_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hov.Click
        If hoverlap Then hoverlap = False Else hoverlap = True
        dsp_scrn()
    End Sub

    Private Sub vb_hsb_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles vb_hsb.Scroll
        If anaz Then Exit Sub

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim in_f As StreamWriter
        If anaz Then Exit Sub

        ifd.InitialDirectory = user_other_path
        ifd.FileName = ""
        ifd.Filter = "Script Files [SCR]|*.scr"
        ifd.Title = "Save Reference OBJECT as an AutoCAD Script File"
        If ifd.ShowDialog = DialogResult.OK Then
            user_other_path = remove_filename(ifd.FileName)
            acad_object(ifd.FileName)
            dsp_scrn()
        End If

    End Sub

    ''' <summary>
    ''' A non-zero store_z marks a stored view, so the user is asked before it is overwritten.
    ''' </summary>
    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        If store_z <> 0 Then
            If MsgBox("Continue and Overwrite existing stored settings?", MsgBoxStyle.YesNo, "Store View position") = MsgBoxResult.No Then Exit Sub
        End If
        ' Stores the zoom together with both scrollbar positions, which sdv later restores.
        store_z = bit_zoom
        store_x = vb_hsb.Value
        store_y = vb_vsb.Value
        dsp_scrn()

    End Sub

    Private Sub sdv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sdv.Click
        dsp_flag = False
        bit_zoom = store_z
        ' Clamps the stored positions into the current scrollbar ranges, because Value throws
        ' outside Minimum and Maximum. For example, a stored 6200 against a Maximum of 5000
        ' becomes 5000.
        vb_hsb.Value = Math.Max(vb_hsb.Minimum, Math.Min(vb_hsb.Maximum, store_x))
        vb_vsb.Value = Math.Max(vb_vsb.Minimum, Math.Min(vb_vsb.Maximum, store_y))
        dsp_flag = True
        dsp_scrn()
    End Sub

    Private Sub MenuItem25_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles osao.Click
        If outline Then outline = False Else outline = True
        dsp_scrn()
    End Sub

    Private Sub hoaso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hoasox.Click
        If thatch Then thatch = False Else thatch = True
        dsp_scrn()
    End Sub

    Private Sub MenuItem28_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem28.Click
        If adj_grid_opacity Then adj_grid_opacity = False Else adj_grid_opacity = True

        If adj_grid_opacity Then
            adj_xshad_opacity = False
            adj_bshad_opacity = False
            adj_plan_opacity = False
            adj_area_opacity = False
            adj_tshad_opacity = False
            set_adj_box(0, 250, grid_opacity, "Adj Grid Opacity", "(0-250)")
        End If
        dsp_scrn()
    End Sub

    Private Sub Form1_CursorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.CursorChanged

    End Sub

    Private Sub ubso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubso.Click
        If bold_shad Then bold_shad = False Else bold_shad = True
        dsp_scrn()
    End Sub

    Private Sub gs250_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gs250.Click
        grid_size = 250
        dsp_scrn()
    End Sub

    Private Sub adj_ao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles adj_ao.Click
        If adj_area_opacity Then adj_area_opacity = False Else adj_area_opacity = True

        If adj_area_opacity Then
            adj_grid_opacity = False
            adj_plan_opacity = False
            adj_xshad_opacity = False
            adj_bshad_opacity = False
            adj_tshad_opacity = False
            set_adj_box(0, 250, area_opacity, "Adj Area Opacity", "(0-250)")
        End If
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' Both branches call dsp_dd(1). retu runs afterwards only when nemoo is set.
    ''' </summary>
    Private Sub MenuItem33_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem33.Click
        If nemoo Then
            dsp_dd(1)
            retu()
        Else
            dsp_dd(1)
        End If
    End Sub

    ''' <summary>
    ''' This item and rc_eoh both open the same area height editor.
    ''' </summary>
    Private Sub MenuItem38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ehgt.Click
        edit_area_height()
    End Sub

    Private Sub MenuItem38_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rc_eon.Click
        edit_area()
    End Sub

    Private Sub MenuItem53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rc_eoh.Click
        edit_area_height()
    End Sub

    Private Sub MenuItem38_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem38.Click
        do_note_win()
    End Sub

End Class
End Namespace
