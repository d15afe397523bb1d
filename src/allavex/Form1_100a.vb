' Event handlers for the main form that edit the records kept as strings in data, run whole-column
' operations, switch the map between interaction modes, step the simulated clock and calendar, and
' delete or rename areas, houses and points. Editing one record always goes unpack_data_linea,
' then change the unpacked fields, then repack_data_line, then store the string back in
' data(current_index). Most changes then set changez_database and edit_changes_mada, flag cached
' drawing data for rebuild through the set_to_reload_* calls, and end with disp_screens so the
' flags are consumed in the same click. Column-wide edits are delegated to modify_data_file with a
' numeric operation code.
Imports VB = Microsoft.VisualBasic
Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub PasteBelowToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PasteBelowToolStripMenuItem1.Click
        paste_below_currind()

    End Sub
    Private Sub PasteAboveToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PasteAboveToolStripMenuItem1.Click
        paste_above_currind()

    End Sub
    ''' <summary>
    ''' Writes the clicked item's text into the field numbered axom_strip_field_index of the current
    ''' record. A negative index means no field is waiting for a value, so the click only hides
    ''' nothing and resets the index.
    ''' </summary>
    Private Sub axon_strip_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles axon_strip.ItemClicked

        Dim sirta As String
        If axom_strip_field_index >= 0 Then
            axon_strip.Hide()
            ' Loads the current record into the unpack fields that repack_field_into_unpstak and
            ' repack_data_line work on, so it must come before either of them.
            unpack_data_linea(data(current_index))

            ' Clicking the item whose text equals jolak leaves the record unchanged and jumps past
            ' the reset below, so axom_strip_field_index keeps its value.
            If e.ClickedItem.Text = jolak Then
                GoTo skip_down
            End If
            ' Puts the new text into the named field, rebuilds the whole line from the unpacked
            ' fields and overwrites the stored record.
            repack_field_into_unpstak(fields_name(axom_strip_field_index), e.ClickedItem.Text)
            sirta = repack_data_line()
            data(current_index) = sirta

            ' Keeps the combo entry for this record in step with the new field value before the
            ' screens are redrawn.
            update_cb_combo_linea(current_index)

            set_to_reload_canopy_and_tree_data()
            set_to_reload_drawstak_display(True, True, True)
            disp_screens(True, True)
            changez_database = True
            edit_changes_mada = True
        End If
        ' Resetting to -1 means a later click on the strip changes nothing until a field index is
        ' set again.
        axom_strip_field_index = -1
skip_down:
    End Sub
    ''' <summary>
    ''' Flips the disabled flag of the current record through the unpack/repack cycle. With
    ''' current_index below 0 nothing is selected and the record array is never touched.
    ''' </summary>
    Private Sub togg_disable()
        Dim repack As String
        If current_index < 0 Then Exit Sub

        unpack_data_linea(data(current_index))
        If unpack_svr_disabledd = True Then
            unpack_svr_disabledd = False
        Else
            unpack_svr_disabledd = True
        End If
        repack = repack_data_line()
        data(current_index) = repack
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        changez_database = True
        edit_changes_mada = True
        disp_screens(True, True)
    End Sub
    ''' <summary>
    ''' Same unpack, flip, repack cycle as togg_disable but for the marked flag, and it redraws with
    ''' the second disp_screens argument False.
    ''' </summary>
    Private Sub togg_mark()
        Dim repack As String
        If current_index >= 0 Then
            unpack_data_linea(data(current_index))
            If unpack_svr_marked = True Then
                unpack_svr_marked = False
            Else
                unpack_svr_marked = True
            End If
            repack = repack_data_line()
            data(current_index) = repack
            set_to_reload_canopy_and_tree_data()
            set_to_reload_drawstak_display(True, True, True)
            changez_database = True
            edit_changes_mada = True
            disp_screens(True, False)
        End If
    End Sub

    Private Sub MarkSelectedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MarkSelectedToolStripMenuItem.Click
        togg_mark()
    End Sub

    Private Sub MarkAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MarkAllToolStripMenuItem.Click
        ' Operation code 21 with no field name is applied to the data file as a whole; the unmark
        ' handler below uses code 22 the same way.
        modify_data_file(21, 0, "", "", "", False)
        changez_database = True
        edit_changes_mada = True
        disp_screens(True, False)
    End Sub

    Private Sub UnMarkAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnMarkAllToolStripMenuItem.Click
        modify_data_file(22, 0, "", "", "", False)
        changez_database = True
        edit_changes_mada = True
        disp_screens(True, False)
    End Sub

    ''' <summary>
    ''' Both context menus clear list_select_stat as they open.
    ''' </summary>
    Private Sub cms_edit_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs)
        list_select_stat = False
    End Sub
    Private Sub cms_map_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cms_map.Opening
        list_select_stat = False
    End Sub

    ''' <summary>
    ''' Sorts on the field name of the selected grid column; -1 means no column is chosen and the
    ''' click does nothing.
    ''' </summary>
    Private Sub SortToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SortToolStripMenuItem.Click
        If selected_grid_column >= 0 Then
            sort_order(fields_name(selected_grid_column))
            changez_database = True
            edit_changes_mada = True
            set_to_reload_canopy_and_tree_data()
            set_to_reload_drawstak_display(True, True, True)
            disp_screens(True, False)

        End If
    End Sub
    ''' <summary>
    ''' The font choice is written to the preferences by save_prefz before the redraw, so it
    ''' persists across runs.
    ''' </summary>
    Private Sub LargeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LargeToolStripMenuItem.Click
        grid_font_size_large = True
        save_prefz()
        disp_screens(True, False)
    End Sub

    Private Sub SmallToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SmallToolStripMenuItem.Click
        grid_font_size_large = False
        save_prefz()
        disp_screens(True, False)
    End Sub
    ''' <summary>
    ''' edit_field_size takes -1, 0 or 1 from the three size entries; each one is saved immediately
    ''' like the grid font.
    ''' </summary>
    Private Sub SmallToolStripMenuItem1_Click(sender As Object, e As EventArgs)
        edit_field_size = -1
        save_prefz()
        disp_screens(True, False)
    End Sub
    Private Sub MediumToolStripMenuItem_Click(sender As Object, e As EventArgs)
        edit_field_size = 0
        save_prefz()
        disp_screens(True, False)
    End Sub
    Private Sub LargeToolStripMenuItem1_Click(sender As Object, e As EventArgs)
        edit_field_size = 1
        save_prefz()
        disp_screens(True, False)
    End Sub

    ''' <summary>
    ''' The field order dialog is modal; once it closes the data is marked changed whatever the user
    ''' did in it.
    ''' </summary>
    Private Sub SetFieldOrderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetFieldOrderToolStripMenuItem.Click
        Dim new_dsp_order As New dsp_order
        new_dsp_order.ShowDialog()
        disp_screens(True, False)
        changez_database = True
        edit_changes_mada = True

    End Sub
    ''' <summary>
    ''' Enters map mode 333 with snapping on; Label5 shows the help topic map_md1 for modes 333 and
    ''' 334.
    ''' </summary>
    Private Sub MeasureBetween2PointsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MeasureBetween2PointsToolStripMenuItem.Click
        set_snap_on()
        map_mode = 333
        disp_screens(False, True)
        update_map_menus()
    End Sub
    Private Sub Button3_Click_3(sender As Object, e As EventArgs) Handles Button3.Click
        canc_map_but()

    End Sub

    Private Sub Label3_Click_1(sender As Object, e As EventArgs) Handles Label3.Click
        If selected_grid_column >= 0 Then
            ' The menu opens 20 pixels left of and 5 above the cursor so it appears under the
            ' pointer; it is shown only when a column is selected.
            cms_clm_list.Show(System.Windows.Forms.Cursor.Position.X - 20, System.Windows.Forms.Cursor.Position.Y - 5)
        End If

    End Sub

    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click
        If current_index >= 0 Then
            cms_list.Show(System.Windows.Forms.Cursor.Position.X - 20, System.Windows.Forms.Cursor.Position.Y - 5)
        End If

    End Sub

    Private Sub ExtractNumberFromTextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtractNumberFromTextToolStripMenuItem.Click
        do_a_menia(9)
    End Sub
    ''' <summary>
    ''' Shared path for single-step column operations: needs a selected column whose type is not
    ''' 100, asks for yes/no with the key operation, then passes code mei and the column's field
    ''' name to modify_data_file. Callers here use codes 9, 50 and 51.
    ''' </summary>
    Private Sub do_a_menia(mei As Short)
        Dim ress As Boolean

        If selected_grid_column < 0 Then Exit Sub
        If fields_typea(selected_grid_column) = 100 Then Exit Sub

        ress = do_yesno_box("operation", "")
        If ress = False Then Exit Sub

        ' The dirty flags are set before the change is applied, so they stay set even though
        ' modify_data_file runs afterwards.
        changez_database = True
        edit_changes_mada = True

        modify_data_file(mei, 0, fields_name(selected_grid_column), "", "", False)
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(True, True)


    End Sub
    ''' <summary>
    ''' Opens the renumber dialog with the selected column's field name in tab_fr_cb_name; after it
    ''' closes the data is marked changed and all cached drawing data is flagged for rebuild.
    ''' </summary>
    Private Sub ToolStripMenuItem13_Click_1(sender As Object, e As EventArgs) Handles ToolStripMenuItem13.Click
        If fields_typea(selected_grid_column) = 100 Then Exit Sub
        Dim new_clm_renumber As New mod_clm_renumber
        new_clm_renumber.tab_fr_cb_name = fields_name(selected_grid_column)
        new_clm_renumber.ShowDialog()
        changez_database = True
        edit_changes_mada = True

        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(True, False)

    End Sub

    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click
        helpme("map_circs")
    End Sub
    Private Sub Label9_Click(sender As Object, e As EventArgs) Handles Label9.Click
        helpme("poly_line")
    End Sub

    Private Sub Label11_Click(sender As Object, e As EventArgs) Handles Label11.Click
        helpme("map_type")
    End Sub

    ''' <summary>
    ''' Picks a help topic from the current map mode. The listed modes do not overlap, so at most
    ''' one topic opens, and any other mode opens none.
    ''' </summary>
    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click
        If map_mode = 3120 Or map_mode = 3121 Then
            helpme("map_sc1")
        End If
        If map_mode = 3130 Or map_mode = 3131 Then
            helpme("map_mv1")
        End If
        If map_mode = 333 Or map_mode = 334 Then
            helpme("map_md1")
        End If
        If map_mode = 796 Or map_mode = 797 Then
            helpme("map_move")
        End If
        If map_mode = 795 Then
            helpme("map_move_obj")
        End If
    End Sub
    ''' <summary>
    ''' Copies the rotation spinner into map_bitmap_rotate and redraws; the first disp_screens
    ''' argument is False, as in the other map-only changes in this file.
    ''' </summary>
    Private Sub rot_nu_ValueChanged(sender As Object, e As EventArgs) Handles rot_nu.ValueChanged
        map_bitmap_rotate = rot_nu.Value
        disp_screens(False, True)
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        rotate_menu = False
        canc_map_but()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        image_pbp_req()
    End Sub
    ''' <summary>
    ''' Enters map mode 2089 with inc_modar cleared and snapping on; unlike image_stretch_req and
    ''' move_image_req it does not test map_bitmap_status first.
    ''' </summary>
    Private Sub image_pbp_req()
        map_mode = 2089
        inc_modar = False
        set_snap_on()
        disp_screens(False, True)

    End Sub
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        image_stretch_req()

    End Sub
    ''' <summary>
    ''' Mode 3950 is entered only when map_bitmap_status is True; otherwise the click is ignored.
    ''' </summary>
    Private Sub image_stretch_req()
        If map_bitmap_status = False Then Exit Sub
        map_mode = 3950
        set_snap_on()
        disp_screens(False, True)

    End Sub
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        move_image_req()
    End Sub
    ''' <summary>
    ''' Mode 3130 needs map_bitmap_status too; Label5 shows help map_mv1 for modes 3130 and 3131.
    ''' </summary>
    Private Sub move_image_req()
        If map_bitmap_status = False Then Exit Sub
        map_mode = 3130
        disp_screens(False, True)

    End Sub

    ''' <summary>
    ''' Toggles the rotation controls for the raster image. Turning them on seeds rot_nu with the
    ''' stored angle; if that changes the spinner value, rot_nu_ValueChanged fires and writes the
    ''' same angle back before redrawing.
    ''' </summary>
    Private Sub RasterMapImageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RasterMapImageToolStripMenuItem.Click
        If map_bitmap_status = False Then Exit Sub
        If rotate_menu = True Then
            rotate_menu = False
            canc_map_but()
        Else
            rotate_menu = True
            rot_nu.Value = map_bitmap_rotate
        End If
        disp_screens(True, True)

        update_map_menus()

    End Sub

    Private Sub Label10_Click(sender As Object, e As EventArgs) Handles Label10.Click
        helpme("map_img_rot")
    End Sub

    ''' <summary>
    ''' After confirmation enters map mode 795 with inc_modar cleared and snapping on; Label5 maps
    ''' mode 795 to help map_move_obj.
    ''' </summary>
    Private Sub RepositionAllTreesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RepositionAllTreesToolStripMenuItem.Click
        If do_yesno_box("repoz_all", "") = False Then Exit Sub
        inc_modar = False
        set_snap_on()
        disp_screens(False, True)
        map_mode = 795
        update_map_menus()

    End Sub

    ''' <summary>
    ''' Same setup as repositioning all trees but with mode 796, which Label5 maps to help map_move.
    ''' </summary>
    Private Sub RepositionDXFMapToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RepositionDXFMapToolStripMenuItem.Click
        If do_yesno_box("repoz_map", "") = False Then Exit Sub
        inc_modar = False
        set_snap_on()
        disp_screens(False, True)
        map_mode = 796
        update_map_menus()

    End Sub

    Private Sub MultiplyAllValuesByNumberToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MultiplyAllValuesByNumberToolStripMenuItem1.Click


        do_column_math(40)

    End Sub
    Private Sub DivideAllValuesByNumberToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DivideAllValuesByNumberToolStripMenuItem1.Click
        do_column_math(41)
    End Sub

    ''' <summary>
    ''' Applies one of four arithmetic operations to every value in the selected column: codes 40 to
    ''' 43 select multiply, divide, add and subtract. Columns of type 100 or 130 are refused. The
    ''' prompt text is built in the shared tp variable, and the number is passed to modify_data_file
    ''' as the raw string typed by the user.
    ''' </summary>
    Private Sub do_column_math(modnum As Short)
        Dim ss, bj As String
        If selected_grid_column < 0 Then Exit Sub
        If fields_typea(selected_grid_column) = 100 Then Exit Sub
        If fields_typea(selected_grid_column) = 130 Then Exit Sub

        tp = ""
        If modnum = 40 Then tp = "Multiplication"
        If modnum = 41 Then tp = "Division"
        If modnum = 42 Then tp = "Addition"
        If modnum = 43 Then tp = "Subtraction"

        ss = do_edit_string("", "Enter " & tp & " Value", 6)

        ' An empty answer from the prompt cancels the whole operation with nothing changed.
        If ss = "" Then Exit Sub


        ' Division accepts only a value above zero as read by Val: "0", "-2" and "abc" (Val gives
        ' 0) are all refused, while "2.5x" passes because Val reads the leading 2.5.
        If modnum = 41 And Val(ss) <= 0 Then
            bj = MsgBox("Can not divide by zero or negative value.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        modify_data_file(modnum, 0, fields_name(selected_grid_column), ss, "", False)

        changez_database = True
        edit_changes_mada = True

        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(True, True)

    End Sub
    Private Sub AddAllValluesWithNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddAllValluesWithNumberToolStripMenuItem.Click
        do_column_math(42)
    End Sub

    Private Sub SubtractAllValuesWithNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SubtractAllValuesWithNumberToolStripMenuItem.Click
        do_column_math(43)


    End Sub

    Private Sub MathOperationsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MathOperationsToolStripMenuItem.Click

    End Sub

    Private Sub ConvertToUpperCaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConvertToUpperCaseToolStripMenuItem.Click

        do_a_menia(50)

    End Sub

    Private Sub ConvertToLowerCaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConvertToLowerCaseToolStripMenuItem.Click

        do_a_menia(51)

    End Sub

    Private Sub lpb_Click(sender As Object, e As EventArgs) Handles lpb.Click

    End Sub

    ''' <summary>
    ''' Moves the clock back by imin minutes, clamped at 120, that is 02:00 as minutes past
    ''' midnight. From cmin 150, red_min(60) gives 90, which is raised to 120. imin is a Byte, so
    ''' one step is at most 255 minutes.
    ''' </summary>
    Private Sub red_min(imin As Byte)
        cmin = cmin - imin
        If cmin < 120 Then
            cmin = 120
        End If

        update_timelab()
        set_to_reload_drawstak_display(True, True, False)
        disp_screens(False, True)
    End Sub

    ''' <summary>
    ''' Moves the clock forward, clamped at 1320 (22:00 as minutes). From 1300, inc_min(60) gives
    ''' 1360, which is cut back to 1320.
    ''' </summary>
    Private Sub inc_min(imin As Byte)
        cmin = cmin + imin
        If cmin > 1320 Then
            cmin = 1320
        End If
        update_timelab()
        set_to_reload_drawstak_display(True, True, False)
        disp_screens(False, True)

    End Sub

    ''' <summary>
    ''' Builds a day number with its English ordinal suffix. Only 1, 21 and 31 get st, 2 and 22 get
    ''' nd, 3 and 23 get rd; all others, including 11, 12 and 13, get th, so 22 gives "22nd" and 12
    ''' gives "12th".
    ''' </summary>
    Friend Function day_term(itime As Byte) As String
        Dim sj As String
        If itime = 1 Or itime = 21 Or itime = 31 Then
            sj = itime & "st"
        Else
            If itime = 2 Or itime = 22 Then
                sj = itime & "nd"
            Else
                If itime = 3 Or itime = 23 Then
                    sj = itime & "rd"
                Else
                    sj = itime & "th"
                End If
            End If

        End If
        day_term = sj

    End Function

    Private Sub update_timelab()
        ' cday is zero-based and is pulled back to the last day of the selected month, so moving
        ' from a 31-day month to one with months_dc of 30 turns cday 30 into 29, shown as "30th".
        If cday > months_dc(cmonth) - 1 Then
            cday = months_dc(cmonth) - 1
        End If
        ' The day is shown as cday + 1 because cday counts from 0.
        tdate_lab.Text = sort_time(cmin) & "  :  " & day_term(cday + 1) & " " & months(cmonth) & " " & cyeara

        ' The second label uses a shorter month name: a name longer than 4 characters is cut to
        ' its first 3, while one of 4 or fewer characters is kept whole. tp is a shared field, so
        ' its previous value is lost here.
        tp = months(cmonth)
        If Len(tp) > 4 Then
            tp = Mid(tp, 1, 3)
        End If
        tdate2_lab.Text = sort_time(cmin) & "  :  " & day_term(cday + 1) & " " & tp & " " & cyeara
    End Sub

    Private Sub Button12_Click_1(sender As Object, e As EventArgs) Handles Button12.Click
        inc_min(60)

    End Sub

    Private Sub Button11_Click_1(sender As Object, e As EventArgs) Handles Button11.Click
        red_min(60)

    End Sub

    ''' <summary>
    ''' When the button is orange the second panel is set to half the main panel's width. Width is
    ''' an Integer, so the Double from / is rounded: 801 / 2 = 400.5 becomes 400. Otherwise layout 1
    ''' is applied and all screens are redrawn.
    ''' </summary>
    Private Sub scr_2_lm_but_Click(sender As Object, e As EventArgs) Handles scr_mult_but.Click
        reset_map_interface()
        If scr_mult_but.BackColor = Color.Orange Then
            main_2_pana.Width = main_pana.Width / 2
        Else
            set_screen_layoutt(1)
            disp_screens(True, True)
        End If

    End Sub

    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click
        inc_min(10)

    End Sub

    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        inc_min(1)

    End Sub

    Private Sub Button13_Click_2(sender As Object, e As EventArgs) Handles Button13.Click
        red_min(10)

    End Sub

    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        red_min(1)

    End Sub

    ''' <summary>
    ''' Advances the zero-based day but never past the last day of the current month; it does not
    ''' roll over into the next month.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        cday = cday + 1
        If cday > months_dc(cmonth) - 1 Then
            cday = months_dc(cmonth) - 1
        End If
        update_timelab()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(False, True)

    End Sub

    ''' <summary>
    ''' Steps the day back, stopping at 0 rather than moving into the previous month.
    ''' </summary>
    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        If cday > 0 Then
            cday = cday - 1
        End If
        update_timelab()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(False, True)

    End Sub

    ''' <summary>
    ''' Month index runs 0 to 11 with no wrap; stepping past 11 stays at 11, and update_timelab then
    ''' trims the day if the month is shorter.
    ''' </summary>
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        cmonth = cmonth + 1
        If cmonth > 11 Then
            cmonth = 11
        End If
        update_timelab()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(False, True)

    End Sub

    Private Sub Button28_Click(sender As Object, e As EventArgs) Handles Button28.Click
        If cmonth > 0 Then
            cmonth = cmonth - 1
        End If
        update_timelab()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(False, True)

    End Sub

    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        menu_yappi = 2
        update_map_menus()
        disp_screens(False, True)
    End Sub

    ''' <summary>
    ''' Enters map mode 13000 and clears xyz_pick_count so picking starts again from the first
    ''' point.
    ''' </summary>
    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click
        map_mode = 13000
        xyz_pick_count = 0
        inc_modar = False
        set_snap_on()
        disp_screens(False, True)
    End Sub

    Private Sub Button36_Click_1(sender As Object, e As EventArgs) Handles Button36.Click

        shad_strip.Show(System.Windows.Forms.Cursor.Position.X - 20, System.Windows.Forms.Cursor.Position.Y - 5)

    End Sub
    ''' <summary>
    ''' Sets noon (720 minutes) on day index 20, shown as the 21st, of month index mog; the menu
    ''' entries below pass 0 for January through 11 for December.
    ''' </summary>
    Private Sub mid_day_mon(mog As Byte)
        cmin = 720
        cday = 20
        cmonth = mog

        update_timelab()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(False, True)

    End Sub

    Private Sub Button45_Click(sender As Object, e As EventArgs) Handles Button45.Click
        do_latlong_form()
    End Sub
    ''' <summary>
    ''' Only a positive latlong_return from the dialog counts as a new location: the data is marked
    ''' changed, built areas and houses are reset and the clock label is refreshed. set_bst and the
    ''' redraw run whether or not the dialog changed anything.
    ''' </summary>
    Private Sub do_latlong_form()
        Dim new_set_latlong As New set_lat_long

        new_set_latlong.ShowDialog()

        If new_set_latlong.latlong_return > 0 Then
            latlong_SETi = True
            changez_database = True
            edit_changes_mada = True
            reset_area_to_not_built()
            reset_house_to_not_built()
            set_to_reload_canopy_and_tree_data()
            set_to_reload_drawstak_display(True, True, True)
            update_timelab()
        End If
        set_bst()
        disp_screens(True, True)

    End Sub
    ''' <summary>
    ''' Hides this form and shows ANAZA; ANAZA_LIVE stops a second switch while it is already
    ''' showing, and check_demo_constraints can refuse the switch.
    ''' </summary>
    Private Sub Button44_Click(sender As Object, e As EventArgs) Handles Button44.Click
        If ANAZA_LIVE = True Then Exit Sub
        If check_demo_constraints() = False Then Exit Sub
        Me.Visible = False
        ANAZA.Visible = True
        ANAZA_LIVE = True
    End Sub

    ''' <summary>
    ''' Opens the tree editor for the current record and always refreshes the combo entry and
    ''' rebuilds the cached tree and drawing data afterwards.
    ''' </summary>
    Private Sub EditWindowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditWindowToolStripMenuItem.Click
        If current_index < 0 Then Exit Sub
        Dim new_edit As New edittree

        new_edit.ShowDialog()
        update_cb_combo_linea(current_index)
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(True, True)

    End Sub

    Private Sub Button47_Click(sender As Object, e As EventArgs) Handles scr_1_e_but.Click
        edit_da_tree()
    End Sub
    ''' <summary>
    ''' Acts on the editor's result: a negative edittree_return skips all refreshing, zero refreshes
    ''' only the combo entry and the screens, and a positive value also rebuilds this tree's data
    ''' and its single-tree display.
    ''' </summary>
    Private Sub edit_da_tree()
        If current_index < 0 Then Exit Sub

        Dim new_edit As New edittree

        new_edit.ShowDialog()
        If new_edit.edittree_return < 0 Then Exit Sub
        update_cb_combo_linea(current_index)

        If new_edit.edittree_return > 0 Then
            setup_tree_datar(current_index)
            reset_single_tree_for_redisplay(current_index)
        End If

        disp_screens(True, True)
    End Sub
    Private Sub June21stNoonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles June21stNoonToolStripMenuItem.Click
        mid_day_mon(5)
    End Sub

    Private Sub January21stNoonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles January21stNoonToolStripMenuItem.Click
        mid_day_mon(0)
    End Sub

    Private Sub February21stNoonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles February21stNoonToolStripMenuItem.Click
        mid_day_mon(1)
    End Sub

    Private Sub March21stNoonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles March21stNoonToolStripMenuItem.Click
        mid_day_mon(2)
    End Sub

    Private Sub April21stNoonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles April21stNoonToolStripMenuItem.Click
        mid_day_mon(3)
    End Sub

    Private Sub May21stNoonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles May21stNoonToolStripMenuItem.Click
        mid_day_mon(4)
    End Sub

    Private Sub July21stNoonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles July21stNoonToolStripMenuItem.Click
        mid_day_mon(6)
    End Sub

    Private Sub August21stNoonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles August21stNoonToolStripMenuItem.Click
        mid_day_mon(7)
    End Sub

    Private Sub September21stNoonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles September21stNoonToolStripMenuItem.Click
        mid_day_mon(8)
    End Sub

    Private Sub October21stNoonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles October21stNoonToolStripMenuItem.Click
        mid_day_mon(9)
    End Sub

    Private Sub November21stNoonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles November21stNoonToolStripMenuItem.Click
        mid_day_mon(10)
    End Sub

    Private Sub December21stNoonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles December21stNoonToolStripMenuItem.Click
        mid_day_mon(11)
    End Sub

    ''' <summary>
    ''' Switches the clock to solar time; the label and shadow drawing are rebuilt with the same
    ''' cmin value.
    ''' </summary>
    Private Sub solar_lab_Click(sender As Object, e As EventArgs) Handles solar_lab.Click
        time_is_local = False
        update_timelab()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(False, True)
    End Sub
    Private Sub local_lab_Click(sender As Object, e As EventArgs) Handles local_lab.Click
        time_is_local = True
        update_timelab()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(False, True)
    End Sub

    ''' <summary>
    ''' Centres the view on the current house and zooms in. The view takes the centre's y with its
    ''' sign flipped, so a centre of (10, 25) gives pview_x 10 and pview_y -25. The map mode is
    ''' reset to 0 and snapping turned off first.
    ''' </summary>
    Private Sub zoom_house()
        If houses_current < 0 Then Exit Sub

        If houses_builtt(houses_current) = False Then Exit Sub

        pview_x = houses_centar(0, houses_current)
        pview_y = houses_centar(1, houses_current) * -1

        map_mode = 0
        set_snap_off()
        zoom_close()

    End Sub
    ''' <summary>
    ''' Same centring as zoom_house but from the point's stored position; points have no built flag
    ''' to check.
    ''' </summary>
    Private Sub zoom_pt()
        If pt_current < 0 Then Exit Sub

        pview_x = pt_pozz(0, pt_current)
        pview_y = pt_pozz(1, pt_current) * -1

        map_mode = 0
        set_snap_off()
        zoom_close()

    End Sub
    Private Sub zoom_area()
        If areas_current < 0 Then Exit Sub

        ' An area that has not been built has no centre to use, so the call does nothing.
        If areas_builtt(areas_current) = False Then Exit Sub

        pview_x = areas_centar(0, areas_current)
        pview_y = areas_centar(1, areas_current) * -1

        map_mode = 0
        set_snap_off()
        zoom_close()

    End Sub

    Private Sub Pcb_mode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Pcb_mode.SelectedIndexChanged
        ' ignore_Pcb_cb lets code change the combo selection without this handler re-selecting the
        ' area.
        If ignore_Pcb_cb = True Then Exit Sub
        set_Pcbmode_to_index(Pcb_mode.SelectedIndex, -1)

    End Sub

    ''' <summary>
    ''' Selects the previous area; at index 0, or with no area selected (-1), the new index is below
    ''' 0 and nothing happens.
    ''' </summary>
    Private Sub Button31_Click_1(sender As Object, e As EventArgs) Handles Button31.Click
        Dim nubi As Integer
        nubi = areas_current
        nubi = nubi - 1
        If nubi < 0 Then Exit Sub
        set_Pcbmode_to_index(nubi, -1)

    End Sub

    ''' <summary>
    ''' Selects the next area, stopping at the last one. With no area selected, -1 + 1 gives 0, so
    ''' the first area is chosen if there is one.
    ''' </summary>
    Private Sub Button46_Click_1(sender As Object, e As EventArgs) Handles Button46.Click
        Dim nubi As Integer
        nubi = areas_current
        nubi = nubi + 1
        If nubi >= areas_countt Then Exit Sub
        set_Pcbmode_to_index(nubi, -1)

    End Sub

    Private Sub Button47_Click_1(sender As Object, e As EventArgs) Handles Button47.Click
        zoom_area()
    End Sub
    ''' <summary>
    ''' Deletes the current house after confirmation, backing up the data first and holding lock_it
    ''' until the arrays and combo are consistent again.
    ''' </summary>
    Private Sub delete_house()
        Dim i, siur As Integer
        If houses_current < 0 Then Exit Sub
        If houses_count <= 0 Then Exit Sub
        If do_yesno_box("delete_one", "") = False Then Exit Sub
        changez_database = True
        edit_changes_mada = True

        backup_dbase()
        lock_it("", False)
        If houses_count = 1 Then
            houses_count = 0
        Else
            ' Compacts the arrays in place: siur is the write slot and only moves on past kept
            ' houses, so the next house overwrites the deleted one. With 4 houses and house 1
            ' deleted, copies go 0 to 0, 1 to 1, 2 to 1, 3 to 2, and the count becomes 3.
            siur = 0
            For i = 0 To houses_count - 1
                copy_house(siur, i)
                If i <> houses_current Then
                    siur = siur + 1
                End If
            Next
            houses_count = siur
        End If
        ' No house is selected after a delete; ignore_dsp_map_screen stays True while the combo is
        ' reloaded and the selection reset, then is cleared before the final redraw.
        houses_current = -1
        ignore_dsp_map_screen = True
        loadup_Hcb_combox()
        set_Hcbmode_to_index(houses_current, -1)
        ignore_dsp_map_screen = False
        set_to_reload_drawstak_display(True, False, False)
        unlock_it()
        disp_screens(True, True)

    End Sub
    ''' <summary>
    ''' Deletes the current point using the same backup, lock and compaction steps as delete_house.
    ''' </summary>
    Private Sub delete_pt()
        Dim i, siur As Integer
        If pt_current < 0 Then Exit Sub
        If pt_count <= 0 Then Exit Sub
        If do_yesno_box("delete_one", "") = False Then Exit Sub
        changez_database = True
        edit_changes_mada = True

        backup_dbase()
        lock_it("", False)
        If pt_count = 1 Then
            pt_count = 0
        Else
            siur = 0
            For i = 0 To pt_count - 1
                copy_pt(siur, i)
                If i <> pt_current Then
                    siur = siur + 1
                End If
            Next
            pt_count = siur
        End If
        pt_current = -1
        ignore_dsp_map_screen = True
        loadup_PTcb_comboxx()
        set_PTTmode_to_index(pt_current)
        ignore_dsp_map_screen = False
        unlock_it()
        disp_screens(True, True)

    End Sub
    ''' <summary>
    ''' Deletes the current area the same way; with a single area the count is just set to 0 without
    ''' copying.
    ''' </summary>
    Private Sub delete_area()
        Dim i, siur As Integer
        If areas_current < 0 Then Exit Sub
        If areas_countt <= 0 Then Exit Sub
        If do_yesno_box("delete_one", "") = False Then Exit Sub
        changez_database = True
        edit_changes_mada = True

        backup_dbase()
        lock_it("", False)

        If areas_countt = 1 Then
            areas_countt = 0
        Else

            siur = 0
            For i = 0 To areas_countt - 1
                copy_area(siur, i)
                If i <> areas_current Then
                    siur = siur + 1
                End If
            Next
            areas_countt = siur
        End If
        areas_current = -1
        ignore_dsp_map_screen = True
        loadup_Pcb_comboxxx()
        set_Pcbmode_to_index(areas_current, -1)
        ignore_dsp_map_screen = False
        unlock_it()
        disp_screens(True, True)

    End Sub

    Private Sub mbar_multi2_Paint(sender As Object, e As PaintEventArgs) Handles mbar_multi2.Paint

    End Sub

    Private Sub Label14_Click(sender As Object, e As EventArgs) Handles Label14.Click
        do_area_cms()
    End Sub
    Private Sub do_point_cms()
        If pt_current < 0 Then Exit Sub
        cms_pt.Show(System.Windows.Forms.Cursor.Position.X, System.Windows.Forms.Cursor.Position.Y)
    End Sub
    ''' <summary>
    ''' Shows the house menu with vertex items limited by vertex count: adding is hidden at 19 or
    ''' more vertices and deleting below 4, so a delete never leaves fewer than 3. Both are hidden
    ''' when no vertex is selected.
    ''' </summary>
    Private Sub do_house_cms()
        If houses_current < 0 Then Exit Sub
        cms_del_house_vertex.Visible = True
        cms_add_house_vertex.Visible = True
        If houses_pozz_count(houses_current) >= 19 Then
            cms_add_house_vertex.Visible = False
        End If
        If houses_pozz_count(houses_current) < 4 Then cms_del_house_vertex.Visible = False
        If houses_vertice_current < 0 Then
            cms_add_house_vertex.Visible = False
            cms_del_house_vertex.Visible = False
        End If

        cms_house.Show(System.Windows.Forms.Cursor.Position.X, System.Windows.Forms.Cursor.Position.Y)
    End Sub
    ''' <summary>
    ''' Same vertex limits as do_house_cms, applied to the current area.
    ''' </summary>
    Private Sub do_area_cms()
        If areas_current < 0 Then Exit Sub
        cms_del_area_vertex.Visible = True
        cms_add_area_vertex.Visible = True
        If areas_pozz_count(areas_current) >= 19 Then
            cms_add_area_vertex.Visible = False
        End If
        If areas_pozz_count(areas_current) < 4 Then cms_del_area_vertex.Visible = False
        If areas_vertice_current < 0 Then
            cms_add_area_vertex.Visible = False
            cms_del_area_vertex.Visible = False
        End If
        cms_poly.Show(System.Windows.Forms.Cursor.Position.X, System.Windows.Forms.Cursor.Position.Y)
    End Sub

    ''' <summary>
    ''' Renames the current area, asking again until the name is not used by any other area; the
    ''' area may keep its own name. An empty answer leaves the name unchanged.
    ''' </summary>
    Private Sub ToolStripMenuItem12_Click_1(sender As Object, e As EventArgs) Handles ToolStripMenuItem12.Click
        Dim sk As Short
        Dim myn, abo As String
        Dim tre As Boolean

        If areas_current < 0 Then Exit Sub
        If areas_countt <= 0 Then Exit Sub

