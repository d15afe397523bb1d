' Handles the end of map picking and keeps the form's record, area, structure and point selections
' in step with their combo boxes. close_shape turns the points in xyz_pick_arrayy into a new or
' reshaped area or structure polygon, asking for a unique name (and a height for new structures).
' For any other map_mode it passes control to finish_multi, which writes the picked geometry into
' the current data record. The *_to_index methods set the shared current-index fields and the
' matching combo box, using the ignore_* flags so the combo's SelectedIndexChanged handler does
' not run again. The other methods zoom around the mouse wheel position, reorder field
' definitions, build the window title and run file-open dialogs, including a .axc import.
Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub close_shape()
        ' Modes 13000/13001 create an area, 14000/14001 reshape the current area, 17000/17001
        ' create a structure and 18000/18001 reshape the current structure. Any other mode skips
        ' this block and ends in finish_multi(False).
        If map_mode = 13000 Or map_mode = 13001 Or map_mode = 14000 Or map_mode = 14001 Or map_mode = 17000 Or map_mode = 17001 Or map_mode = 18000 Or map_mode = 18001 Then

            ' A polygon needs 3 to 19 points. Failing either check drops the picked points and
            ' leaves pick mode altogether rather than letting the user keep picking; for example,
            ' 2 points shows the message and sets map_mode to 0.
            If xyz_pick_count <= 2 Then
                MsgBox("Require minimum 3 pick points to create an Area")
                Call set_snap_off()
                map_mode = 0
                Call update_map_menus()
                Call disp_screens(False, True)
                Exit Sub
            End If
            If xyz_pick_count > 19 Then
                MsgBox("Exceeded the maximum of " & 19 & " pick points to create an Area")
                Call set_snap_off()
                map_mode = 0
                Call update_map_menus()
                Call disp_screens(False, True)
                Exit Sub
            End If

            If map_mode = 13000 Or map_mode = 13001 Then
                ' The vertices go into slot areas_countt, which is not yet counted. The slot only
                ' becomes a real area when areas_countt is incremented after a name is accepted.
                areas_pozz_count(areas_countt) = 0
                Dim i As Int32
                For i = 0 To xyz_pick_count - 1
                    areas_pozz(i, 0, areas_countt) = xyz_pick_arrayy(0, i)
                    areas_pozz(i, 1, areas_countt) = xyz_pick_arrayy(1, i)
                    areas_pozz_count(areas_countt) += 1
                Next
                Call chk_array("area", 1, 1, False)

                Dim ree As String
                Dim tcount As Int16
                Dim poker As Boolean
                tcount = 0 : poker = False
                ' Builds a default name. Whenever any existing area already has the candidate,
                ' tcount is bumped and the scan restarts from the first area. With "New Area" and
                ' "New Area 1" already present, the result is "New Area 2".
                ree = "New Area"
                If areas_countt <> 0 Then
                    Do
                        poker = False
                        For i = 0 To (areas_countt - 1)
                            If areas_namea(i) = ree Then
                                tcount += 1
                                ree = "New Area " & Trim(tcount.ToString)
                                poker = True
                                Exit For
                            End If
                        Next
                    Loop Until poker = False
                End If
                ' The prompt repeats until the name matches no existing area. An empty answer
                ' abandons the whole creation and resets the map mode.
                Do
                    ree = do_edit_string(ree, "Enter Target Name", 1)

                    If ree = "" Then
                        Call set_snap_off()
                        map_mode = 0
                        Call update_map_menus()
                        Call disp_screens(False, True)
                        Exit Sub
                    End If

                    If areas_countt = 0 Then Exit Do
                    poker = False
                    For i = 0 To (areas_countt - 1)
                        If areas_namea(i) = ree Then
                            MsgBox("Area name already used!")
                            poker = True
                            Exit For
                        End If
                    Next
                Loop Until poker = False
                ' The new area starts with zero legal, stat and height values and is not built. It
                ' becomes the current area, and the point selection is cleared to -1.
                areas_namea(areas_countt) = ree
                areas_legall(areas_countt) = 0
                areas_statt(areas_countt) = 0
                areas_heightt(areas_countt) = 0
                areas_builtt(areas_countt) = False
                areas_current = areas_countt
                areas_countt += 1
                pt_current = -1
            End If
            If map_mode = 17000 Or map_mode = 17001 Then
                Call chk_array("house", 1, 1, False)
                houses_pozz_count(houses_count) = 0
                Dim i As Int32
                For i = 0 To xyz_pick_count - 1
                    houses_pozz(i, 0, houses_count) = xyz_pick_arrayy(0, i)
                    houses_pozz(i, 1, houses_count) = xyz_pick_arrayy(1, i)
                    houses_pozz_count(houses_count) += 1
                Next
                Dim ree As String
                Dim tcount As Int16
                Dim poker As Boolean
                Dim usehe As Single
                tcount = 0 : poker = False
                ' Same default-name scheme as for areas, using the "New Structure" base.
                ree = "New Structure"
                If houses_count <> 0 Then
                    Do
                        poker = False
                        For i = 0 To (houses_count - 1)
                            If houses_namea(i) = ree Then
                                tcount += 1
                                ree = "New Structure " & Trim(tcount.ToString)
                                poker = True
                                Exit For
                            End If
                        Next
                    Loop Until poker = False
                End If
                Do
                    ree = do_edit_string(ree, "Enter Structure Name", 1)

                    If ree = "" Then
                        Call set_snap_off()
                        map_mode = 0
                        Call update_map_menus()
                        Call disp_screens(False, True)
                        Exit Sub
                    End If
                    If houses_count = 0 Then Exit Do
                    poker = False
                    For i = 0 To (houses_count - 1)
                        If houses_namea(i) = ree Then
                            MsgBox("Structure name already used!")
                            poker = True
                            Exit For
                        End If
                    Next
                Loop Until poker = False

                ' Height defaults to 8, and that value stands when the dialog returns no text.
                usehe = 8

                ' The dialog is shown again until the height is above 0 and below 101. Val turns
                ' non-numeric text into 0, so an entry such as "abc" is rejected.
                Do
                    AXIOM.idf_index = -77
                    AXIOM.use_mn_cb.Checked = False
                    AXIOM.ShowDialog()
                    If AXIOM.ret_text_count <> 0 Then usehe = Val(AXIOM.ret_texti(0))
                    If usehe > 0 And usehe < 101 Then Exit Do
                    MsgBox("Height value must be higher than zero And less than 100")
                Loop

                houses_namea(houses_count) = ree
                houses_legall(houses_count) = 0
                ' Unlike areas, a new structure starts with stat 1 and the entered height. Its
                ' draw data is flagged for reload and the house arrays are rebuilt.
                houses_stat(houses_count) = 1
                houses_heightt(houses_count) = usehe
                houses_builtt(houses_count) = False
                houses_current = houses_count : houses_count += 1
                set_to_reload_drawstak_display(True, False, False)
                Call setup_house_arrays()
            End If
            If map_mode = 18000 Or map_mode = 18001 Then
                ' Reshaping replaces the current structure's vertex list in place and clears its
                ' built flag. The name and height are kept.
                houses_pozz_count(houses_current) = 0
                Dim i As Int32
                For i = 0 To xyz_pick_count - 1
                    houses_pozz(i, 0, houses_current) = xyz_pick_arrayy(0, i)
                    houses_pozz(i, 1, houses_current) = xyz_pick_arrayy(1, i)
                    houses_pozz_count(houses_current) += 1
                Next
                houses_builtt(houses_current) = False
                set_to_reload_drawstak_display(True, False, False)
                Call setup_house_arrays()
            End If
            If map_mode = 14000 Or map_mode = 14001 Then
                ' Replaces the current area's vertices in place. Clearing builtt means the area is
                ' treated as not built after the edit.
                areas_pozz_count(areas_current) = 0
                Dim i As Int32
                For i = 0 To xyz_pick_count - 1
                    areas_pozz(i, 0, areas_current) = xyz_pick_arrayy(0, i)
                    areas_pozz(i, 1, areas_current) = xyz_pick_arrayy(1, i)
                    areas_pozz_count(areas_current) += 1
                Next
                areas_builtt(areas_current) = False
            End If
            ' Common exit for all four polygon modes: clear the mode and snapping, rebuild the
            ' area, point and structure combos, reselect the current area and structure with no
            ' vertex selected (-1), and mark the database as changed.
            map_mode = 0
            Call set_snap_off()
            Call update_map_menus()
            Call loadup_Pcb_comboxxx()
            Call loadup_PTcb_comboxx()
            Call loadup_Hcb_combox()
            Call set_Pcbmode_to_index(areas_current, -1)
            Call set_Hcbmode_to_index(houses_current, -1)

            changez_database = True : edit_changes_mada = True
            Exit Sub
        End If

        Call finish_multi(False)
    End Sub

    ''' <summary>
    ''' clos only matters in modes 1944, 1984 and 1043, where it raises the stored geometry type
    ''' from 2 to 3.
    ''' </summary>
    Private Sub finish_multi(ByVal clos As Boolean)
        If map_mode = 1934 Or map_mode = 1944 Or map_mode = 1983 Or map_mode = 1984 Then
            ' Declining the confirmation leaves the pick mode without touching any record.
            If do_yesno_box("sel_mult", "") = False Then
                Call set_snap_off() : map_mode = 0 : Call disp_screens(False, True) : Exit Sub
            End If
            Dim upper As String = ""
            ' In modes 1934/1944 add_anew_row gets an empty string. In 1983/1984 it gets the
            ' current record line with its coordinates and copy-clear fields removed.
            If map_mode = 1983 Or map_mode = 1984 Then
                upper = remove_xyzz(data(current_index))
                upper = remove_any_clear_on_copy(upper)
            End If
            Call add_anew_row(upper)

            ' After add_anew_row, the record at current_index is unpacked and its coordinates are
            ' replaced by store_convert_mxyz(0, -1).
            Call unpack_data_linea(data(current_index))
            unpack_svr_xyz = store_convert_mxyz(0, -1)
            unpack_svr_mtypa = 1
            ' Geometry type is 1 for 1934/1983, 2 for 1944/1984, and 3 when clos is True in those
            ' two modes.
            If map_mode = 1944 Or map_mode = 1984 Then
                unpack_svr_mtypa = 2
                If clos = True Then unpack_svr_mtypa = 3
            End If
            data(current_index) = repack_data_line()
            set_snap_off()
            map_mode = 0

            changez_database = True : edit_changes_mada = True
            Call setup_true_trace_canopy_arrayz()
            Call set_to_reload_canopy_and_tree_data()
            Call set_to_reload_drawstak_display(True, True, True)
            Call set_data_map_limitz()
            ' This branch ends by opening the tree editor instead of just redrawing.
            Call edit_da_tree()

            Exit Sub
        End If
        ' Modes 1033/1043 only replace the current record's geometry. No row is added, and the
        ' view is redrawn at the end.
        If map_mode = 1033 Or map_mode = 1043 Then
            If do_yesno_box("sel_mult", "") = False Then
                Call set_snap_off() : map_mode = 0 : Call disp_screens(False, True) : Exit Sub
            End If

            Call unpack_data_linea(data(current_index))
            unpack_svr_xyz = store_convert_mxyz(0, -1)
            unpack_svr_mtypa = 1
            If map_mode = 1043 Then
                unpack_svr_mtypa = 2
                If clos = True Then unpack_svr_mtypa = 3
            End If
            data(current_index) = repack_data_line()
            set_snap_off()
            map_mode = 0

            changez_database = True : edit_changes_mada = True
            Call set_to_reload_canopy_and_tree_data()
            Call set_to_reload_drawstak_display(True, True, True)
            Call set_data_map_limitz()
            Call disp_screens(True, True)
        End If
    End Sub

    Private Sub zoom_object()
        ' Returns quietly when no record is selected or its fields cannot be loaded; disabled
        ' fields only trigger a redraw.
        If current_index < 0 Then Exit Sub
        If update_fields_userdata(current_index, 1, False) = False Then Exit Sub
        If fields_svr_disabledd = True Then
            Call disp_screens(False, True)
            Exit Sub
        End If

        If xyz_count <> 0 Then
            ' The view is centred on the record's first coordinate, with the y value negated into
            ' pview_y. A record with no coordinates only triggers a redraw.
            pview_x = xyz_array(0, 0)
            pview_y = xyz_array(1, 0) * -1
            map_mode = 0
            Call set_snap_off()
            Call zoom_close()
        Else
            Call disp_screens(False, True)
            Exit Sub
        End If
    End Sub

    Private Sub zoom_close()
        ' Only lowers pzoom_ratee, never raises it. With map_units_factor 1 and a picture box 800
        ' pixels wide, the cap is 40/800 = 0.05.
        If pzoom_ratee > (40 * map_units_factor / mpb.Width) Then
            pzoom_ratee = 40 * map_units_factor / mpb.Width
        End If
        Call disp_screens(False, True)
    End Sub

    Friend Sub dsp_titty(ByVal guf As String)
        ' Mid splits "301" into "3" and "01", giving the prefix "V3: 01" followed by three spaces.
        Dim utitle As String = "AllaVexow R4  V" & Mid("301", 1, 1) & ": " & Mid("301", 2) & "   "
        ' When kate_unlokk is False, the dec_ts text and any non-empty guf are appended. When it
        ' is True, the licence text from get_mik replaces both, and guf is ignored.
        If kate_unlokk = False Then
            utitle = utitle & dec_ts("Gir|}" & ChrW(129) & "wvcumx}.M|si")
            If guf <> "" Then utitle = utitle & " - " & guf
        Else
            utitle = utitle & get_mik(False)
        End If
        Me.Text = utitle
    End Sub

    Friend Function get_mik(ByVal ignore_tail As Boolean) As String
        Dim fish As String
        If ignore_tail = True Then
            ' Expiry comes from characters 10 to 12 of kate, passed to str_to_kate. The longer
            ' form also shows characters 19 to 24 as the installation name.
            fish = "Licensed (expires: " & str_to_kate(Mid(kate, 10, 3)) & ")"
        Else
            fish = "Licensed (expires: " & str_to_kate(Mid(kate, 10, 3)) & ")   Installation Name: " & Mid(kate, 19, 6)
        End If
        Return fish
    End Function

    Private Sub Button40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button40.Click, Button16.Click
        ' Needs enabled fields and a selected record. It enters map mode 95 with snapping on,
        ' which Button37 can later turn into mode 1032.
        If fields_svr_disabledd = True Then Exit Sub
        If cb_mode.SelectedIndex < 0 Then Exit Sub


        inc_modar = False
        Call set_snap_on()
        Call disp_screens(False, True)
        map_mode = 95 : Call update_map_menus()
    End Sub

    Friend Sub sset_cbmode_to_index(ByVal cindex As Integer, ByVal setlisttocurr As Boolean, ByVal DISPSCRNS As Boolean)
        ' A backup runs whenever the target differs from the last backed-up index, before the
        ' selection changes.
        If last_bakup_index <> cindex Then Call backup_dbase() : last_bakup_index = cindex
        ' Moving to a different record clears the selected cell and current field; reselecting the
        ' same record keeps them.
        If current_index <> cindex Then
            cell_select_stat = -1
            current_field = -1
        End If
        current_index = cindex
        If setlisttocurr = True Then Call set_list_to_currentt()
        ' If inc_modar is set, the view zooms to the record. Otherwise hold_inc_modar, if set,
        ' turns inc_modar back on after this call. hold_inc_modar is cleared in every case.
        If DISPSCRNS = True Then
            Call disp_screens(True, False)
            If inc_modar = True Then
                Call zoom_object()
            Else
                If hold_inc_modar = True Then inc_modar = True
                Call disp_screens(False, True)
            End If
        End If
        hold_inc_modar = False
        ' ignore_cb_cb stops cb_mode_SelectedIndexChanged from calling this method again when the
        ' index is set in code.
        ignore_cb_cb = True
        cb_mode.SelectedIndex = cindex
        ignore_cb_cb = False
    End Sub
    ''' <summary>
    ''' The tally label is refreshed while ignore_Hcb_cb is still set, so Hcb_mode's handler does
    ''' not act on the code-driven change.
    ''' </summary>
    Friend Sub set_Hcbmode_to_index(ByVal cindex As Integer, ByVal vert_index As Int16)
        houses_vertice_current = vert_index
        houses_current = cindex
        Call disp_screens(False, True)
        ignore_Hcb_cb = True
        Hcb_mode.SelectedIndex = cindex
        Call disp_house_tally_lab()
        ignore_Hcb_cb = False
    End Sub
    Friend Sub set_PTTmode_to_index(ByVal cindex As Integer)
        pt_current = cindex
        Call disp_screens(False, True)
        ' Points share the ignore_Pcb_cb flag with the area combo.
        ignore_Pcb_cb = True
        PTcb_mode.SelectedIndex = cindex
        ' Shows a 1-based position, so pt_current 0 of 5 gives "1/5" and -1 gives "0/5".
        PTtally_lab.Text = (pt_current + 1) & "/" & (pt_count)
        ignore_Pcb_cb = False

    End Sub
    Friend Sub set_Pcbmode_to_index(ByVal cindex As Integer, ByVal vert_index As Int16)
        areas_vertice_current = vert_index
        areas_current = cindex
        Call disp_screens(False, True)
        ignore_Pcb_cb = True
        Pcb_mode.SelectedIndex = cindex
        Call disp_area_tally_labb()
        ignore_Pcb_cb = False

    End Sub
    Private Sub disp_area_tally_labb()
        ' For example, area index 2 of 4 with 5 vertices shows "3/4    (5 vertices)". With no
        ' current area only "0/4" is shown, because areas_pozz_count is never read with -1.
        Ptally_lab.Text = (areas_current + 1) & "/" & (areas_countt)
        If areas_current < 0 Then Exit Sub

        Ptally_lab.Text = Ptally_lab.Text & "    (" & areas_pozz_count(areas_current) & " vertices)"
    End Sub
    Private Sub disp_house_tally_lab()
        Htally_lab.Text = (houses_current + 1) & "/" & (houses_count)
        If houses_current < 0 Then Exit Sub

        Htally_lab.Text = Htally_lab.Text & "    (" & houses_pozz_count(houses_current) & " vertices)"
    End Sub
    Private Sub cb_mode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_mode.SelectedIndexChanged
        If ignore_cb_cb = True Then Exit Sub
        Call sset_cbmode_to_index(cb_mode.SelectedIndex, True, True)
    End Sub

    Private Sub increment_next()
        ' On the last record nothing happens; it does not wrap to the first.
        Dim olp As Integer = current_index
        olp += 1
        If olp < data_count Then
            Call sset_cbmode_to_index(olp, True, True)
        End If
    End Sub

    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        Call increment_next()
    End Sub

    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click
        ' Stops at record 0 and does not wrap to the last.
        Dim olp As Integer = current_index
        olp -= 1
        If olp >= 0 Then
            Call sset_cbmode_to_index(olp, True, True)
        End If
    End Sub
    Private Sub loadup_Hcb_combox()
        ' Each loader clears its combo and tally label inside its ignore flag. The flag is reset
        ' on both the empty and the filled path so later user changes are handled.
        ignore_Hcb_cb = True
        Hcb_mode.Items.Clear()
        Htally_lab.Text = ""
        If houses_count = 0 Then ignore_Hcb_cb = False : Exit Sub

        Dim i As Int32
        For i = 0 To (houses_count - 1)
            Hcb_mode.Items.Add((i + 1) & " - " & houses_namea(i))
        Next

        ignore_Hcb_cb = False
    End Sub

    Private Sub loadup_PTcb_comboxx()
        ' Uses ignore_Pcb_cb, the same flag as the area combo.
        ignore_Pcb_cb = True
        PTcb_mode.Items.Clear()
        PTtally_lab.Text = ""
        If pt_count = 0 Then ignore_Pcb_cb = False : Exit Sub

        Dim i As Int32
        For i = 0 To (pt_count - 1)
            PTcb_mode.Items.Add((i + 1) & " - " & pt_namea(i))
        Next

        ignore_Pcb_cb = False
    End Sub

    Private Sub loadup_Pcb_comboxxx()
        ignore_Pcb_cb = True
        Pcb_mode.Items.Clear()
        Ptally_lab.Text = ""
        If areas_countt = 0 Then ignore_Pcb_cb = False : Exit Sub

        Dim i As Int32
        For i = 0 To (areas_countt - 1)
            Pcb_mode.Items.Add((i + 1) & " - " & areas_namea(i))
        Next

        ignore_Pcb_cb = False
    End Sub

    Private Sub loadup_cb_combox()
        ignore_cb_cb = True
        cb_mode.Items.Clear()
        If data_count = 0 Then ignore_cb_cb = False : Exit Sub

        Dim i As Int32
        For i = 0 To (data_count - 1)
            ' update_fields_userdata fills unload_ptt and unload_mtt for record i, and those two
            ' values form the item text.
            Call update_fields_userdata(i, 1, False)
            cb_mode.Items.Add(unload_ptt & " - " & unload_mtt)
        Next
        ignore_cb_cb = False
    End Sub
    Private Sub update_cb_combo_linea(ByVal igx As Integer)
        ' Indexes beyond the current combo items are ignored rather than added.
        If igx >= cb_mode.Items.Count Then Exit Sub
        Call update_fields_userdata(igx, 1, False)
        cb_mode.Items.Item(igx) = unload_ptt & " - " & unload_mtt
    End Sub

    Private Sub Button36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles map_ml_canc_but.Click
        Call canc_map_but()
    End Sub
    Private Sub reset_map_menu()
        scroll_mode = 0
        ucircle_menua = False
        Call set_snap_off() : map_mode = 0
        Call reset_blips()
        update_map_menus()
    End Sub
    Private Sub reset_map_interface()
        ' Unlike reset_map_menu, this also clears anim_menu and rotate_menu and sets menu_yappi to
        ' 2.
        scroll_mode = 0
        ucircle_menua = False
        anim_menu = False
        menu_yappi = 2
        rotate_menu = False
        Call set_snap_off() : map_mode = 0
        Call reset_blips()
        update_map_menus()
    End Sub
    Private Sub canc_map_but()
        Call reset_map_interface()
        Call disp_screens(False, True)
    End Sub

    Private Sub Button37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button37.Click
        inc_modar = False
        Call set_snap_on()
        Call disp_screens(False, True)
        ' Turns a pending pick mode into its multi-point mode: 1195 to 1973, 1095 to 1933, 95 to
        ' 1032. No target is the source of a later check, so at most one conversion applies.
        If map_mode = 1195 Then map_mode = 1973
        If map_mode = 1095 Then map_mode = 1933
        If map_mode = 95 Then map_mode = 1032
        Call update_map_menus()
    End Sub
    Private Sub pb_main_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mpb.MouseWheel
        ' Ignored while ANAzzING is set; otherwise stop_da_mapp runs before any zoom.
        If ANAzzING = True Then Exit Sub
        Call stop_da_mapp()

        ' Zooms about the cursor. It takes the cursor's map offset from the view origin before and
        ' after the zoom and shifts the view by the difference. For example, an offset of 10
        ' before and 5 after gives -5, so pview_x grows by 5. A delta of 0 does nothing.
        If e.Delta > 0 Then
            Dim omex, omey As Double
            Dim nmex, nmey As Double
            Call get_map_poza(e.X, e.Y)
            omex = got_map_x : omey = got_map_yy
            omex -= pview_x : omey -= pview_y
            Call zoomin()
            Call get_map_poza(e.X, e.Y)
            nmex = got_map_x : nmey = got_map_yy
            nmex -= pview_x : nmey -= pview_y
            omex = nmex - omex : omey = nmey - omey
            pview_x -= omex : pview_y -= omey
            Call disp_screens(False, True)
        Else
            If e.Delta < 0 Then
                Dim omex, omey As Double
                Dim nmex, nmey As Double
                Call get_map_poza(e.X, e.Y)
                omex = got_map_x : omey = got_map_yy
                omex -= pview_x : omey -= pview_y
                Call zoomout()
                Call get_map_poza(e.X, e.Y)
                nmex = got_map_x : nmey = got_map_yy
                nmex -= pview_x : nmey -= pview_y
                omex = nmex - omex : omey = nmey - omey
                pview_x -= omex : pview_y -= omey
                Call disp_screens(False, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the fields named in unpack_gp_data to the front in that order, with all other fields
    ''' following in their old order. Fields A,B,C,D with names C,A give C,A,B,D. Returns False for
    ''' one field or none, and True without change when there are no names.
    ''' </summary>
    Friend Function update_dizp_order() As Boolean
        If fields_count <= 1 Then Return False
        Dim i, ii, iii As Int32
        If unpack_gp_count = 0 Then Return True
        Dim logg_countt As Integer = 0 : Dim display_logg(fields_count + 1) As Integer
        For i = 0 To (fields_count - 1) : display_logg(i) = -1 : Next
        ' The field arrays are grown to 2n+2 so slots n+1 to 2n can hold the reordered copy. The
        ' later chk_field_array(n+1) calls shrink them back, on both the error and the success
        ' paths.
        Call chk_field_array(fields_count + fields_count + 2, True, fields_count)
        For i = 0 To (unpack_gp_count - 1)
            For ii = 0 To (fields_count - 1)
                ' Names matching no field are skipped.
                If unpack_gp_data(i) = fields_name(ii) Then display_logg(logg_countt) = ii : logg_countt += 1 : Exit For
            Next
        Next
        Dim ool As Boolean = False
        For ii = 0 To (fields_count - 1)
            ool = False
            For i = 0 To (logg_countt - 1)
                If display_logg(i) = ii Then ool = True
            Next
            If ool = False Then display_logg(logg_countt) = ii : logg_countt += 1
        Next
        ' Duplicate names make the count disagree with fields_count. For example, names A,A over
        ' fields A,B give 0,0,1, a count of 3 against 2, and the method returns False.
        If logg_countt <> fields_count Then
            MsgBox("kerror---d£")
            Call chk_field_array(fields_count + 1, True, fields_count)
            Return False
        End If

        For i = 0 To (fields_count - 1)
            If display_logg(i) = -1 Then
                MsgBox("xerror---d£")
                Call chk_field_array(fields_count + 1, True, fields_count)
                Return False
            End If
            ' Copies go through the scratch slots first, so no field is overwritten while it still
            ' has to be read.
            iii = i + fields_count + 1
            Call copy_f1(display_logg(i), iii)
        Next
        For i = 0 To (fields_count - 1)
            iii = i + fields_count + 1
            Call copy_f1(iii, i)
        Next
        Call chk_field_array(fields_count + 1, True, fields_count)
        Return True
    End Function
    Private Sub load_arbfilea()
        ofd.Title = "Load ArborCAD UK Format File"
        ofd.FileName = ""
        ofd.Filter = "ArborCAD files (*.axc)|*.axc"
        If ofd.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' Dir returns an empty string when the chosen file does not exist.
        If Dir(ofd.FileName) = "" Then
            Call do_a_message(7, 2, "", True)
            Exit Sub
        End If
        Call lock_it("", False)
        Call load_arborcad_filee(ofd.FileName)

        Call modify_data_file(2, 0, "", "", "", False) 'Add uc_percent
        Dim addition, i, f0 As Integer
        Dim druk As Boolean
        ' Every imported record ends with uc_percent set to 85; an existing value is overwritten
        ' and a missing field is appended.
        For i = 0 To (data_count - 1)
            druk = False
            Call unpack_data_linea(data(i))
            If unpack_data_count <> 0 Then
                For f0 = 0 To (unpack_data_count - 1)
                    If "uc_percent" = unpack_data_name(f0) Then unpack_data_data(f0) = 85 : druk = True
                Next
            End If
            If druk = False Then
                Call chk_array("unpack", 5, 1, False)
                unpack_data_name(unpack_data_count) = "uc_percent"
                unpack_data_data(unpack_data_count) = 85
                unpack_data_count += 1
            End If
            data(i) = repack_data_line()
        Next

        use_canopy_ULTt = False : use_height_ULT = False
        latlong_SETi = False
        Call reset_list_vars()
        ' Clearing database_path and the change flags leaves the import as an unsaved database
        ' with nothing marked as changed.
        database_path = "" : changez_database = False
        edit_changes_mada = False
        Call reset_list_vars()
        Call lock_it("", False)
        Call loadup_cb_combox() : Call loadup_Pcb_comboxxx() : Call loadup_PTcb_comboxx() : Call loadup_Hcb_combox()


        Call save_prefz()
        Call unlock_it()
        Call set_to_reload_canopy_and_tree_data()
        Call reset_area_to_not_built() : Call reset_house_to_not_built()
        Call setup_true_trace_canopy_arrayz()
        Call set_data_map_limitz() : Call update_work_spacee()

        Call centre_zoom_map_but_no_displayyy()

        ' Reselects the current record without redrawing, then one full redraw follows.
        Call sset_cbmode_to_index(current_index, False, False)
        Call disp_screens(True, True)

    End Sub

    Private Function start_load_original_allavexow() As String
        ' Returns the chosen path, or an empty string on cancel. The dialog is preset to the
        ' current database's folder and file name when one is open.
        ofd.InitialDirectory = ""
        ofd.FileName = ""
        ofd.Title = "Load AllaVexow (old style) File"
        If database_path <> "" Then
            ofd.FileName = System.IO.Path.GetFileName(database_path)
            ofd.InitialDirectory = System.IO.Path.GetDirectoryName(database_path)
        End If

        ofd.Filter = "AllaVexow Files (*.atf)|*.atf"
        If ofd.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return ""

        Return ofd.FileName
    End Function

    Private Function start_load_axciscape() As String
        ' Same flow as the .atf loader, but with the .axd filter.
        ofd.InitialDirectory = ""
        ofd.FileName = "" : ofd.Title = "Load AxciScape File"
        If database_path <> "" Then
            ofd.FileName = System.IO.Path.GetFileName(database_path)
            ofd.InitialDirectory = System.IO.Path.GetDirectoryName(database_path)
        End If

        ofd.Filter = "Database Files (*.axd)|*.axd"
        If ofd.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return ""

        Return ofd.FileName
    End Function
End Class

End Namespace
