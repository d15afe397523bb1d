' Event handlers on the main form for editing houses (structures), points (targets) and areas, for
' the background map image, and for adding or removing vertices on data lines, areas and houses.
' Most handlers follow one pattern: check that a current index is valid, change the shared
' form-level arrays, counts or map_mode, set changez_database and often edit_changes_mada, then
' request a redraw with set_to_reload_drawstak_display and disp_screens. Several handlers only set
' map_mode and snapping, so the actual picking on the map is done by whatever code reads that
' mode. Polygon vertices are stored as pozz(vertex, axis, item), with a separate count for each
' item.
Imports Microsoft.VisualBasic.FileIO
Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

#Region "House"
    ''' <summary>
    ''' Asks for a new height for the selected house through the AXIOM input dialog, repeating the
    ''' prompt until a value is accepted. The accepted range is above 0 and below 101, so "100" is
    ''' stored but "0" or "-5" brings back the prompt.
    ''' </summary>
    Private Sub Button51_Click(sender As Object, e As EventArgs) Handles Button51.Click
        If houses_current < 0 Or houses_count = 0 Then Exit Sub
        Dim vala As Single = houses_heightt(houses_current)
        Do
            AXIOM.idf_index = -77 'not used as dialogs box
            AXIOM.use_mn_cb.Checked = False
            AXIOM.ShowDialog()
            ' An empty return is treated as a cancel, so the stored height and the display stay as
            ' they were.
            If AXIOM.ret_text_count = 0 Then Exit Sub
            ' Val reads only the leading number: "12m" gives 12, while "abc" gives 0, which fails
            ' the range test and reopens the dialog.
            vala = Val(AXIOM.ret_texti(0))
            If vala > 0 And vala < 101 Then Exit Do
            MsgBox("Height value must be higher than zero and less than 100")
        Loop
        ' The value is stored only after the loop exits, and the redraw that follows makes the new
        ' height visible.
        houses_heightt(houses_current) = vala
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(False, True)
    End Sub

    Private Sub Label22_Click(sender As Object, e As EventArgs) Handles Label22.Click
        do_house_cms()
    End Sub

    ''' <summary>
    ''' Clears every house after a yes/no confirmation. Only houses_count and the selection are
    ''' reset, and the array contents are left in place.
    ''' </summary>
    Private Sub ToolStripMenuItem27_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem27.Click
        If houses_count > 0 Then
            If do_yesno_box("delete_all", "") Then
                changez_database = True
                edit_changes_mada = True
                ' The backup runs before the count is zeroed, while the houses are still present.
                backup_dbase()
                houses_count = 0
                houses_current = -1
                ' After the count drops to zero, the combo box is rebuilt and both panes are
                ' redrawn.
                set_to_reload_drawstak_display(True, False, False)
                loadup_Hcb_combox()
                disp_screens(True, True)
            End If
        End If
    End Sub

    Private Sub cms_house_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cms_house.Opening

    End Sub

    ''' <summary>
    ''' Renames the selected house, looping until the name is not empty and is not used by any other
    ''' house. The selected house is skipped in the check, so re-entering its current name is
    ''' accepted.
    ''' </summary>
    Private Sub ToolStripMenuItem24_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem24.Click
        If houses_current < 0 Or houses_count <= 0 Then Exit Sub
        Dim dd_bool As Boolean
        Dim valx As String
        Do
            dd_bool = False
            valx = do_edit_string(houses_namea(houses_current), "Enter Structure Name", 1)
            ' An empty string from the edit box ends the rename without changing anything.
            If valx = "" Then Exit Sub
            Dim tt As Short
            For tt = 0 To houses_count - 1
                If houses_current = tt Then Continue For
                If houses_namea(tt) = valx Then
                    MsgBox("Structure name already used!")
                    dd_bool = True 'found a duplicate
                    Exit For
                End If
            Next tt
        Loop Until dd_bool = False
        houses_namea(houses_current) = valx
        ' The combo box is rebuilt so it shows the new name, and then the same house is selected
        ' again in it.
        loadup_Hcb_combox()
        set_Hcbmode_to_index(houses_current, -1)
    End Sub

    Private Sub ToolStripMenuItem25_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem25.Click
        zoom_house()
    End Sub

    Private Sub ToolStripMenuItem26_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem26.Click
        delete_house()
    End Sub

    ''' <summary>
    ''' Switches the map to mode 18000 for the selected house with the pick counter reset to zero,
    ''' so point picking starts fresh with snapping on.
    ''' </summary>
    Private Sub ToolStripMenuItem23_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem23.Click
        If houses_current >= 0 Then
            map_mode = 18000
            xyz_pick_count = 0
            inc_modar = False
            set_snap_on()
            disp_screens(False, True)
        End If
    End Sub

    Private Sub HiseShowImageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HiseShowImageToolStripMenuItem.Click
        ' Toggles only a display flag. The image itself stays loaded, and the map is redrawn.
        hide_image = Not (hide_image)
        disp_screens(False, True)
    End Sub

    Private Sub Label24_Click(sender As Object, e As EventArgs) Handles Label24.Click
        ' Pops the image context menu at the mouse position in screen coordinates.
        cms_image.Show(Cursor.Position.X, Cursor.Position.Y)
    End Sub

    Private Sub RemoveImageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveImageToolStripMenuItem.Click
        unload_image()
    End Sub
    ''' <summary>
    ''' Asks before removing the background image. map_bitmap_status is cleared first, and the
    ''' disposed bitmap variable is not set to Nothing, so the status flag is what marks that there
    ''' is no image.
    ''' </summary>
    Private Sub unload_image()
        tp = "Do you wish to remove the Image from the Database Map?"
        If do_yesno_box(tp, "") Then
            map_bitmap_status = False
            If map_bitmap IsNot Nothing Then
                map_bitmap.Dispose()
            End If
            ' After disposal, the workspace, the map interface and the display are refreshed, and
            ' the database is flagged as changed.
            update_work_spacee()
            reset_map_interface()
            disp_screens(False, True)
            changez_database = True
        End If
    End Sub

    ''' <summary>
    ''' Rescales the image so that its width covers 100 times map_units_factor map units, keeping
    ''' the rotation point fixed. The offset from the rotation point is divided by the old scale to
    ''' get pixels and then multiplied by the new scale. Example: x=50, rot_x=10 and old scale 0.5
    ''' give 80 pixels; with width 1000 and factor 1 the new scale is 0.1, so x becomes 18.
    ''' </summary>
    Private Sub ToolStripMenuItem32_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem32.Click
        If map_bitmap_status AndAlso do_yesno_box("operation", "") Then
            scale_x3 = map_bitmap_x - map_bitmap_rot_x
            scale_y3 = map_bitmap_y - map_bitmap_rot_y
            scale_x3 = scale_x3 / map_bitmap_scale_x
            map_bitmap_scale_x = (100 * map_units_factor) / map_bitmap.Width
            scale_x3 = scale_x3 * map_bitmap_scale_x
            map_bitmap_x = map_bitmap_rot_x + scale_x3
            scale_y3 = scale_y3 / map_bitmap_scale_y
            ' The Y scale is also computed from the bitmap width, so both axes end up with the
            ' same scale.
            map_bitmap_scale_y = (100 * map_units_factor) / map_bitmap.Width
            scale_y3 = scale_y3 * map_bitmap_scale_y
            map_bitmap_y = map_bitmap_rot_y + scale_y3
            changez_database = True
            set_bitmap_limits()
        End If
        ' The map menu is reset and the display redrawn even when the user declines or no image is
        ' loaded.
        reset_map_menu()
        disp_screens(False, True)
    End Sub

    Private Sub ToolStripMenuItem28_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem28.Click
        If map_bitmap_status Then
            ' Enters image mode 3120, which is allowed only while an image is loaded.
            map_mode = 3120
            disp_screens(False, True)
        End If
    End Sub

    ''' <summary>
    ''' Modes 3180, 3190 and 3170 in this and the next two handlers are refused while the image has
    ''' a non-zero rotation.
    ''' </summary>
    Private Sub ToolStripMenuItem29_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem29.Click
        If map_bitmap_status = False Then Exit Sub
        If map_bitmap_rotate <> 0 Then
            MsgBox("Function unavailable while Image Rotate is active.")
            Exit Sub
        End If
        map_mode = 3180
        disp_screens(False, True)
    End Sub

    Private Sub ToolStripMenuItem30_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem30.Click
        If map_bitmap_status = False Then Exit Sub
        If map_bitmap_rotate <> 0 Then
            MsgBox("Function unavailable while Image Rotate is active.")
            Exit Sub
        End If
        map_mode = 3190
        disp_screens(False, True)
    End Sub

    Private Sub ToolStripMenuItem31_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem31.Click
        If map_bitmap_status = False Then Exit Sub
        If map_bitmap_rotate <> 0 Then
            MsgBox("Function unavailable while Image Rotate is active.")
            Exit Sub
        End If
        map_mode = 3170
        disp_screens(False, True)
    End Sub



#End Region
    ''' <summary>
    ''' Copies the selected grid column into a target field chosen in the mod_clm_copy dialog.
    ''' Columns whose type is 100 are excluded, and an empty target_field means the dialog was
    ''' cancelled.
    ''' </summary>
    Private Sub CopyColumnToColumnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyColumnToColumnToolStripMenuItem.Click
        If selected_grid_column < 0 Then Exit Sub
        If fields_typea(selected_grid_column) = 100 Then Exit Sub
        Dim tparams As New mod_clm_copy
        tparams.list_sel_clm = fields_name(selected_grid_column)
        tparams.ShowDialog()
        If tparams.target_field = "" Then Exit Sub
        ' Operation code 99 of modify_data_file is given the source field name and the target
        ' field name. Tree data and the draw stack are then marked for reload.
        modify_data_file(99, 0, fields_name(selected_grid_column), tparams.target_field, "", False)
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        changez_database = True
        edit_changes_mada = True
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(True, False)
    End Sub

    Private Sub status_path_lab_Click(sender As Object, e As EventArgs) Handles status_path_lab.Click

    End Sub

    Private Sub DisplaySelectedOnlyToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label27_Click(sender As Object, e As EventArgs) Handles Label27.Click
        helpme("list_info")
    End Sub

    Private Sub Button52_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub opu_tb_TextChanged(sender As Object, e As EventArgs) Handles opu_tb.TextChanged

    End Sub

    Private Sub Label28_Click(sender As Object, e As EventArgs) Handles Label28.Click
        helpme("house_toolbar")
    End Sub

    Private Sub ToolStripMenuItem33_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem33.Click
        open_pt_menu()
    End Sub

    Private Sub Button55_Click(sender As Object, e As EventArgs) Handles Button55.Click
        ' Sets menu_yappi to 2, then rebuilds the map menus and redraws.
        menu_yappi = 2
        update_map_menus()
        disp_screens(False, True)
    End Sub

    Private Sub Button56_Click(sender As Object, e As EventArgs) Handles Button56.Click
        ' Enters point-plotting mode 23000 with snapping on.
        map_mode = 23000
        inc_modar = False
        set_snap_on()
        disp_screens(False, True)
    End Sub

    Private Sub Button57_Click(sender As Object, e As EventArgs) Handles Button57.Click
        open_pt_menu()
    End Sub

    Private Sub PTcb_mode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles PTcb_mode.SelectedIndexChanged
        ' Selection changes are ignored while ignore_Pcb_cb is set, so filling the combo box from
        ' code does not change the current point.
        If ignore_Pcb_cb = True Then Exit Sub
        set_PTTmode_to_index(PTcb_mode.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Moves to the next point without wrapping. For example, with pt_count 5 and pt_current 4 the
    ''' index 5 fails the test and nothing happens.
    ''' </summary>
    Private Sub Button53_Click(sender As Object, e As EventArgs) Handles Button53.Click
        Dim inx As Integer = pt_current
        inx = inx + 1
        If inx < pt_count Then
            set_PTTmode_to_index(inx)
        End If
    End Sub

    ''' <summary>
    ''' Moves to the previous point. From index 0, or from -1 when nothing is selected, the result
    ''' is negative and nothing happens.
    ''' </summary>
    Private Sub Button54_Click(sender As Object, e As EventArgs) Handles Button54.Click
        Dim inx As Integer = pt_current
        inx = inx - 1
        If inx >= 0 Then
            set_PTTmode_to_index(inx)
        End If
    End Sub

    Private Sub Button52_Click_1(sender As Object, e As EventArgs) Handles Button52.Click
        zoom_pt()
    End Sub

    Private Sub Label30_Click(sender As Object, e As EventArgs) Handles Label30.Click
        do_point_cms()
    End Sub

    ''' <summary>
    ''' Renames the selected point with the same uniqueness loop as the house rename. The current
    ''' point is skipped and an empty entry cancels.
    ''' </summary>
    Private Sub ToolStripMenuItem35_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem35.Click
        If pt_current < 0 Or pt_count <= 0 Then Exit Sub
        Dim dd_bool As Boolean
        Dim valx As String
        Do
            dd_bool = False
            valx = do_edit_string(pt_namea(pt_current), "Enter Target Name", 1)
            If valx = "" Then Exit Sub
            Dim tt As Short
            For tt = 0 To pt_count - 1
                If pt_current = tt Then Continue For
                If pt_namea(tt) = valx Then
                    MsgBox("Area name already used!")
                    dd_bool = True 'found a duplicate
                    Exit For
                End If
            Next tt
        Loop Until dd_bool = False
        pt_namea(pt_current) = valx
        ' The point combo box is reloaded and the same point is reselected so the new name
        ' appears.
        loadup_PTcb_comboxx()
        set_PTTmode_to_index(pt_current)
    End Sub

    Private Sub ToolStripMenuItem36_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem36.Click
        zoom_pt()
    End Sub

    ''' <summary>
    ''' Deletes all points after confirmation and a backup. Only pt_count and pt_current are reset.
    ''' </summary>
    Private Sub ToolStripMenuItem39_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem39.Click
        If pt_count <= 0 Then Exit Sub
        If do_yesno_box("delete_all", "") Then
            changez_database = True
            edit_changes_mada = True
            backup_dbase()
            pt_count = 0
            pt_current = -1
            loadup_PTcb_comboxx()
            disp_screens(True, True)
        End If
    End Sub

    Private Sub ToolStripMenuItem37_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem37.Click
        delete_pt()
    End Sub

    Private Sub ReplotToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ReplotToolStripMenuItem1.Click
        If pt_current < 0 Or pt_count <= 0 Then Exit Sub
        ' Mode 23001 re-plots the selected point. It needs a valid selection and turns snapping
        ' on.
        map_mode = 23001
        inc_modar = False
        set_snap_on()
        disp_screens(False, True)
    End Sub

    Private Sub Button58_Click(sender As Object, e As EventArgs) Handles Button58.Click
        If pt_current < 0 Or pt_count <= 0 Then Exit Sub
        ' The display is refreshed whether or not a height was actually entered.
        enter_point_height(pt_current)
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(False, True)
    End Sub
    ''' <summary>
    ''' Prompts for the selected area's height and accepts values above -101 and below 101, so
    ''' -100.5 is stored while -101 reopens the prompt. The function returns False when nothing is
    ''' selected or the dialog returns no text, and True only after the value is stored.
    ''' </summary>
    Private Function enter_area_heightt() As Boolean
        If areas_current < 0 Or areas_countt = 0 Then Return False
        Dim vala As Single = areas_heightt(areas_current)
        Do
            AXIOM.idf_index = -77 'not used as dialogs box
            AXIOM.use_mn_cb.Checked = False
            AXIOM.ShowDialog()
            If AXIOM.ret_text_count = 0 Then Return False
            vala = Val(AXIOM.ret_texti(0))
            If vala > -101 And vala < 101 Then Exit Do
            MsgBox("Height value must be between -100 and 100")
        Loop
        areas_heightt(areas_current) = vala
        Return True
    End Function
    ''' <summary>
    ''' The guard and the starting value use pt_current, while the result is written to indy.
    ''' Button58 passes pt_current, so both refer to the same point there.
    ''' </summary>
    Private Function enter_point_height(indy As Integer) As Boolean
        If pt_current < 0 Or pt_count = 0 Then Return False
        Dim vala As Single = pt_heighttt(pt_current)
        Do
            AXIOM.idf_index = -77 'not used as dialogs box
            AXIOM.use_mn_cb.Checked = False
            AXIOM.ShowDialog()
            If AXIOM.ret_text_count = 0 Then Return False
            vala = Val(AXIOM.ret_texti(0))
            If vala > -101 And vala < 101 Then Exit Do
            MsgBox("Height value must be between -100 and 100")
        Loop
        pt_heighttt(indy) = vala
        Return True
    End Function
    Private Sub Button59_Click(sender As Object, e As EventArgs) Handles Button59.Click
        ' The Boolean result is ignored, so the redraw happens even after a cancel.
        enter_area_heightt()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(False, True)
    End Sub

    Private Sub Form1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape hands off to canc_map_but.
        If e.KeyCode = Keys.Escape Then canc_map_but()
    End Sub
    ''' <summary>
    ''' Deletes the selected vertex of the current data line. It is refused when the line has a
    ''' single vertex or the vertex index is outside 0..xyz_count-1.
    ''' </summary>
    Private Sub cms_delete_s_vertice_Click(sender As Object, e As EventArgs) Handles cms_delete_s_vertice.Click
        If current_index < 0 Then Exit Sub
        If xyz_count = 1 Then Exit Sub
        If current_vertex < 0 Then Exit Sub
        If current_vertex >= xyz_count Then Exit Sub
        If do_yesno_box("delete_one", "") Then
            ' store_convert_mxyz is called with 1 and the vertex index, and its result becomes
            ' unpack_svr_xyz. This must happen before repack_data_line rebuilds the text stored in
            ' data(current_index).
            unpack_svr_xyz = store_convert_mxyz(1, current_vertex)
            data(current_index) = repack_data_line()
            ' The vertex selection is cleared because the old index no longer refers to the same
            ' point. Snapping is then turned off and the map limits are recomputed.
            current_vertex = -1
            set_to_reload_drawstak_display(True, True, True)
            changez_database = True
            edit_changes_mada = True
            set_snap_off()
            set_data_map_limitz()
            disp_screens(False, True)
        End If
    End Sub

    ''' <summary>
    ''' Starts re-plotting the selected vertex by entering mode 96. It needs a selected line with
    ''' more than one vertex and a selected vertex.
    ''' </summary>
    Private Sub cms_replot_s_vertice_Click(sender As Object, e As EventArgs) Handles cms_replot_s_vertice.Click
        If current_index >= 0 Then
            If xyz_count = 1 Then Exit Sub
            If current_vertex < 0 Then Exit Sub
            inc_modar = False
            set_snap_on()
            disp_screens(False, True)
            map_mode = 96
            update_map_menus()
        End If
    End Sub


    ''' <summary>
    ''' Deletes the selected vertex of the current area. At least 4 vertices are required, so the
    ''' polygon keeps at least 3.
    ''' </summary>
    Private Sub cms_del_area_vertex_Click(sender As Object, e As EventArgs) Handles cms_del_area_vertex.Click
        If areas_current < 0 Then Exit Sub
        If areas_pozz_count(areas_current) < 4 Then Exit Sub
        If areas_vertice_current < 0 Then Exit Sub
        If do_yesno_box("delete_one", "") Then
            Dim hh1 As Integer = 0
            Dim ck As Integer
            ' Every vertex except the selected one is moved down into the next free slot. Example:
            ' with 5 vertices and vertex 2 deleted, vertices 0, 1, 3 and 4 land in slots 0 to 3
            ' and hh1 ends at 4.
            For ck = 0 To areas_pozz_count(areas_current) - 1
                If areas_vertice_current <> ck Then
                    areas_pozz(hh1, 0, areas_current) = areas_pozz(ck, 0, areas_current)
                    areas_pozz(hh1, 1, areas_current) = areas_pozz(ck, 1, areas_current)
                    hh1 = hh1 + 1
                End If
            Next ck
            areas_pozz_count(areas_current) = hh1
            ' Clearing areas_builtt and calling update_area_statz refresh the area's state from
            ' the new vertex list.
            areas_builtt(areas_current) = False
            update_area_statz()
            areas_vertice_current = -1
            changez_database = True
            set_snap_off()
            set_data_map_limitz()
            disp_screens(False, True)
        End If
    End Sub

    ''' <summary>
    ''' Enters mode 97 to add a vertex to the current data line, with snapping on.
    ''' </summary>
    Private Sub cms_add_vertice_Click(sender As Object, e As EventArgs) Handles cms_add_vertice.Click
        If current_index >= 0 Then
            inc_modar = False
            set_snap_on()
            disp_screens(False, True)
            map_mode = 97
            update_map_menus()
        End If
    End Sub

    ''' <summary>
    ''' Inserts the midpoint of the edge that starts at the selected vertex, right after that
    ''' vertex. The cap of 19 means at most 19 vertices result, and the temporary arrays have
    ''' count+2 slots, enough for count+1 vertices.
    ''' </summary>
    Private Sub AddVertexToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cms_add_area_vertex.Click
        If areas_current < 0 Then Exit Sub
        If areas_pozz_count(areas_current) >= 19 Then Exit Sub
        If areas_vertice_current < 0 Then Exit Sub
        Dim hh1 As Integer = 0
        Dim ck As Integer
        ' vp1 and vp2 hold the new X and Y lists so the source vertices are not overwritten while
        ' they are still being read.
        Dim vp1(areas_pozz_count(areas_current) + 1) As Double
        Dim vp2(areas_pozz_count(areas_current) + 1) As Double
        For ck = 0 To areas_pozz_count(areas_current) - 1
            vp1(hh1) = areas_pozz(ck, 0, areas_current)
            vp2(hh1) = areas_pozz(ck, 1, areas_current)
            hh1 = hh1 + 1
            If areas_vertice_current = ck Then
                sx2 = ck + 1
                ' The last vertex pairs with vertex 0, so selecting it puts the midpoint on the
                ' closing edge. With (0,0), (4,0), (4,2) and vertex 2 selected, (2,1) is appended
                ' as vertex 3.
                If sx2 >= areas_pozz_count(areas_current) Then sx2 = 0
                ' sx2, xx1 and yy1 are form-level variables, so any earlier values in them are
                ' overwritten here.
                xx1 = areas_pozz(sx2, 0, areas_current) - areas_pozz(ck, 0, areas_current)
                yy1 = areas_pozz(sx2, 1, areas_current) - areas_pozz(ck, 1, areas_current)
                xx1 = xx1 / 2
                yy1 = yy1 / 2
                vp1(hh1) = areas_pozz(ck, 0, areas_current) + xx1
                vp2(hh1) = areas_pozz(ck, 1, areas_current) + yy1
                hh1 = hh1 + 1
            End If
        Next ck
        For ck = 0 To hh1 - 1
            areas_pozz(ck, 0, areas_current) = vp1(ck)
            areas_pozz(ck, 1, areas_current) = vp2(ck)
        Next ck
        areas_pozz_count(areas_current) = hh1
        areas_builtt(areas_current) = False
        update_area_statz()
        ' The selection moves to the inserted vertex. In the example with vertex 1 selected, (4,1)
        ' becomes vertex 2 and vertex 2 is selected.
        areas_vertice_current = areas_vertice_current + 1
        changez_database = True
        set_snap_off()
        set_data_map_limitz()
        disp_screens(False, True)
    End Sub

    ''' <summary>
    ''' Deletes a house vertex with the same compaction as the area version, keeping at least 3
    ''' vertices. It also marks the draw stack for reload because houses are part of it.
    ''' </summary>
    Private Sub DeleteSelectedVertexToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cms_del_house_vertex.Click
        If houses_current < 0 Then Exit Sub
        If houses_pozz_count(houses_current) < 4 Then Exit Sub
        If houses_vertice_current < 0 Then Exit Sub
        If do_yesno_box("delete_one", "") Then
            Dim hh1 As Integer = 0
            Dim ck As Integer
            For ck = 0 To houses_pozz_count(houses_current) - 1
                If houses_vertice_current <> ck Then
                    houses_pozz(hh1, 0, houses_current) = houses_pozz(ck, 0, houses_current)
                    houses_pozz(hh1, 1, houses_current) = houses_pozz(ck, 1, houses_current)
                    hh1 = hh1 + 1
                End If
            Next ck
            houses_pozz_count(houses_current) = hh1
            houses_builtt(houses_current) = False
            update_house_stats()
            houses_vertice_current = -1
            set_to_reload_drawstak_display(True, True, True)
            changez_database = True
            set_snap_off()
            set_data_map_limitz()
            disp_screens(False, True)
        End If
    End Sub

    ''' <summary>
    ''' Inserts a house edge midpoint after the selected vertex, wrapping to vertex 0 on the closing
    ''' edge, with the same cap of 19 and the same move of the selection to the new vertex.
    ''' </summary>
    Private Sub AddVertexToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles cms_add_house_vertex.Click
        If houses_current < 0 Then Exit Sub
        If houses_pozz_count(houses_current) >= 19 Then Exit Sub
        If houses_vertice_current < 0 Then Exit Sub
        Dim hh1 As Integer = 0
        Dim ck As Integer
        Dim vp1(houses_pozz_count(houses_current) + 1) As Double
        Dim vp2(houses_pozz_count(houses_current) + 1) As Double
        For ck = 0 To houses_pozz_count(houses_current) - 1
            vp1(hh1) = houses_pozz(ck, 0, houses_current)
            vp2(hh1) = houses_pozz(ck, 1, houses_current)
            hh1 = hh1 + 1
            If houses_vertice_current = ck Then
                sx2 = ck + 1
                If sx2 >= houses_pozz_count(houses_current) Then sx2 = 0
                xx1 = houses_pozz(sx2, 0, houses_current) - houses_pozz(ck, 0, houses_current)
                yy1 = houses_pozz(sx2, 1, houses_current) - houses_pozz(ck, 1, houses_current)
                xx1 = xx1 / 2
                yy1 = yy1 / 2
                vp1(hh1) = houses_pozz(ck, 0, houses_current) + xx1
                vp2(hh1) = houses_pozz(ck, 1, houses_current) + yy1
                hh1 = hh1 + 1
            End If
        Next ck
        For ck = 0 To hh1 - 1
            houses_pozz(ck, 0, houses_current) = vp1(ck)
            houses_pozz(ck, 1, houses_current) = vp2(ck)
        Next ck
        houses_pozz_count(houses_current) = hh1
        houses_builtt(houses_current) = False
        update_house_stats()
        houses_vertice_current = houses_vertice_current + 1
        set_to_reload_drawstak_display(True, True, True)
        changez_database = True
        set_snap_off()
        set_data_map_limitz()
        disp_screens(False, True)
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components are disposed only when disposing is True. MyBase.Dispose sits in Finally
        ' so it still runs if that disposal throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