SUIS:
        tre = False
        myn = do_edit_string(areas_namea(areas_current), "Enter Target Name", 1)
        If myn = "" Then GoTo PSIK

        For sk = 0 To areas_countt - 1
            If areas_current <> sk AndAlso areas_namea(sk) = myn Then
                abo = MsgBox("Area name already used!", MsgBoxStyle.OkOnly)
                tre = True
                Exit For
            End If

        Next
        If tre = True Then GoTo SUIS

        areas_namea(areas_current) = myn

        loadup_Pcb_comboxxx()
        set_Pcbmode_to_index(areas_current, -1)
PSIK:
    End Sub

    ''' <summary>
    ''' After confirmation and a backup, removes every area by setting the count to 0 and clearing
    ''' the selection.
    ''' </summary>
    Private Sub ToolStripMenuItem22_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem22.Click

        If areas_countt <= 0 Then Exit Sub

        If do_yesno_box("delete_all", "") = False Then Exit Sub
        changez_database = True
        edit_changes_mada = True
        backup_dbase()

        areas_countt = 0
        areas_current = -1
        loadup_Pcb_comboxxx()

        disp_screens(True, True)

    End Sub

    Private Sub ToolStripMenuItem14_Click_2(sender As Object, e As EventArgs) Handles ToolStripMenuItem14.Click
        zoom_area()
    End Sub

    Private Sub map_pana_Paint(sender As Object, e As PaintEventArgs) Handles map_pana.Paint

    End Sub

    Private Sub header_pana_Paint(sender As Object, e As PaintEventArgs) Handles header_pana.Paint

    End Sub

    ''' <summary>
    ''' Flips USE_height_ULT and sets the recalculation flag before the reload flags, so canopy
    ''' shadows are rebuilt with the new setting in the redraw that follows.
    ''' </summary>
    Private Sub Button42_Click_1(sender As Object, e As EventArgs) Handles uH_but.Click
        USE_height_ULT = Not USE_height_ULT
        set_ultimate_mandatory()
        update_uc_uh_butz()

        recalc_canopy_shadow_and_reload_tree_datar = True
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(True, True)


    End Sub

End Class
End Namespace
