' Imports a tree-and-area project from an older line-based text format, and holds the map form's
' handlers for user circles, zoom lock, row copy and paste, and bulk deletion. The importer reads
' key lines, each followed by its value line. Tree keys build packed "name#value~" rows in data,
' and area keys fill the area arrays, with some areas kept as single points instead. Positions are
' scaled by prog_meter divided by prog_pixel. The paste, copy-cleaning and bulk-delete code all
' work through the shared unpack buffers, so each unpack_data_linea must be repacked before
' another one starts. Pastes and bulk deletes set the change flags, call backup_dbase, rewrite
' rows in place between lock_it and unlock_it, and then reload the list and drawing caches.
Imports System.IO
Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Map Control"


#End Region

    ''' <summary>
    ''' Returns 0 after a load, 3 when the file does not exist and 2 when the first line is not the
    ''' expected header; the shared reader sr is closed on both of the latter paths that open it.
    ''' </summary>
    Friend Function load_original_allavexow_file(ByVal nomm As String) As Byte
        Dim sx, sy As Single
        Dim spll As Boolean
        Dim mess As Byte
        Dim cetdik, grouttt As String
        Dim pt_stat As Short
        Dim lin As String
        load_original_allavexow_file = 0

        sx = 0
        sy = 0

        spll = False
        mess = 0
        pt_stat = -1
        grouttt = ""
        ' Dir gives an empty string when no normal file matches, so a missing file returns before
        ' anything is opened or reset.
        If Dir(nomm, FileAttribute.Normal) = "" Then
            load_original_allavexow_file = 3
            Exit Function

        End If

        Dim strk As Boolean
        ' sr is a form-level reader, not a local, and stays open until one of the two Close calls
        ' below.
        sr = New StreamReader(File.Open(nomm, FileMode.Open))
        mess = 1


        ' Only an exact match of the first line proceeds; anything else, including an empty file,
        ' falls to the Else branch and returns 2 without touching the loaded data.
        If sr.ReadLine = "Arbor-Shadow Project_file: atq5545" Then
            '--------------------------------------
            map_units_factor = 1000 'for map meters

            ' The counts restart at zero, so imported rows, areas and points replace those already
            ' held, and no structure is kept.
            data_count = 0

            areas_countt = 0 : areas_current = -1 : areas_vertice_current = -1
            pt_count = 0 : pt_current = -1
            houses_count = 0 : houses_current = -1 : houses_vertice_current = -1
            chk_array("area", 10, -1, True)
            chk_array("pt", 10, -1, True)

            xyz_pick_count = 0
            ' cas1_short counts how many of the six location settings below were present in the
            ' file.
            cas1_short = 0
            ' Each recognised key line consumes the following line as its value; lines matching no
            ' key are skipped, so unknown keys do no harm as long as their values don't look like
            ' keys.
            Do While sr.Peek <> -1
                lin = sr.ReadLine

                If lin = "loc_area" Then
                    loc_area = sr.ReadLine
                    cas1_short += 1
                End If
                If lin = "place" Then
                    placee = sr.ReadLine
                    cas1_short += 1
                End If
                If lin = "lat_in_rad" Then
                    lat_in_rad = sr.ReadLine
                    cas1_short += 1
                End If
                If lin = "long_in_rad" Then
                    long_in_rad = sr.ReadLine
                    cas1_short += 1
                End If

                If lin = "def_zone" Then
                    def_zonee = sr.ReadLine
                    cas1_short += 1
                End If
                If lin = "def_hour" Then
                    def_hour = sr.ReadLine
                    cas1_short += 1
                End If
                ' The scale keys must come before any position or vertex key, because the ratio sy
                ' / sx is taken at the moment each position line is read and sx is 0 until
                ' prog_pixel has been seen.
                If lin = "prog_pixel" Then
                    sx = sr.ReadLine
                End If
                If lin = "prog_meter" Then
                    sy = sr.ReadLine
                End If
                ' The value text is converted to Boolean by Visual Basic rules, so it must read as
                ' True/False or a number, or the conversion throws.
                If lin = "plan_stat" Then
                    spll = sr.ReadLine
                End If
                ' tp is a form-level field that zuhdo_tree tests against, not a local.
                tp = lin
                '========================================

                If zuhdo_tree("trees_name", tp) Then
                    ' A new tree name closes the tree built so far: its scaled position is
                    ' appended as an SVX field when one was read, the row is stored at data_count,
                    ' and the pick buffer is zeroed for the next tree.
                    If grouttt <> "" Then
                        If xyz_pick_count Then grouttt += "SVX#" & store_convert_mxyz(0, -1) & "~"
                        chk_array("data", 5, 1, False) : data(data_count) = grouttt : data_count = data_count + 1 : grouttt = ""
                        chk_array("xyz_pick", 5, 1, False) : xyz_pick_arrayy(0, 0) = 0 : xyz_pick_arrayy(1, 0) = 0 : xyz_pick_arrayy(2, 0) = 0 : xyz_pick_count = 0
                    End If
                    cetdik = sr.ReadLine
                    ' The first character of the name line is the tree type and the rest is its
                    ' tag, so "Xelm" adds "type#X~tag#elm~"; a name of one character or less adds
                    ' neither.
                    If Len(cetdik) > 1 Then grouttt += "type#" & Mid(cetdik, 1, 1) & "~" : grouttt += "tag#" & Mid(cetdik, 2) & "~"

                End If
                '*****
                If zuhdo_tree("trees_aythh", tp) Then cetdik = sr.ReadLine : cetdik = Val(cetdik) / 1000 : grouttt += "height#" & cetdik & "~"
                ' Height and canopy values are divided by 1000 before being stored as text, so a
                ' value line "4500" adds "crown_height#4.5~"; a non-numeric line gives Val 0.
                If zuhdo_tree("trees_ayshh", tp) Then cetdik = sr.ReadLine : cetdik = Val(cetdik) / 1000 : grouttt += "crown_height#" & cetdik & "~"
                If zuhdo_tree("trees_aycs_00", tp) Then cetdik = sr.ReadLine : cetdik = Val(cetdik) / 1000 : grouttt += "north_canopy#" & cetdik & "~"
                If zuhdo_tree("trees_aycs_01", tp) Then cetdik = sr.ReadLine : cetdik = Val(cetdik) / 1000 : grouttt += "south_canopy#" & cetdik & "~"
                If zuhdo_tree("trees_aycs_02", tp) Then cetdik = sr.ReadLine : cetdik = Val(cetdik) / 1000 : grouttt += "east_canopy#" & cetdik & "~"
                If zuhdo_tree("trees_aycs_03", tp) Then cetdik = sr.ReadLine : cetdik = Val(cetdik) / 1000 : grouttt += "west_canopy#" & cetdik & "~"

                ' Positions are converted from image pixels by the meters-per-pixel ratio, e.g.
                ' prog_pixel 200 and prog_meter 50 give 0.25, so an xpos of 400 becomes 100; sx1
                ' and sy1 are shared fields reused as scratch here.
                If zuhdo_tree("trees_xpos", tp) Then cetdik = sr.ReadLine : xyz_pick_count = 1 : xyz_pick_arrayy(0, 0) = Val(cetdik) : sx1 = sy / sx : xyz_pick_arrayy(0, 0) = xyz_pick_arrayy(0, 0) * sx1
                ' The y value is negated as well as scaled, the same way the area vertices are
                ' flipped below.
                If zuhdo_tree("trees_ypos", tp) Then cetdik = sr.ReadLine : xyz_pick_count = 1 : xyz_pick_arrayy(1, 0) = Val(cetdik) * -1 : sx1 = sy / sx : xyz_pick_arrayy(1, 0) = xyz_pick_arrayy(1, 0) * sx1

                If zuhdo_tree("trees_shape_p", tp) Then cetdik = sr.ReadLine : cetdik = Val(cetdik) : grouttt += "uc_percent#" & cetdik & "~"

                ' tp is set from lin again so the area keys are tested against the current line
                ' after the tree handling above, which calls out to other routines.
                tp = lin

                '***** Areas Data *******
                If zuhdo_tree("areas_name", tp) Then
                    ' strk marks that an earlier area is still pending; it is committed only when
                    ' the next area name arrives or the file ends.
                    cetdik = sr.ReadLine
                    If strk Then
                        ' pt_stat 0 keeps the pending area by advancing areas_countt; otherwise
                        ' the area becomes a point named after it at its first vertex, and
                        ' areas_countt is left alone so the next area overwrites that slot.
                        If pt_stat = 0 Then
                            areas_countt += 1

                        Else
                            'place real one
                            pt_namea(pt_count) = areas_namea(areas_countt)
                            pt_pozz(0, pt_count) = areas_pozz(0, 0, areas_countt) : pt_pozz(1, pt_count) = areas_pozz(0, 1, areas_countt)
                            pt_count += 1
                        End If

                    End If
                    ' Each new area starts as a kept area with five vertices and cleared flags,
                    ' unless a following areas_stat line says otherwise.
                    pt_stat = 0
                    strk = True : areas_namea(areas_countt) = cetdik : areas_legall(areas_countt) = 0 : areas_statt(areas_countt) = 0 : areas_heightt(areas_countt) = 0 : areas_builtt(areas_countt) = False : areas_pozz_count(areas_countt) = 5

                End If

                If zuhdo_tree("areas_stat", tp) Then
                    cetdik = sr.ReadLine : sy1 = Val(cetdik)
                    ' A stat of 0 turns the area into a point and 1 keeps it as an area; any other
                    ' value leaves the choice unchanged.
                    If sy1 = 0 Then pt_stat = 1
                    If sy1 = 1 Then pt_stat = 0
                End If

                ' The key's last two digits give vertex index 0 to 4 and coordinate 0 for x or 1
                ' for y, scaled like the tree positions, with y negated.
                If zuhdo_tree("areas_poz_00", tp) Then cetdik = sr.ReadLine : sy1 = Val(cetdik) : sx1 = sy / sx : sy1 *= sx1 : areas_pozz(0 + 0, 0, areas_countt) = sy1
                If zuhdo_tree("areas_poz_01", tp) Then cetdik = sr.ReadLine : sy1 = Val(cetdik) : sx1 = sy / sx : sy1 *= sx1 : areas_pozz(0 + 0, 1, areas_countt) = sy1 * -1 'first just flip it from here.

                If zuhdo_tree("areas_poz_10", tp) Then cetdik = sr.ReadLine : sy1 = Val(cetdik) : sx1 = sy / sx : sy1 *= sx1 : areas_pozz(1 + 0, 0, areas_countt) = sy1
                If zuhdo_tree("areas_poz_11", tp) Then cetdik = sr.ReadLine : sy1 = Val(cetdik) : sx1 = sy / sx : sy1 *= sx1 : areas_pozz(1 + 0, 1, areas_countt) = sy1 * -1 'first just flip it from here.

                If zuhdo_tree("areas_poz_20", tp) Then cetdik = sr.ReadLine : sy1 = Val(cetdik) : sx1 = sy / sx : sy1 *= sx1 : areas_pozz(2 + 0, 0, areas_countt) = sy1
                If zuhdo_tree("areas_poz_21", tp) Then cetdik = sr.ReadLine : sy1 = Val(cetdik) : sx1 = sy / sx : sy1 *= sx1 : areas_pozz(2 + 0, 1, areas_countt) = sy1 * -1 'first just flip it from here.
                If zuhdo_tree("areas_poz_30", tp) Then cetdik = sr.ReadLine : sy1 = Val(cetdik) : sx1 = sy / sx : sy1 *= sx1 : areas_pozz(3 + 0, 0, areas_countt) = sy1
                If zuhdo_tree("areas_poz_31", tp) Then cetdik = sr.ReadLine : sy1 = Val(cetdik) : sx1 = sy / sx : sy1 *= sx1 : areas_pozz(3 + 0, 1, areas_countt) = sy1 * -1 'first just flip it from here.
                If zuhdo_tree("areas_poz_40", tp) Then cetdik = sr.ReadLine : sy1 = Val(cetdik) : sx1 = sy / sx : sy1 *= sx1 : areas_pozz(4 + 0, 0, areas_countt) = sy1
                If zuhdo_tree("areas_poz_41", tp) Then cetdik = sr.ReadLine : sy1 = Val(cetdik) : sx1 = sy / sx : sy1 *= sx1 : areas_pozz(4 + 0, 1, areas_countt) = sy1 * -1 'first just flip it from here.

            Loop
            ' The last tree has no following name line to close it, so it is stored here the same
            ' way.
            If grouttt <> "" Then
                If xyz_pick_count Then grouttt += "SVX#" & store_convert_mxyz(0, -1) & "~"
                chk_array("data", 5, 1, False)

                data(data_count) = grouttt
                data_count += 1
            End If

            ' Likewise the last pending area is committed or turned into a point after the loop.
            If strk Then
                If pt_stat = 0 Then
                    areas_countt += 1
                Else
                    'place real one
                    pt_namea(pt_count) = areas_namea(areas_countt) : pt_pozz(0, pt_count) = areas_pozz(0, 0, areas_countt) : pt_pozz(1, pt_count) = areas_pozz(0, 1, areas_countt) : pt_count += 1
                End If
            End If
            latlong_SETi = True
            If spll Then
                ' A plan image is looked for beside the project file, with the same name but the
                ' extension replaced by "asr".
                nomm = mod_fname(nomm, "asr")
                If Dir(nomm, FileAttribute.Normal) <> "" Then
                    ' The previous image is disposed before the reference is replaced, so its
                    ' handle is released.
                    If map_bitmap IsNot Nothing Then map_bitmap.Dispose()
                    map_bitmap = New Bitmap(nomm)
                    map_bitmap_path = nomm
                    hide_image = False

                    ' map_bitmap_status stays False while the workspace is updated and the
                    ' placement fields are reset, and it is set True only once they are all in
                    ' place.
                    map_bitmap_status = False
                    update_work_spacee()
                    map_bitmap_x = 0
                    map_bitmap_y = 0
                    map_bitmap_y *= -1
                    map_bitmap_rot_x = map_bitmap_x
                    map_bitmap_rot_y = map_bitmap_y
                    ' The image uses the same meters-per-pixel ratio as the imported positions, on
                    ' both axes, so the plan lines up with the trees at origin 0,0 with no
                    ' rotation.
                    sx1 = sy / sx
                    map_bitmap_scale_x = sx1
                    map_bitmap_scale_y = map_bitmap_scale_x
                    map_bitmap_status = True
                    map_bitmap_rotate = 0
                    set_bitmap_limits()
                Else
                    MsgBox("The Bitmap plan associated with the requested file can not be found. Will proceed with load without plan image.", MsgBoxStyle.Exclamation, "Load File")
                End If
            End If
            sr.Close()

        Else

            ' On a header mismatch the stream is closed and nothing loaded so far is changed.
            sr.Close()
            mess = 0
            load_original_allavexow_file = 2
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Cuts the string just after its last dot and appends addi, so "site.abc" with "asr" gives
    ''' "site.asr"; with no dot, addi is appended to the whole string.
    ''' </summary>
    Private Function mod_fname(ByVal supp As String, ByVal addi As String) As String
        Dim i As Short
        For i = Len(supp) To 1 Step -1
            If Mid(supp, i, 1) = "." Then supp = Strings.Left(supp, i) : Exit For
        Next i
        supp += addi
        Return supp
    End Function
    ''' <summary>
    ''' Returns the character code of the one letter after pext, minus 96, so "trees_namea" (the
    ''' first slot, as the old program writes it) gives 1. Callers use the result as a truth value.
    ''' A key of any other length gives 0.
    ''' </summary>
    Private Function zuhdo_tree(ByVal pext As String, ByVal mp As String) As Byte
        ' The key must be exactly one character longer than pext, so "trees_name" itself or
        ' "trees_nameab" gives 0.
        If Len(mp) = Len(pext) + 1 Then
            If Mid(mp, 1, Len(pext)) = pext Then
                zuhdo_tree = Asc(Mid(mp, Len(pext) + 1, 1)) - 96
            Else
                zuhdo_tree = 0
            End If
        Else
            zuhdo_tree = 0
        End If
    End Function

    ''' <summary>
    ''' Only sets the single-map layout; callers redraw afterwards, as scr_1_m_but_Click does.
    ''' </summary>
    Private Sub set_map_one_screen_but_no_refresh()
        set_screen_layoutt(0)
    End Sub

    Private Sub scr_1_m_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scr_map_but.Click
        set_map_one_screen_but_no_refresh()
        disp_screens(False, True)
    End Sub

    Private Sub Button35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button35.Click
        Dim tp As String
        ' A negative current_index means no row is selected, as the bulk deletes leave it.
        If current_index < 0 Then Exit Sub
        tp = remove_xyzz(data(current_index))
        ' The copy leaves out the position and clear-on-copy fields and is appended as a new row.
        tp = remove_any_clear_on_copy(tp)
        add_anew_row(tp)
        changez_database = True
        edit_changes_mada = True
    End Sub

    Private Sub Button6_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        ucircle_menua = False
        canc_map_but()
    End Sub


    ''' <summary>
    ''' Puts the map into mode 2000 with inc_modar off and snapping on; c2_pik_but does the same
    ''' with mode 2001.
    ''' </summary>
    Private Sub c1_pik_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c1_pik_but.Click
        map_mode = 2000
        inc_modar = False
        set_snap_on()
        disp_screens(False, True)
    End Sub

    Private Sub c1_val_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c1_val_but.Click
        ' Opens the shared AXIOM dialog as a one-value prompt; idf_index -99 and the unchecked box
        ' are set before ShowDialog on every use.
        set_menu_on_and_set_xpozar(True, Nothing, False, False, "User Circle", "Enter Diameter value")
        AXIOM.idf_index = -99
        AXIOM.use_mn_cb.Checked = False
        AXIOM.ShowDialog()
        ' The diameter is taken only when the dialog returned text, and Val turns non-numeric
        ' input into 0; the button caption then shows the new value.
        If AXIOM.ret_text_count Then ucircle_diam(0) = Val(AXIOM.ret_texti(0)) : c1_val_but.Text = ucircle_diam(0) : update_crossing_user_circles()
        disp_screens(False, True)
    End Sub

    Private Sub c2_val_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c2_val_but.Click
        set_menu_on_and_set_xpozar(True, Nothing, False, False, "User Circle", "Enter Diameter value")
        AXIOM.idf_index = -99
        AXIOM.use_mn_cb.Checked = False
        AXIOM.ShowDialog()
        ' The same as the first circle, but for slot 1 and its own button.
        If AXIOM.ret_text_count Then ucircle_diam(1) = Val(AXIOM.ret_texti(0)) : c2_val_but.Text = ucircle_diam(1) : update_crossing_user_circles()
        disp_screens(False, True)
    End Sub

    Private Sub c2_pik_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c2_pik_but.Click
        map_mode = 2001
        inc_modar = False
        set_snap_on()
        disp_screens(False, True)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lockzoom_but.Click
        ' On a single-line If, everything after Else belongs to it, so zoom_object runs only when
        ' the lock is switched on.
        If inc_modar Then inc_modar = False Else inc_modar = True : zoom_object()
        update_map_menus()
    End Sub

    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If current_index < 0 Then Exit Sub
        inc_modar = False
        set_snap_on()
        disp_screens(False, True)
        ' Mode 1195 is set only after the redraw, and the menus are updated afterwards to match
        ' it.
        map_mode = 1195
        update_map_menus()
    End Sub

    Private Function remove_any_clear_on_copy(ByVal fm As String) As String
        Dim count_row, a As Integer
        ' unpack_data_linea fills shared arrays, so this must finish repacking before anything
        ' else unpacks a line.
        unpack_data_linea(fm)
        If unpack_data_count = 0 Then
            Return fm
        End If

        For count_row = 0 To unpack_data_count - 1
            ' Field names not found in the field list give a negative index and are kept; only
            ' fields whose soption is 1 have their name blanked before repacking.
            a = get_field_index_from_name(unpack_data_name(count_row))
            If a >= 0 Then
                If fields_soptions(a) = 1 Then
                    unpack_data_name(count_row) = ""
                End If
            End If
        Next
        Return repack_data_line()
    End Function

    Private Function remove_xyzz(ByVal fm As String) As String
        ' Clears the packed position type and xyz text, leaving the other fields to be repacked
        ' unchanged.
        unpack_data_linea(fm)
        unpack_svr_mtypa = 0
        unpack_svr_xyz = ""
        Return repack_data_line()
    End Function

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbox_but.Click
        cms_setts.Show(Cursor.Position.X - 20, Cursor.Position.Y - 5)
    End Sub

    Private Sub pb_main_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mpb.Click

    End Sub

    Private Sub Form1_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        adjust_resize_layout()

    End Sub


    Private Sub DisableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisableToolStripMenuItem.Click
        togg_disable()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        If current_index < 0 Then Exit Sub
        load_copy_buffer(False, True)
    End Sub

    Private Sub do_paste_replace(ByVal from_edit_screen As Boolean)
        Dim tp As Integer
        Dim ne_svr_mtypa As Short
        Dim tp_3 As String
        ' Needs a selected row and a non-empty copy buffer; after lock_it, every exit must go
        ' through unlock_it.
        If current_index < 0 Then Exit Sub
        If copy_buff_count = 0 Then Exit Sub
        lock_it("", False)
        ' From the edit screen exactly one buffered row replaces the current one, but the current
        ' row's own position is saved first and put back after the cleaned copy is written.
        If from_edit_screen Then
            If copy_buff_count <> 1 Then unlock_it() : Exit Sub
            unpack_data_linea(data(current_index))
            ne_svr_mtypa = unpack_svr_mtypa
            tp_3 = unpack_svr_xyz

            copy_buff(0) = remove_xyzz(copy_buff(0))
            copy_buff(0) = remove_any_clear_on_copy(copy_buff(0))
            data(current_index) = copy_buff(0)
            unpack_data_linea(data(current_index))
            unpack_svr_mtypa = ne_svr_mtypa
            unpack_svr_xyz = tp_3

            data(current_index) = repack_data_line()


        Else
            ' Outside the edit screen the raw buffered row is written, including its position, and
            ' only the buffer copy is cleaned, so later pastes of the same buffer carry no
            ' position.
            If copy_buff_count = 1 Then
                data(current_index) = copy_buff(0)
                copy_buff(0) = remove_xyzz(copy_buff(0))
                copy_buff(0) = remove_any_clear_on_copy(copy_buff(0))
            Else
                ' The current row is overwritten and the rest are inserted after it; e.g. current
                ' 4 with three buffered rows and ten data rows moves rows 5 to 9 to 7 to 11 and
                ' writes the buffer to rows 4, 5 and 6.
                make_space(current_index + 1, copy_buff_count - 1)
                For tp = 0 To copy_buff_count - 1
                    data(current_index + tp) = copy_buff(tp)
                    copy_buff(tp) = remove_xyzz(copy_buff(tp))
                    copy_buff(tp) = remove_any_clear_on_copy(copy_buff(tp))
                Next
            End If
        End If
        changez_database = True
        edit_changes_mada = True
        backup_dbase()
        ' Several rows make space for themselves, so the whole tree list is reloaded.
        If copy_buff_count > 1 Then loadup_cb_combox() Else update_cb_combo_linea(current_index)
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        unlock_it() : setup_sbarz() : disp_screens(True, True)
    End Sub

    Private Sub StatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusToolStripMenuItem.Click
        do_status()
    End Sub

    Private Sub do_status()
        ' The dump text is cleared before the selection check, so it is empty even when no row is
        ' selected.
        the_text_dump = ""
        If current_index < 0 Then Exit Sub
        ' update_fields_userdata in mode 2 fills the_text_dump, which is shown once and then
        ' cleared.
        update_fields_userdata(current_index, 2, True)
        If the_text_dump <> "" Then MsgBox(the_text_dump) : the_text_dump = ""
    End Sub


    Private Sub TestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestToolStripMenuItem.Click
        do_delete(False)
    End Sub

    Private Sub make_space(ByVal inf As Integer, ByVal spaceneeded As Integer)
        Dim a As Integer

        ' Does nothing without fields or rows or with a negative start, so inserting into an empty
        ' list is not handled here.
        If fields_count <= 0 Then Exit Sub

        If data_count <= 0 Then Exit Sub
        If inf < 0 Then Exit Sub
        ' Grows the data array to hold the extra rows before anything is shifted.
        chk_array("data", spaceneeded + 1, spaceneeded + 1, False)
        If inf < data_count Then
            ' Rows are moved from the end downward so no row is overwritten before it is copied;
            ' slots inf to inf + spaceneeded - 1 keep their old contents until the caller writes
            ' them.
            For a = data_count - 1 To 0 Step -1
                If a < inf Then Exit For
                data(a + spaceneeded) = data(a)
            Next a
        End If
        data_count += spaceneeded
        ' The per-tree drawing arrays follow data_count, as after add_anew_row.
        setup_true_trace_canopy_arrayz()
    End Sub

    Private Sub do_delete_all_with_errors()
        Dim count_row, a As Integer
        If fields_count <= 0 Then Exit Sub
        If data_count <= 0 Then Exit Sub
        ' The rows are compacted in place after confirmation, and backup_dbase runs before any row
        ' is rewritten.
        If Not do_yesno_box("delete_etree", "") Then Exit Sub
        lock_it("", False)

        changez_database = True : edit_changes_mada = True
        backup_dbase()
        list_select_stat = False
        a = 0
        For count_row = 0 To data_count - 1
            ' Mode 1 fills the error count for the row; a row with none is kept by writing the
            ' repacked line at index a, which never passes count_row, so no unread row is
            ' overwritten.
            update_fields_userdata(count_row, 1, False) 'data to errors.
            If fields_data_errors_countt = 0 Then
                data(a) = repack_data_line()
                a += 1
            End If
        Next
        data_count = a
        ' The list's top row is pulled back when it now lies past the end, e.g. eight with three
        ' rows left gives -2, which the next line raises to 0.
        If row_line_master > data_count Then row_line_master = data_count - 5
        If row_line_master < 0 Then row_line_master = 0
        loadup_cb_combox()
        ' The selection is cleared because the old index may now point at a different row or past
        ' the end.
        current_index = -1


        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        set_data_map_limitz()
        unlock_it() : setup_sbarz()
        sset_cbmode_to_index(current_index, True, False)
        disp_screens(True, True)

    End Sub

    Private Sub do_delete_all_with_lines()
        Dim count_row, a As Integer
        If fields_count <= 0 Then Exit Sub
        If data_count <= 0 Then Exit Sub
        If Not do_yesno_box("delete_ltree", "") Then Exit Sub
        lock_it("", False)

        changez_database = True : edit_changes_mada = True
        backup_dbase()
        list_select_stat = False

        a = 0
        For count_row = 0 To data_count - 1
            update_fields_userdata(count_row, 0, False)
            ' Rows whose fields_svr_mtypa is 2 or more are dropped; the rest are repacked into
            ' place the same way as in the error delete above.
            If fields_svr_mtypa < 2 Then
                data(a) = repack_data_line()
                a += 1
            End If
        Next
        data_count = a

        If row_line_master > data_count Then row_line_master = data_count - 5
        If row_line_master < 0 Then row_line_master = 0
        loadup_cb_combox()
        current_index = -1

        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        set_data_map_limitz()
        unlock_it() : setup_sbarz()
        sset_cbmode_to_index(current_index, True, False)
        disp_screens(True, True)

    End Sub

End Class
End Namespace
