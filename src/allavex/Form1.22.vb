' Event handlers and helpers for the form's record grid and tree map. The grid picture box turns a
' press/release pair into one of three things: a column-width drag, a drag-scroll, or a click that
' selects or edits a cell. Records live as packed strings in data(0..data_count-1). Edits here
' unpack a line, change one field and repack it. Delete, paste and sort change the array under
' lock_it/unlock_it and set the change flags. Each change then marks the canopy/tree and
' draw-stack caches for reload and ends with disp_screens, whose first flag covers the list and
' whose second covers the map.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Math
Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When ig_mess is True the yes/no prompt is skipped, as Cut does. Otherwise the user must
    ''' confirm.
    ''' </summary>
    Private Sub do_delete(ByVal ig_mess As Boolean) 'delete selected row data
        If fields_count > 0 And data_count > 0 Then
            If current_index >= 0 Then
                If ig_mess Or do_yesno_box("delete_one", "") Then
                    lock_it("", False)
                    changez_database = True
                    edit_changes_mada = True
                    backup_dbase()
                    Dim i As Integer
                    Dim tait As Integer
                    ' Deletion first blanks the doomed rows, then squeezes out every empty string
                    ' in one pass. This means rows that were already empty are removed as well.
                    If list_select_stat Then
                        For i = list_select_start To list_select_end
                            ' A selection range may run past the last record, so indexes at or
                            ' beyond data_count are ignored.
                            If i < data_count Then
                                data(i) = ""
                            End If
                        Next
                    Else
                        data(current_index) = ""
                    End If

                    list_select_stat = False

                    ' tait is the write position and never passes i, so each non-empty row slides
                    ' down over the gaps. With rows A,"",B the result is A,B and data_count
                    ' becomes 2.
                    tait = 0
                    For i = 0 To data_count - 1
                        data(tait) = data(i)
                        If data(i) <> "" Then tait = tait + 1
                    Next
                    data_count = tait
                    ' If the top visible row now lies past the end, the view steps back to show
                    ' about five rows from the end, then is clamped to zero for short lists.
                    If row_line_master > data_count Then
                        row_line_master = data_count - 5
                    End If
                    If row_line_master < 0 Then row_line_master = 0
                    loadup_cb_combox()
                    ' No record is current after a delete. The status bars and combo box are
                    ' refreshed to match this -1 index.
                    current_index = -1
                    set_to_reload_canopy_and_tree_data()
                    set_to_reload_drawstak_display(True, True, True)
                    set_data_map_limitz()
                    unlock_it()
                    setup_sbarz()
                    sset_cbmode_to_index(current_index, True, False)
                    disp_screens(True, True)
                End If
            End If
        End If
    End Sub



    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

        ' Opens the map context menu at the cursor's screen position.
        cms_map.Show(Cursor.Position.X, Cursor.Position.Y)
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        update_work_spacee()
        centre_zoom_map_but_no_displayyy()
        disp_screens(False, True)
        update_map_menus()
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click

        ' Toggles ucircle_menua. Turning it off also calls canc_map_but before the menu state is
        ' refreshed.
        If ucircle_menua Then
            ucircle_menua = False
            canc_map_but()
        Else
            ucircle_menua = True
        End If
        update_map_menus()
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        magit()
    End Sub

    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click

        ' Flips radial_measure; the map redraw picks up the new setting.
        If radial_measure Then
            radial_measure = False
        Else
            radial_measure = True

        End If
        disp_screens(False, True) 'definetely want to redraw tree map
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click

        del_map_tree()

    End Sub
    ''' <summary>
    ''' Removes only the current record, after confirmation. Unlike do_delete it ignores any list
    ''' selection.
    ''' </summary>
    Private Sub del_map_tree()
        Dim i As Integer
        Dim tait As Integer
        If current_index >= 0 Then
            If fields_count > 0 And data_count > 0 Then
                If do_yesno_box("delete_one", "") Then
                    changez_database = True
                    edit_changes_mada = True
                    backup_dbase()
                    lock_it("", False)

                    ' Every row is copied down, but tait skips forward past current_index. The
                    ' removed row is overwritten by its successor, and the count drops by one.
                    tait = 0
                    For i = 0 To data_count - 1
                        data(tait) = data(i)
                        If i <> current_index Then tait = tait + 1
                    Next
                    data_count = tait

                    ' ignore_dsp_map_screen is raised only while loadup_cb_combox runs, so the
                    ' combo reload can tell it is part of this delete.
                    ignore_dsp_map_screen = True
                    loadup_cb_combox()
                    ignore_dsp_map_screen = False
                    current_index = -1
                    set_to_reload_canopy_and_tree_data()
                    set_to_reload_drawstak_display(True, True, True)
                    unlock_it()
                    sset_cbmode_to_index(current_index, True, False)
                    disp_screens(True, True)

                End If
            End If
        End If
    End Sub
    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        ' Sets map_mode 88, turns snapping on and redraws the map.
        map_mode = 88
        set_snap_on()
        disp_screens(False, True) 'definetely want to redraw tree map
        update_map_menus()
    End Sub

    Private Sub PickAndZoomToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PickAndZoomToolStripMenuItem.Click
        set_snap_on()
        disp_screens(False, True) 'definetely want to redraw tree map
        map_mode = 90
        update_map_menus()
    End Sub

    ''' <summary>
    ''' Shared by the menu item and Button27. The menus are refreshed before zoom_object runs.
    ''' </summary>
    Private Sub ZoomObjectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZoomObjectToolStripMenuItem.Click, Button27.Click

        update_map_menus()
        zoom_object()
    End Sub
    ''' <summary>
    ''' Stores where a left or right press landed in the grid, for npb_MouseUp to compare. Presses
    ''' in the 5-pixel left margin, the top 2 pixels or outside the control leave the stored point
    ''' unchanged.
    ''' </summary>
    Private Sub npb_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lpb.MouseDown
        If e.Button = MouseButtons.Left Or e.Button = MouseButtons.Right Then
            Dim avoid_range As Boolean = False
            If e.X <= 5 Then avoid_range = True
            If e.X > lpb.Width Then avoid_range = True
            If e.Y < 2 Then avoid_range = True
            If e.Y > lpb.Height Then avoid_range = True
            If Not avoid_range Then
                hold_scroll_start_x = e.X
                hold_scroll_start_y = e.Y
            End If
        End If


    End Sub

    Private Sub vsb_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsb.ValueChanged
        ' avoid_scroll_bar_change lets code set the bar values without this handler moving the
        ' view again. Only the list is redrawn.
        If Not avoid_scroll_bar_change Then
            row_line_master = Int(vsb.Value)
            If row_line_master < 0 Then row_line_master = 0
            disp_screens(True, False)
        End If

    End Sub

    Private Sub hsb_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hsb.ValueChanged
        If Not avoid_scroll_bar_change Then
            clm_field_master = Int(hsb.Value)
            If clm_field_master < 0 Then clm_field_master = 0
            disp_screens(True, False)
        End If
    End Sub

    Private Sub npb_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lpb.MouseMove
        ' Giving the grid focus on hover lets it receive MouseWheel events.
        lpb.Focus()
    End Sub
    ''' <summary>
    ''' Handles every grid click and drag on release. Middle and other buttons are ignored.
    ''' </summary>
    Private Sub npb_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lpb.MouseUp
        Dim vibuto_click As Short = 0
        If e.Button = MouseButtons.Left Then vibuto_click = 1
        If e.Button = MouseButtons.Right Then vibuto_click = -1
        If vibuto_click = 0 Then Exit Sub

        Dim bx As Integer = e.X
        Dim by As Integer = e.Y
        Dim hold_map_scroll_start_y As Integer
        Dim old_index As Integer = -1
        Dim avoid_range As Boolean = False
        If bx <= 5 Then avoid_range = True
        If bx > lpb.Width Then avoid_range = True
        If by < 2 Then avoid_range = True
        If by > lpb.Height Then avoid_range = True
        If avoid_range Then Exit Sub
        ' Column resize: a column is selected, the press was in the header row, and the release is
        ' within the top two rows. The columns are walked left to right from clm_field_master,
        ' after a fixed 70-pixel leading column.
        If selected_grid_column >= 0 Then
            If hold_scroll_start_y < list_scrn_row_hgt Then
                If by < list_scrn_row_hgt * 2 Then
                    If list_scrn_clm_tot Then

                        clm_tally_x = 0
                        clm_field = clm_field_master
                        clm_cell_width = 70
                        clm_tally_x = clm_tally_x + clm_cell_width
                        For afrog = 0 To list_scrn_clm_tot - 1
                            If clm_tally_x >= lpb.Width Then Exit For
                            If clm_field >= list_scrn_clm_tot Then Exit For

                            clm_cell_width = fields_grid_width(clm_field)
                            If selected_grid_column = clm_field Then
                                ' Only a drag that began inside the selected column's header
                                ' resizes it. For example, pressing at x=150 and releasing at
                                ' x=180 widens it by 30. Moves of 2 pixels or less are ignored,
                                ' and the width never goes below 20.
                                If hold_scroll_start_x > clm_tally_x And hold_scroll_start_x < clm_tally_x + clm_cell_width Then
                                    Dim k3 As Integer = bx - hold_scroll_start_x
                                    If Abs(k3) > 2 Then
                                        fields_grid_width(clm_field) = fields_grid_width(clm_field) + k3
                                        If fields_grid_width(clm_field) < 20 Then fields_grid_width(clm_field) = 20
                                        disp_screens(True, False)
                                        Exit Sub
                                    End If

                                End If
                            End If
                            clm_tally_x = clm_tally_x + clm_cell_width
                            clm_field = clm_field + 1
                        Next afrog
                    End If
                End If
            End If
        End If


        ' From here hold_scroll_start_x/y hold press minus release. Dragging upward gives a
        ' positive y and scrolls toward later rows. The original press y is kept to tell header
        ' drags from body drags.
        hold_map_scroll_start_y = hold_scroll_start_y
        hold_scroll_start_x = hold_scroll_start_x - bx
        hold_scroll_start_y = hold_scroll_start_y - by
        ' A move over 20 pixels on either axis is a drag-scroll, with the larger axis deciding
        ' direction. Anything smaller is treated as a click.
        If Abs(hold_scroll_start_x) > 20 Or Abs(hold_scroll_start_y) > 20 Then
            If Abs(hold_scroll_start_y) > Abs(hold_scroll_start_x) Then
                Dim ising As Integer
                ' Rows moved are the drag distance over the row height. With a 20-pixel row and a
                ' 100-pixel upward drag, ising=5 and the view advances 6 rows. A downward drag of
                ' the same size goes back 6 rows.
                ising = Int(Abs(hold_scroll_start_y / list_scrn_row_hgt))
                If ising > 0 Then
                    If hold_scroll_start_y > 0 Then
                        row_line_master = row_line_master + ising + 1
                        ' Scrolling past the end settles about five rows before the last record,
                        ' but not below zero.
                        If row_line_master >= data_count Then
                            row_line_master = data_count - 5
                            If row_line_master < 0 Then row_line_master = 0
                        End If
                    Else
                        row_line_master = row_line_master - (ising + 1)
                        If row_line_master < 0 Then row_line_master = 0
                    End If
                    Call setup_sbarz()
                    disp_screens(True, False)
                    Exit Sub
                End If
            Else
                ' Horizontal drags scroll columns only when the press was below the header row, at
                ' one column per 65 pixels. A 140-pixel drag moves 2 columns, and the result is
                ' capped at fields_count - 2.
                If hold_map_scroll_start_y >= list_scrn_row_hgt Then
                    Dim ising As Integer
                    ising = Int(Abs(hold_scroll_start_x / 65))
                    If ising > 0 Then
                        If hold_scroll_start_x > 0 Then
                            clm_field_master = clm_field_master + ising
                            If clm_field_master >= fields_count Then
                                clm_field_master = fields_count - 2
                                If clm_field_master < 0 Then clm_field_master = 0
                            End If
                        Else
                            clm_field_master = clm_field_master - ising
                            If clm_field_master < 0 Then clm_field_master = 0
                        End If
                        Call setup_sbarz()
                        disp_screens(True, False)
                        Exit Sub
                    End If
                End If
            End If
        Else
            ' Click path: ising is the screen row under the pointer, where row 0 is the header and
            ' row k shows record row_line_master + k - 1.
            Dim ising As Integer
            ising = by
            ising = Int(ising / list_scrn_row_hgt)
            If ising >= 0 Then
                ' Int over the floating division counts only whole rows, so a click in a partial
                ' row at the bottom does nothing.
                If ising < Int(lpb.Height / list_scrn_row_hgt) Then
                    If ising = 0 Then
                        ' In the header, the first click on a column selects it. A second click on
                        ' the already selected column opens the column menu.
                        If list_scrn_clm_tot Then
                            clm_tally_x = 0
                            clm_field = clm_field_master
                            clm_cell_width = 70
                            clm_tally_x = clm_tally_x + clm_cell_width
                            For afrog = 0 To list_scrn_clm_tot - 1
                                If clm_tally_x >= lpb.Width Then Exit For
                                If clm_field >= list_scrn_clm_tot Then Exit For

                                clm_cell_width = fields_grid_width(clm_field)
                                If bx > clm_tally_x And bx < clm_tally_x + clm_cell_width Then
                                    If selected_grid_column = clm_field Then
                                        cms_clm_list.Show(Cursor.Position.X - 20, Cursor.Position.Y - 5)
                                        Exit Sub
                                    Else
                                        selected_grid_column = clm_field
                                        disp_screens(True, False)
                                        Exit Sub
                                    End If

                                End If
                                clm_tally_x = clm_tally_x + clm_cell_width
                                clm_field = clm_field + 1
                            Next afrog

                        End If

                    Else
                        ' Example: with row_line_master=10, a click in screen row 3 targets record
                        ' 12. Rows past the last record are ignored.
                        If row_line_master + ising - 1 < data_count Then
                            ' Shift-click with a current record starts a range between it and the
                            ' clicked row. If a range already exists, it is widened to include the
                            ' row. The current record does not change.
                            If ModifierKeys = Keys.Shift Then
                                If current_index >= 0 And current_index <> row_line_master + ising - 1 Then
                                    If Not list_select_stat Then
                                        list_select_stat = True
                                        If current_index < row_line_master + ising - 1 Then
                                            list_select_start = current_index
                                            list_select_end = row_line_master + ising - 1
                                        Else
                                            list_select_start = row_line_master + ising - 1
                                            list_select_end = current_index
                                        End If
                                    Else
                                        If row_line_master + ising - 1 < list_select_start Then list_select_start = row_line_master + ising - 1
                                        If row_line_master + ising - 1 > list_select_end Then list_select_end = row_line_master + ising - 1
                                    End If
                                End If

                                disp_screens(True, False)
                                Exit Sub
                            Else
                                old_index = current_index
                                current_index = row_line_master + ising - 1
                                ' The clicked record becomes current, and its fields are unpacked
                                ' into fields_userdata before anything reads them.
                                update_fields_userdata(current_index, 1, False)

                                ' A right click only selects the record and shows the row menu. A
                                ' left click also clears any range selection.
                                If vibuto_click < 0 Then
                                    disp_screens(True, False)
                                    If current_index >= 0 Then
                                        cms_list.Show(Cursor.Position.X - 20, Cursor.Position.Y - 5)
                                    End If
                                    Exit Sub
                                Else
                                    list_select_stat = False

                                    Dim record_found_for_grid As Boolean = False
                                    If list_scrn_clm_tot Then
                                        clm_tally_x = 0
                                        clm_field = clm_field_master
                                        clm_cell_width = 70

                                        ' A click in the 70-pixel leading column selects the whole
                                        ' record with no field. The combo box is resynced only
                                        ' when the record actually changed.
                                        If bx > clm_tally_x And bx < clm_tally_x + clm_cell_width Then
                                            current_field = -1
                                            cell_select_stat = 0
                                            If current_index <> old_index Then
                                                sset_cbmode_to_index(current_index, False, True)
                                            End If

                                            do_status()
                                            Exit Sub
                                        End If
                                        clm_tally_x = clm_tally_x + clm_cell_width
                                        For afrog = 0 To list_scrn_clm_tot - 1
                                            If clm_tally_x >= lpb.Width Then Exit For
                                            If clm_field >= list_scrn_clm_tot Then Exit For

                                            clm_cell_width = fields_grid_width(clm_field)
                                            If bx > clm_tally_x And bx < clm_tally_x + clm_cell_width Then
                                                record_found_for_grid = True
                                                ' Left-click sequence on a cell. Moving to another
                                                ' record selects the record and the field. Clicking
                                                ' another field in the same record selects only that
                                                ' field. Clicking the already selected field opens
                                                ' the editor when cell_select_stat is 0. A refresh
                                                ' follows only if edit_the_fieldy reports a change.
                                                If current_index <> old_index Then
                                                    current_field = clm_field
                                                    selected_grid_column = current_field
                                                    cell_select_stat = 0

                                                    sset_cbmode_to_index(current_index, False, True)
                                                    Exit Sub
                                                Else
                                                    If current_field <> clm_field Then
                                                        current_field = clm_field
                                                        selected_grid_column = current_field
                                                        cell_select_stat = 0
                                                        disp_screens(True, False)
                                                        Exit Sub
                                                    Else
                                                        If cell_select_stat = 0 Then
                                                            If edit_the_fieldy(clm_field) Then
                                                                update_cb_combo_linea(current_index)
                                                                set_to_reload_canopy_and_tree_data()
                                                                set_to_reload_drawstak_display(True, True, True)
                                                                disp_screens(True, True)
                                                                Exit Sub
                                                            End If
                                                            Exit Sub
                                                        End If
                                                    End If
                                                End If

                                            End If
                                            clm_tally_x = clm_tally_x + clm_cell_width
                                            clm_field = clm_field + 1
                                        Next afrog
                                    End If

                                    ' A click right of the last drawn column leaves the record
                                    ' selected but clears the field selection.
                                    If Not record_found_for_grid Then
                                        cell_select_stat = -1
                                        current_field = -1
                                    End If

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub npb_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lpb.MouseWheel
        ' Each wheel notch moves five rows, with any positive or negative delta counting as one
        ' notch. Scrolling down is skipped for five records or fewer and stops at data_count - 5.
        If e.Delta > 0 Then ' Scrolled up in listbox.
            row_line_master = row_line_master - 5
            If row_line_master < 0 Then row_line_master = 0
            Call setup_sbarz()
            disp_screens(True, False)
        ElseIf e.Delta < 0 Then ' Scrolled down in listbox.
            If data_count > 5 Then
                row_line_master = row_line_master + 5
                If row_line_master >= data_count - 5 Then
                    row_line_master = data_count - 5
                End If
                Call setup_sbarz()
                disp_screens(True, False)
            End If
        End If
    End Sub

    Private Sub npb_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lpb.SizeChanged
        ' ignore_dsp_map_edit_list lets code resize the panes without a redraw each time.
        If Not ignore_dsp_map_edit_list Then
            disp_screens(True, False)
        End If

    End Sub

    Private Sub map_pana_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles map_pana.SizeChanged

        ' Map redraws on resize are also held back while ANAzzING is set.
        If Not ANAzzING Then
            If Not ignore_dsp_map_edit_list Then
                disp_screens(False, True) ' same as to a map change
            End If
        End If


    End Sub

    ''' <summary>
    ''' Hit-tests a point against each field's rectangles in field order, and the first match wins.
    ''' The title selects the field. The content area opens the editor, with caches and combo line
    ''' refreshed only on a change. The aux buttons run add, copy or max actions.
    ''' </summary>
    Friend Sub epb_event(ByVal xpoz As Integer, ByVal ypoz As Integer, ByVal dub_clik As Boolean)
        Dim i As Integer
        Dim p3 As Drawing.Point
        p3 = New Drawing.Point(xpoz, ypoz)
        If fields_count = 0 Then Exit Sub

        For i = 0 To fields_count - 1
            If fields_tit_rect(i).Contains(p3) Then
                current_field = i
                cell_select_stat = 0
                disp_screens(True, False)
                Exit Sub
            End If
            If fields_cont_rect(i).Contains(p3) Then
                Dim ift As Boolean
                current_field = i
                cell_select_stat = 0
                ift = edit_the_fieldy(i)

                If ift Then
                    set_to_reload_canopy_and_tree_data()
                    set_to_reload_drawstak_display(True, True, True)
                    update_cb_combo_linea(current_index)
                End If
                disp_screens(True, True)
                Exit Sub
            End If
            ' On a one-line If, the statements after the colon belong to the inner If. Exit Sub
            ' therefore runs only when the button was actually hit. Option 2 = 2 is tested before
            ' the option-1 buttons.
            If fields_aux_option_2(i) = 2 Then
                If fields_but_rect2(i).Contains(p3) Then process_aux_but_field_copy(i) : Exit Sub
            End If
            If fields_aux_option_1(i) = 1 Then If fields_but_rect1(i).Contains(p3) Then process_aux_but_field_add(i) : Exit Sub
            If fields_aux_option_1(i) = 2 Then If fields_but_rect1(i).Contains(p3) Then process_aux_but_field_copy(i) : Exit Sub
            If fields_aux_option_1(i) = 3 Then If fields_but_rect1(i).Contains(p3) Then process_aux_but_field_max(i) : Exit Sub
            If fields_aux_option_2(i) = 3 Then If fields_but_rect2(i).Contains(p3) Then process_aux_but_field_max(i) : Exit Sub

        Next i


    End Sub

    ''' <summary>
    ''' Writes one more than mdf_return_integer into the field, as left by modify_data_file mode 1.
    ''' For example 41 becomes "42". The current record is read without a range check, so
    ''' current_index must point at a record.
    ''' </summary>
    Private Sub process_aux_but_field_max(ByVal has As Integer)

        current_field = has
        cell_select_stat = 0

        modify_data_file(1, (has), "", "", "", False)  'total up column data


        'now change data line
        unpack_data_linea(data(current_index))
        ' repack_field_into_unpstak changes the unpacked copy. Only the repack on the next line
        ' stores it back into data.
        repack_field_into_unpstak(fields_name(has), CStr(mdf_return_integer + 1))
        data(current_index) = repack_data_line()

        update_cb_combo_linea(current_index)
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)

        disp_screens(True, True)
    End Sub


    ''' <summary>
    ''' Adds the field's aux-1 amount to its current value. Val turns non-numeric text into 0, so
    ''' "12" plus "3" gives "15", while "abc" plus "3" gives "3".
    ''' </summary>
    Private Sub process_aux_but_field_add(ByVal has As Integer)

        current_field = has
        cell_select_stat = 0


        'now change data line
        unpack_data_linea(data(current_index))
        Dim ifo As Double
        ' fields_userdata must already hold the current record, which the grid click and field
        ' editor arrange through update_fields_userdata.
        ifo = Val(fields_userdata(has)) + Val(fields_aux_option_1_data(has))
        repack_field_into_unpstak(fields_name(has), CStr(ifo))
        data(current_index) = repack_data_line()

        update_cb_combo_linea(current_index)
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)

        disp_screens(True, True)
    End Sub

    ''' <summary>
    ''' Copies this field's raw value into every field named in its aux-2 list. Listed names that
    ''' match no field are skipped.
    ''' </summary>
    Private Sub process_aux_but_field_copy(ByVal has As Integer)

        current_field = has
        cell_select_stat = 0

        unpack_list_strings(fields_aux_option_2_data(has))
        unpack_data_linea(data(current_index))

        ' tp is read after the record is unpacked, so it holds this record's value of the source
        ' field.
        tp = get_raw_name_data(fields_name(has), False)

        Dim i2 As Integer
        Dim i As Integer

        For i = 0 To fields_count - 1
            If unpack_listval_count Then
                For i2 = 0 To unpack_listval_count - 1
                    If unpack_listval(i2) = fields_name(i) Then
                        repack_field_into_unpstak(unpack_listval(i2), tp)
                        Exit For
                    End If
                Next i2
            End If
        Next i


        'now change data line

        data(current_index) = repack_data_line()

        update_cb_combo_linea(current_index)
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)

        disp_screens(True, True)
    End Sub

    ''' <summary>
    ''' Reorders all records by the numeric value of one field, after confirmation. Acronym fields
    ''' and unknown names are left unsorted.
    ''' </summary>
    Friend Sub sort_order(ByVal field_namea As String)
        If data_count = 0 Then Exit Sub
        Dim ifn As Integer = get_field_index_from_name(field_namea)
        If ifn < 0 Then Exit Sub
        If fields_typea(ifn) = mdf_types.mdf_ftype_acronym Then Exit Sub
        If Not do_yesno_box("operation", "") Then Exit Sub

        Dim iln As Integer

        lock_it("", False)
        ' VB array bounds are inclusive, so these arrays have data_count + 1 slots. avoid_vals
        ' marks records already placed.
        Dim index_vals(data_count) As Integer
        Dim index_vals_count As Integer = 0

        Dim avoid_vals(data_count) As Boolean

        Dim lve, lveb As Double
        Dim loop_index_val As Integer

        ' Selection sort: each pass finds the smallest value among unplaced records, appends its
        ' index, and stops once none remain. Each pass re-unpacks every remaining record, so work
        ' grows with the square of the count.
        Do

            iln = -1

            lve = 0

            For loop_index_val = 0 To data_count - 1
                If Not avoid_vals(loop_index_val) Then
                    update_fields_userdata(loop_index_val, 1, False)
                    lveb = Val(fields_userdata(ifn))
                    If iln < 0 Then
                        lve = lveb
                        iln = loop_index_val
                    Else
                        ' Using <= makes the last of equal values win. Values 5,3,3 at indexes
                        ' 0,1,2 come out in index order 2,1,0, so ties are reversed.
                        If lveb <= lve Then
                            lve = lveb
                            iln = loop_index_val
                        End If
                    End If
                End If
            Next loop_index_val
            If iln < 0 Then Exit Do

            avoid_vals(iln) = True
            index_vals(index_vals_count) = iln
            index_vals_count = index_vals_count + 1

        Loop

        ' The order must account for every record exactly once before anything is moved.
        If data_count <> index_vals_count Then
            MsgBox("error count")
            unlock_it()
            Exit Sub
        End If

        Dim cp_vals(data_count) As String

        ' Each copy slot is pre-filled with a marker string. Any slot still holding it after the
        ' copy aborts the sort, leaving data untouched.
        For loop_index_val = 0 To data_count - 1
            cp_vals(loop_index_val) = "i3gz83jfV7HHH"
        Next
        For loop_index_val = 0 To data_count - 1
            cp_vals(loop_index_val) = data((index_vals(loop_index_val)))
        Next
        For loop_index_val = 0 To data_count - 1
            If cp_vals(loop_index_val) = "i3gz83jfV7HHH" Then
                MsgBox("error")
                unlock_it()
                Exit Sub

            End If
        Next

        ' The reordered lines are written back only after both checks pass.
        For loop_index_val = 0 To data_count - 1
            data(loop_index_val) = cp_vals(loop_index_val)
        Next
        unlock_it()

    End Sub

    ''' <summary>
    ''' Builds a plain MenuItem with the given caption.
    ''' </summary>
    Private Function get_mitem(ByVal mit As String) As System.Windows.Forms.MenuItem
        Dim mi As New System.Windows.Forms.MenuItem
        mi.Text = mit
        Return mi
    End Function

    Private Sub EraseColumnContentsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EraseColumnContentsToolStripMenuItem1.Click
        If selected_grid_column >= 0 Then
            If do_yesno_box("delete_all", "") Then

                ' Mode 7 of modify_data_file is applied to the selected column by name, after a
                ' delete-all confirmation.
                modify_data_file(7, 0, (fields_name(selected_grid_column)), "", "", False)
                changez_database = True
                edit_changes_mada = True
                set_to_reload_canopy_and_tree_data()
                set_to_reload_drawstak_display(True, True, True)
                disp_screens(True, False)

            End If
        End If

    End Sub

    Private Sub ModifyColumnContentsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ModifyColumnContentsToolStripMenuItem1.Click
        If selected_grid_column >= 0 Then
            ' Acronym columns are excluded. After the find/replace dialog closes, the data is
            ' marked changed and the caches reloaded, whatever the user did in the dialog.
            If fields_typea(selected_grid_column) <> mdf_types.mdf_ftype_acronym Then
                set_to_reload_canopy_and_tree_data()
                set_to_reload_drawstak_display(True, True, True)

                Dim mcff As New mod_clm_findrep
                mcff.tab_fr_cb_name = fields_name(selected_grid_column)
                mcff.ShowDialog()
                changez_database = True
                edit_changes_mada = True
                set_to_reload_canopy_and_tree_data()
                set_to_reload_drawstak_display(True, True, True)
                disp_screens(True, False)


            End If
        End If

    End Sub

    Private Sub EnterTextToColumnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnterTextToColumnToolStripMenuItem.Click
        If selected_grid_column >= 0 Then
            If fields_typea(selected_grid_column) <> mdf_types.mdf_ftype_acronym Then
                Dim ifo As String
                ifo = do_edit_string("", "Enter Column Text", 3)
                ' An empty entry cancels. Otherwise the text goes to modify_data_file mode 8 for
                ' the selected column.
                If ifo <> "" Then
                    modify_data_file(8, 0, (fields_name(selected_grid_column)), ifo, "", False)
                    changez_database = True
                    edit_changes_mada = True
                    set_to_reload_canopy_and_tree_data()
                    set_to_reload_drawstak_display(True, True, True)
                    disp_screens(True, True)

                End If
            End If
        End If

    End Sub

    Private Sub RemoveMandatoryErrorCheckToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveMandatoryErrorCheckToolStripMenuItem.Click
        If selected_grid_column >= 0 Then
            ' Flips the column's mandatory flag in row 1 of fields_mandatory and marks the
            ' database as changed.
            If fields_mandatory(1, selected_grid_column) Then
                fields_mandatory(1, selected_grid_column) = False
            Else
                fields_mandatory(1, selected_grid_column) = True
            End If
            disp_screens(True, False)
            changez_database = True
            edit_changes_mada = True
        End If

    End Sub

    ''' <summary>
    ''' Fills copy_buff from the range selection, or from the current record when force_current is
    ''' True or no range exists. With neither, the buffer keeps its old contents.
    ''' </summary>
    Private Sub load_copy_buffer(ByVal force_current As Boolean, ByVal rem_xyz As Boolean)
        If list_select_stat And Not force_current Then
            ' ReDim gives end - start + 1 slots. Rows past data_count are skipped, so
            ' copy_buff_count can be smaller than the array.
            ReDim copy_buff((list_select_end - list_select_start))
            copy_buff_count = 0
            Dim i As Integer
            For i = list_select_start To list_select_end
                If i < data_count Then
                    copy_buff(copy_buff_count) = data(i)
                    ' When rem_xyz is True, each copied line is passed through remove_xyzz and
                    ' remove_any_clear_on_copy.
                    If rem_xyz Then
                        copy_buff(copy_buff_count) = remove_xyzz(copy_buff(copy_buff_count))
                        copy_buff(copy_buff_count) = remove_any_clear_on_copy(copy_buff(copy_buff_count))
                    End If
                    copy_buff_count = copy_buff_count + 1
                End If
            Next

        End If
        If Not list_select_stat Or force_current Then
            If current_index >= 0 Then
                ReDim copy_buff(0)
                copy_buff(0) = data(current_index)
                If rem_xyz Then
                    copy_buff(0) = remove_xyzz(copy_buff(0))
                    copy_buff(0) = remove_any_clear_on_copy(copy_buff(0))
                End If

                copy_buff_count = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the selection unstripped, then deletes it without a prompt.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CutToolStripMenuItem.Click
        load_copy_buffer(False, False)
        do_delete(True)
    End Sub
    ''' <summary>
    ''' Inserts the buffer just after the current record. With current_index 4 and two buffered
    ''' lines, make_space opens slots 5 and 6.
    ''' </summary>
    Private Sub paste_below_currind()
        If current_index >= 0 Then
            If copy_buff_count <> 0 Then
                changez_database = True
                edit_changes_mada = True
                backup_dbase()
                lock_it("", False)
                make_space((current_index + 1), copy_buff_count)
                Dim i As Integer
                For i = 0 To copy_buff_count - 1
                    ' Each line is inserted as buffered, then the buffer entry is stripped. A
                    ' repeat paste therefore inserts the stripped form.
                    data(current_index + i + 1) = copy_buff(i)
                    copy_buff(i) = remove_xyzz(copy_buff(i))
                    copy_buff(i) = remove_any_clear_on_copy(copy_buff(i))
                Next
                loadup_cb_combox()
                set_to_reload_canopy_and_tree_data()
                set_to_reload_drawstak_display(True, True, True)
                unlock_it()
                setup_sbarz()
                disp_screens(True, True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as paste_below_currind, but the buffer goes in at current_index. The record that was
    ''' current moves down by copy_buff_count.
    ''' </summary>
    Private Sub paste_above_currind()
        If current_index >= 0 Then
            If copy_buff_count <> 0 Then
                changez_database = True
                edit_changes_mada = True
                backup_dbase()
                lock_it("", False)
                make_space(current_index, copy_buff_count)
                Dim i As Integer
                For i = 0 To copy_buff_count - 1
                    data(current_index + i) = copy_buff(i)
                    copy_buff(i) = remove_xyzz(copy_buff(i))
                    copy_buff(i) = remove_any_clear_on_copy(copy_buff(i))
                Next
                loadup_cb_combox()
                set_to_reload_canopy_and_tree_data()
                set_to_reload_drawstak_display(True, True, True)
                unlock_it()
                setup_sbarz()
                disp_screens(True, True)
            End If
        End If
    End Sub

    Private Sub ReplaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReplaceToolStripMenuItem.Click
        ' Passes False to do_paste_replace.
        do_paste_replace(False)
    End Sub
End Class
End Namespace
