' Handles the form's file and screen commands: choosing, loading and saving database and map
' files, acting on the code returned by the I/O dialog, attaching a background image to the map,
' arranging the list and map panels, and shifting area vertices. Button2_Click_1 shows the I/O
' dialog, reads gp_return and passes it to process_io_screen. That method runs one branch per code
' and ends most branches by reloading the combo boxes, resetting the shadow build state and
' redrawing. The flags changez_database, changez_map and edit_changes_mada are shared by all
' paths: loads and saves clear them, and a load of map data sets the database flag.
Imports System.Drawing.Imaging
Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "File Handling"

#Region "Database"

    ''' <summary>
    ''' Returns the chosen .asd path, or "" when the dialog is cancelled. When a database is already
    ''' open, its name and folder prefill the dialog; otherwise both are blanked so an earlier
    ''' dialog's values don't carry over.
    ''' </summary>
    Private Function start_load_databasee() As String
        ofd.InitialDirectory = ""
        ofd.FileName = ""
        ofd.Title = "Load Database File"
        If database_path <> "" Then
            ofd.FileName = System.IO.Path.GetFileName(database_path)
            ofd.InitialDirectory = System.IO.Path.GetDirectoryName(database_path)
        End If
        ofd.Filter = "Database Files (*.asd)|*.asd"
        If ofd.ShowDialog() = DialogResult.Cancel Then
            Return ""
        Else
            Return ofd.FileName
        End If
    End Function

    Private Sub save_databasea()
        If chk_unloked() Then
            ' If the map has unsaved changes and the user agrees, the map is saved before the
            ' database. The path comes back in tp, and only a non-empty result clears changez_map
            ' and replaces dxf_map_pathh.
            If changez_map AndAlso do_yesno_box("mve_map", "") Then
                tp = save_mapparr(System.IO.Path.GetFileNameWithoutExtension(dxf_map_pathh))
                If tp <> "" Then
                    changez_map = False
                    dxf_map_pathh = tp
                End If
            End If
            sfd.Title = "Save Database File"
            sfd.FileName = ""
            sfd.InitialDirectory = ""
            If database_path <> "" Then
                sfd.FileName = System.IO.Path.GetFileName(database_path)
                sfd.InitialDirectory = System.IO.Path.GetDirectoryName(database_path)
            End If
            sfd.Filter = "Database Files (*.asd)|*.asd"
            ' AndAlso short-circuits, so save_true_databasev is not called on cancel. Only a
            ' successful save updates database_path, logs it in the file history and clears both
            ' change flags; a failed save leaves the old path and flags as they were.
            If sfd.ShowDialog() <> DialogResult.Cancel AndAlso save_true_databasev(True, sfd.FileName) Then
                database_path = sfd.FileName
                process_file_history_logg(database_path, 0)
                changez_database = False
                edit_changes_mada = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empties the database in memory. Each current-item index goes to -1 and each count to 0
    ''' before the reset helpers run. database_path is cleared so the next save dialog opens blank,
    ''' and set_data_map_limitz then runs against the empty data.
    ''' </summary>
    Private Sub new_it()
        houses_current = -1
        houses_vertice_current = -1
        houses_count = 0
        areas_current = -1
        areas_vertice_current = -1
        areas_countt = 0
        pt_count = 0
        ReseTT()
        reset_list_vars()
        database_path = ""

        set_data_map_limitz()

        changez_database = False
        edit_changes_mada = False
        latlong_SETi = False
    End Sub

#End Region

#Region "Map Files"

    ''' <summary>
    ''' Unlike the database loader, this always opens with a blank name and folder. It returns "" on
    ''' cancel.
    ''' </summary>
    Friend Function start_load_map() As String
        ofd.InitialDirectory = ""
        ofd.FileName = ""
        ofd.Title = "Load Map File"
        ofd.Filter = "Map Files (*.axm)|*.axm"
        If ofd.ShowDialog() = DialogResult.Cancel Then
            Return ""
        Else
            Return ofd.FileName
        End If
    End Function

    Private Sub load_mapar()
        Dim fname As String = start_load_map()
        ' A result below 0 from load_true_mapa counts as failure and leaves all state untouched.
        ' On success the map counts as saved (changez_map False), but the database is flagged as
        ' changed.
        If fname <> "" AndAlso load_true_mapa(fname) >= 0 Then
            dxf_map_pathh = fname
            changez_map = False
            update_work_spacee()
            changez_database = True
            edit_changes_mada = True
        End If
    End Sub

    ''' <summary>
    ''' Suggests sugg_fname with ".axm" appended. For example, " site " becomes "site.axm", and a
    ''' blank suggestion leaves the name empty. Returns the saved path, or "" on cancel or when
    ''' save_true_mapdata fails; callers test for "" before clearing changez_map.
    ''' </summary>
    Friend Function save_mapparr(ByVal sugg_fname As String) As String
        sfd.Title = "Save as AxciScape/AllaVexow System Map File"
        tp = Trim(sugg_fname)
        If tp <> "" Then
            tp &= ".axm"
        End If
        sfd.FileName = tp
        sfd.InitialDirectory = ""
        sfd.Filter = "AxciScape/Allavexow Map Files (*.axm)|*.axm"
        If sfd.ShowDialog() = DialogResult.Cancel Then
            Return ""
        ElseIf save_true_mapdata(sfd.FileName) Then
            Return sfd.FileName
        Else
            Return ""
        End If
    End Function

#End Region


#End Region


#Region "IO Screen"

    Private Sub pb_main_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mpb.MouseDoubleClick
    End Sub

    Private Sub Button2_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles io_but.Click
        reset_map_interface()
        save_hu_date_reg()
        load_chk_ukf(False)
        ' gp_return is set to -1 before the dialog opens, so unless it changes while the dialog is
        ' shown, process_io_screen skips every branch.
        gp_return = -1
        Dim iof As New io_form()
        iof.ShowDialog()
        process_io_screen(gp_return)
        set_note_butcol()
    End Sub

    ''' <summary>
    ''' The parameter shadows the field of the same name, so the code is read once here. The
    ''' branches are separate Ifs, but each code matches at most one. Any Exit Sub inside a branch
    ''' ends the whole method, which skips the rest of that branch's refresh.
    ''' </summary>
    Friend Sub process_io_screen(ByVal gp_return As Integer)
        If gp_return >= 0 Then
            ' This prelude runs for every non-negative code, before any branch guard. Preferences
            ' are saved and reloads are flagged even when the branch later aborts on a lock check
            ' or a declined prompt.
            save_hu_date_reg()
            set_to_reload_canopy_and_tree_data()
            set_to_reload_drawstak_display(True, True, True)
            save_prefz()

            ' Most loading branches use the same two guards: the phase-2 unlock check, then, if
            ' the database has unsaved changes, a yes/no prompt. Declining either one abandons the
            ' command.
            If gp_return = 4 Then
                If Not chk_unloked_phase2() Then Exit Sub
                If changez_database AndAlso Not do_yesno_box("changes_db", "") Then Exit Sub
                load_arbfilea()
            End If

            ' Does everything code 7 does, and also drops the map data: it clears the bitmap and
            ' DXF status, the map path and lipoo_total, resets the "lipodk" array, and redraws
            ' both screens. Code 7 redraws neither screen and skips the unlock check.
            If gp_return = 707 Then
                If changez_database AndAlso Not do_yesno_box("changes_db", "") Then Exit Sub
                new_it()
                reset_user_circles()
                shadow.reset_area_to_not_built()
                shadow.reset_house_to_not_built()
                loadup_cb_combox()
                loadup_Hcb_combox()
                loadup_Pcb_comboxxx()
                loadup_PTcb_comboxx()
                sset_cbmode_to_index(current_index, True, True)
                set_bst()
                map_bitmap_status = False
                map_dxf_statas = False
                dxf_map_pathh = ""
                lipoo_total = 0
                changez_map = False
                chk_array("lipodk", 0, -1, True)
                changez_database = False
                disp_screens(True, True)
            End If

            If gp_return = 96 Then
                setITup()
                disp_screens(True, True)
            End If

            If gp_return = 3013 Then
                make_avi()
            End If

            If gp_return = 2011 Then
                If Not chk_unloked_phase2() Then Exit Sub
                open_map_form()
                reset_user_circles()
                update_work_spacee()
                set_map_one_screen_but_no_refresh()
                dsp_allz(dxf_map_x1, dxf_map_y1, dxf_map_x2, dxf_map_y2)
                disp_screens(True, True)
            End If

            If gp_return = 300 Then
                If Not chk_unloked_phase2() Then Exit Sub
                If changez_database AndAlso Not do_yesno_box("changes_db", "") Then Exit Sub
                ' If the file choice is cancelled, only the redraw below runs. lock_it and
                ' unlock_it bracket the list resets and combo reloads that follow the import
                ' dialog.
                tp = start_load_axciscape()
                If tp <> "" Then
                    With New import_axciscape()
                        .axciscape_filename = tp
                        .ShowDialog()
                    End With
                    reset_list_vars()
                    lock_it("", False)
                    loadup_cb_combox()
                    loadup_Pcb_comboxxx()
                    loadup_PTcb_comboxx()
                    loadup_Hcb_combox()
                    save_prefz()
                    unlock_it()
                    reset_user_circles()
                    shadow.reset_area_to_not_built()
                    shadow.reset_house_to_not_built()
                    setup_true_trace_canopy_arrayz()
                    set_data_map_limitz()
                    update_work_spacee()
                    centre_zoom_map_but_no_displayyy()
                    sset_cbmode_to_index(current_index, False, False)
                    set_bst()
                End If
                disp_screens(True, True)
            End If

            If gp_return = 900 Then
                If Not chk_unloked_phase2() Then Exit Sub
                If changez_database AndAlso Not do_yesno_box("changes_db", "") Then Exit Sub
                tp = start_load_original_allavexow()
                If tp = "" Then Exit Sub
                ' Any non-zero result aborts before any state changes. database_path is cleared so
                ' a later save doesn't prefill the imported file's path, and the change flags are
                ' cleared because the loaded data counts as unchanged.
                If load_original_allavexow_file(tp) <> 0 Then Exit Sub
                lock_it("", False)
                reset_list_vars()
                database_path = ""
                changez_database = False
                edit_changes_mada = False
                loadup_cb_combox()
                loadup_Pcb_comboxxx()
                loadup_PTcb_comboxx()
                loadup_Hcb_combox()
                set_data_map_limitz()
                set_to_reload_canopy_and_tree_data()
                set_to_reload_drawstak_display(True, True, True)
                unlock_it()
                reset_user_circles()
                shadow.reset_area_to_not_built()
                shadow.reset_house_to_not_built()
                setup_true_trace_canopy_arrayz()
                set_bst()
                set_data_map_limitz()
                update_work_spacee()
                centre_zoom_map_but_no_displayyy()
                sset_cbmode_to_index(current_index, False, False)
                disp_screens(True, True)
            End If

            If gp_return = 2003 Then
                Dim cadx As New cad_export()
                cadx.ShowDialog()
            End If

            If gp_return = 5 Then
                If Not chk_unloked_phase2() Then Exit Sub
                Dim impf As New import_form()
                impf.ShowDialog()
                ' Only an import result of 1 resets the path and change flags. The rebuild and
                ' combo reload below run whatever the dialog returned.
                If import_returnn = 1 Then
                    database_path = ""
                    changez_database = False
                    edit_changes_mada = False
                End If
                setup_true_trace_canopy_arrayz()
                set_to_reload_canopy_and_tree_data()
                set_to_reload_drawstak_display(True, True, True)
                set_data_map_limitz()
                loadup_cb_combox()
                loadup_PTcb_comboxx()
                loadup_Pcb_comboxxx()
                loadup_Hcb_combox()
                sset_cbmode_to_index(current_index, True, True)
                set_bst()
            End If

            If gp_return = 97 Then
                If chk_unloked_phase2() Then
                    Dim expt As New export_text()
                    expt.ShowDialog()
                    save_prefz()
                End If
            End If

            If gp_return = 7 Then
                If Not changez_database OrElse do_yesno_box("changes_db", "") Then
                    new_it()
                    reset_user_circles()
                    shadow.reset_area_to_not_built()
                    shadow.reset_house_to_not_built()
                    loadup_cb_combox()
                    loadup_Hcb_combox()
                    loadup_Pcb_comboxxx()
                    loadup_PTcb_comboxx()
                    sset_cbmode_to_index(current_index, True, True)
                    set_bst()
                End If
            End If

            ' All four codes take this branch and pass the code on to load_databasexx as its first
            ' argument, converted to Short. The refresh after the If runs even when the file
            ' dialog was cancelled. The notes dialog opens only when a file was chosen and
            ' notes_user_dispp is set.
            If gp_return = 8 Or gp_return = 38 Or gp_return = 108 Or gp_return = 39 Then
                If Not chk_unloked() Then Exit Sub
                If changez_database AndAlso Not do_yesno_box("changes_db", "") Then Exit Sub
                Dim fname As String = start_load_databasee()
                If fname <> "" Then
                    lock_it("", False)
                    load_databasexx(CShort(gp_return), fname)
                    loadup_cb_combox()
                    loadup_Pcb_comboxxx()
                    loadup_PTcb_comboxx()
                    loadup_Hcb_combox()
                    save_prefz()
                    unlock_it()
                End If
                reset_user_circles()
                ensure_file_mandatory_correctorr()
                set_bst()
                shadow.reset_area_to_not_built()
                shadow.reset_house_to_not_built()
                setup_true_trace_canopy_arrayz()
                set_data_map_limitz()
                update_work_spacee()
                centre_zoom_map_but_no_displayyy()
                sset_cbmode_to_index(current_index, False, False)
                set_note_butcol()
                disp_screens(True, True)
                If fname <> "" AndAlso notes_user_dispp Then
                    Using nf As New notes()
                        nf.ShowDialog()
                    End Using
                End If
            End If

            If gp_return = 40 Or gp_return = 41 Or gp_return = 42 Or gp_return = 44 Then
                If Not chk_unloked() Then Exit Sub
                ' Code 40 selects active_dbase1, 41 selects active_dbase2, 42 selects
                ' active_dbase3, and 44 uses the path in gp_return_text. The file is chosen before
                ' the unsaved-changes prompt. A missing file ends the command without a message.
                Dim dbfile As String = system_work_path & "\Active\active_dbase1.asd"
                If gp_return = 41 Then
                    dbfile = system_work_path & "\Active\active_dbase2.asd"
                End If
                If gp_return = 42 Then
                    dbfile = system_work_path & "\Active\active_dbase3.asd"
                End If
                If gp_return = 44 Then
                    dbfile = gp_return_text
                End If
                If changez_database AndAlso Not do_yesno_box("changes_db", "") Then Exit Sub
                If Not System.IO.File.Exists(dbfile) Then Exit Sub
                Dim loaded As Boolean = load_databasexx(8, dbfile)
                ' After a successful load, only code 44 keeps its file as database_path. The three
                ' fixed active files leave it empty, so a later save asks for a new name. After a
                ' failed load the old path stays, but the refresh below still runs.
                If loaded Then
                    database_path = ""
                    If gp_return = 44 Then
                        database_path = dbfile
                    End If
                End If
                reset_user_circles()
                save_prefz()
                loadup_Pcb_comboxxx()
                loadup_PTcb_comboxx()
                loadup_Hcb_combox()
                loadup_cb_combox()
                set_data_map_limitz()
                shadow.reset_house_to_not_built()
                shadow.reset_area_to_not_built()
                setup_true_trace_canopy_arrayz()
                set_bst()
                set_data_map_limitz()
                update_work_spacee()
                centre_zoom_map_but_no_displayyy()
                sset_cbmode_to_index(current_index, False, False)
                set_note_butcol()
                disp_screens(True, True)
                If loaded AndAlso notes_user_dispp Then
                    Using nf As New notes()
                        nf.ShowDialog()
                    End Using
                End If
            End If

            If gp_return = 30 Then
                If changez_database AndAlso Not do_yesno_box("changes_db", "") Then Exit Sub
                If Not System.IO.File.Exists(system_work_path & "\Demo_Files\ArbShad_Demo_Database.asd") Then
                    MsgBox("Can not locate demo file")
                    Exit Sub
                End If
                ' lock_it is held from before the load until after the redraw. database_path is
                ' cleared so saving never prefills the demo file.
                lock_it("", False)
                load_databasexx(8, system_work_path & "\Demo_Files\ArbShad_Demo_Database.asd")
                database_path = ""
                loadup_cb_combox()
                loadup_Pcb_comboxxx()
                loadup_PTcb_comboxx()
                loadup_Hcb_combox()
                set_data_map_limitz()
                shadow.reset_house_to_not_built()
                reset_user_circles()
                shadow.reset_area_to_not_built()
                setup_true_trace_canopy_arrayz()
                set_bst()
                set_data_map_limitz()
                update_work_spacee()
                centre_zoom_map_but_no_displayyy()
                sset_cbmode_to_index(current_index, False, False)
                disp_screens(True, True)
                set_note_butcol()
                unlock_it()
            End If

            If gp_return = 9 Then
                save_databasea()
                do_status_barr()
            End If

            If gp_return = 2002 Then
                ' If the user declines, the bitmap is kept. Otherwise map_bitmap_status goes False
                ' before the image is disposed, and only the map screen is redrawn (first argument
                ' False).
                tp = "Do you wish to remove the Image from the Database Map?"
                If Not do_yesno_box(tp, "") Then Exit Sub
                map_bitmap_status = False
                If map_bitmap IsNot Nothing Then
                    map_bitmap.Dispose()
                End If
                update_work_spacee()
                disp_screens(False, True)
            End If

            If gp_return = 2001 Or gp_return = 2009 Then
                If Not chk_unloked_phase2() Then Exit Sub
                ' From here on, any runtime error in this branch jumps to L0. That includes an
                ' unreadable image file, a failed JPEG save or a failed file delete. L0 reports
                ' the error and switches the image off.
                On Error GoTo L0
                If gp_return = 2001 Then
                    ofd.Filter = "BMP,GIF,JPG,PNG,TIF Files [*.*]|*.*"
                    ofd.Title = "Open Bitmap File"
                    ofd.FileName = ""
                    If ofd.ShowDialog() <> DialogResult.OK Then Exit Sub
                    If map_bitmap IsNot Nothing Then
                        map_bitmap.Dispose()
                    End If
                    map_bitmap = New Bitmap(ofd.FileName)
                    map_bitmap_path = ofd.FileName
                Else
                    Dim clipdata As IDataObject = Clipboard.GetDataObject()
                    ' Code 2009 takes the image from the clipboard. The user must confirm the
                    ' import and then save the image as a JPEG. An existing file at the chosen
                    ' path is deleted first, and the saved file's path becomes map_bitmap_path.
                    If clipdata.GetDataPresent(GetType(Bitmap)) Then
                        If Not do_yesno_box("imp_ima", "") Then Exit Sub
                        If map_bitmap IsNot Nothing Then
                            map_bitmap.Dispose()
                        End If
                        map_bitmap = CType(clipdata.GetData(GetType(Bitmap)), Bitmap)
                        map_bitmap_path = ""
                    Else
                        MsgBox("Clipboard is empty or its data is not a bitmap image", MsgBoxStyle.Critical, "Error")
                        Exit Sub
                    End If
                    sfd.Title = "Save Clipboard Image File"
                    sfd.FileName = ""
                    sfd.InitialDirectory = ""
                    sfd.Filter = "JPG files (*.jpg)|*.jpg"
                    If sfd.ShowDialog() <> DialogResult.OK Then Exit Sub
                    If System.IO.File.Exists(sfd.FileName) Then
                        System.IO.File.Delete(sfd.FileName)
                    End If
                    map_bitmap.Save(sfd.FileName, ImageFormat.Jpeg)
                    map_bitmap_path = sfd.FileName
                End If
                hide_image = False
                ' map_bitmap_status stays False through the first update_work_spacee call, and the
                ' image centre is taken from the work_map bounds that call leaves behind.
                map_bitmap_status = False
                update_work_spacee()
                ' Centres the image in those bounds. For example, x1=0, x2=200, y1=0, y2=50 gives
                ' x=100 and y=25, and the line below negates y to -25, so the stored image y has
                ' the opposite sign to the work-map y.
                map_bitmap_x = work_map_x1 + (work_map_x2 - work_map_x1) / 2
                map_bitmap_y = work_map_y1 + (work_map_y2 - work_map_y1) / 2
                map_bitmap_y *= -1
                map_bitmap_rot_x = map_bitmap_x
                map_bitmap_rot_y = map_bitmap_y
                ' Sets the image to 100 × map_units_factor map units wide, whatever its pixel
                ' size. With factor 1 and a 400-pixel-wide image the scale is 0.25 per pixel. Y
                ' uses the same scale, which keeps the aspect ratio. Rotation starts at 0, with
                ' its centre at the image centre.
                map_bitmap_scale_x = 100 * map_units_factor / map_bitmap.Width
                map_bitmap_scale_y = map_bitmap_scale_x
                map_bitmap_status = True
                map_bitmap_rotate = 0
                set_bitmap_limits()
                update_work_spacee()
                set_map_one_screen_but_no_refresh()
                centre_zoom_map_but_no_displayyy()
                disp_screens(False, True)
                ' Keeps the success path from falling into the L0 error handler.
                Exit Sub
L0:
                MsgBox("Error on load/paste bitmap - Check not in use and is a valid image file.")
                map_bitmap_status = False
                update_work_spacee()
                disp_screens(False, True)
            End If

            If gp_return = 115 Then
                If Not chk_unloked_phase2() Then Exit Sub
                load_mapar()
                shadow.reset_area_to_not_built()
                shadow.reset_house_to_not_built()
                reset_user_circles()
                update_work_spacee()
                set_map_one_screen_but_no_refresh()
                centre_zoom_map_but_no_displayyy()
                disp_screens(False, True)
            End If

            If gp_return = 116 Then
                If Not chk_unloked_phase2() Then Exit Sub
                ' Saves only when a DXF map is loaded and lipoo_total is non-zero. The dialog
                ' suggests the current map's name without its extension.
                If map_dxf_statas AndAlso lipoo_total <> 0 Then
                    tp = save_mapparr(System.IO.Path.GetFileNameWithoutExtension(dxf_map_pathh))
                    If tp <> "" Then
                        changez_map = False
                        dxf_map_pathh = tp
                    End If
                End If
            End If

            If gp_return = 117 Then
                If do_yesno_box("del_map", "") Then
                    map_dxf_statas = False
                    dxf_map_pathh = ""
                    lipoo_total = 0
                    changez_map = False
                    chk_array("lipodk", 0, -1, True)
                    disp_screens(True, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the map settings dialog, then rebuilds under lock_it and unlock_it. The map-view
    ''' refresh runs only when accessed_map_screen is set. The combo mode is reapplied in either
    ''' case.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ms_but.Click
        reset_map_interface()
        save_hu_date_reg()
        Dim ums As New user_mapsett()
        ums.ShowDialog()
        lock_it("", False)
        shadow.reset_area_to_not_built()
        shadow.reset_house_to_not_built()
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        save_prefz()
        loadup_cb_combox()
        loadup_Pcb_comboxxx()
        loadup_Hcb_combox()
        loadup_PTcb_comboxx()
        If accessed_map_screen Then
            reset_user_circles()
            update_work_spacee()
            set_map_one_screen_but_no_refresh()
            dsp_allz(dxf_map_x1, dxf_map_y1, dxf_map_x2, dxf_map_y2)
        End If
        sset_cbmode_to_index(current_index, True, True)
        update_timelab()
        unlock_it()
    End Sub

    ''' <summary>
    ''' Toggles zoom_window, then has update_map_menus reflect the new state.
    ''' </summary>
    Private Sub magit()
        If zoom_window Then
            zoom_window = False
        Else
            zoom_window = True
        End If
        update_map_menus()
    End Sub

    Private Sub Button20_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button20.Click
        canc_map_but()
    End Sub

    Private Sub scr_1_l_but_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles scr_list_but.Click
        reset_map_interface()
        set_screen_layoutt(-1)
        disp_screens(True, False)
    End Sub

#End Region


#Region "Screen Panel Layout"



    ''' <summary>
    ''' Records the left pane's width only in the two-pane layout (screen_modar = 1). In any other
    ''' mode the stored width is left alone.
    ''' </summary>
    Private Sub save_screen_layout_width()
        If screen_modar = 1 Then
            screen_2_mode_window1_width = main_2_pana.Width
        End If
    End Sub
    Private Sub force_screen_layout_width()
        If screen_modar = 1 Then
            ' A negative stored width falls back to 50 pixels before it is applied.
            If screen_2_mode_window1_width < 0 Then screen_2_mode_window1_width = 50
            main_2_pana.Width = screen_2_mode_window1_width
        End If
    End Sub
    Private Sub adjust_resize_layout()
        ' doing_resize guards against re-entry: a call that arrives while a layout is running
        ' returns at once. The flag is cleared only at the end of the method.
        If doing_resize = True Then Exit Sub
        doing_resize = True

        Dim temp As Integer = header_pana.Width
        ms_but.Left = temp - ms_but.Width - 2

        Dim temp_sllider_width As Integer = wb_slider.Width
        Dim temp_gap As Integer = ms_but.Left - (tbox_but.Left + tbox_but.Width)
        ' Centres the slider in the gap between tbox_but and ms_but. For example, header width 800
        ' and ms_but width 60 give ms_but.Left 738. tbox_but at 10 with width 100 gives a gap of
        ' 628. A slider 200 wide then gets Left = 110 + 314 - 100 = 324. CInt rounds any .5 to the
        ' nearest even number.
        Dim temp_left As Integer = CInt(CInt(tbox_but.Left + tbox_but.Width + temp_gap / 2) - temp_sllider_width / 2)

        ' The slider keeps at least 5 pixels from tbox_but. If that pushes it into ms_but, ms_but
        ' moves right to stay 5 pixels past the slider. note_but always sits 5 pixels left of
        ' ms_but.
        If temp_left < tbox_but.Left + tbox_but.Width + 5 Then temp_left = tbox_but.Left + tbox_but.Width + 5
        wb_slider.Left = temp_left
        If ms_but.Left < temp_left + temp_sllider_width + 5 Then
            ms_but.Left = temp_left + temp_sllider_width + 5
        End If
        note_but.Left = ms_but.Left - note_but.Width - 5

        doing_resize = False
    End Sub
    ''' <summary>
    ''' setmode below 0 shows only the list, 0 shows only the map, and 1 shows both side by side.
    ''' The two ignore flags are set for the whole re-layout and cleared on both the normal and the
    ''' exception path.
    ''' </summary>
    Private Sub set_screen_layoutt(ByVal setmode As Short)
        ignore_dsp_list_screen = True
        ignore_dsp_map_screen = True
        Try
            scr_list_but.BackColor = Color.Silver
            scr_1_e_but.BackColor = Color.Silver
            scr_map_but.BackColor = Color.Silver
            scr_mult_but.BackColor = Color.Silver

            If setmode < 0 Then
                scr_list_but.BackColor = Color.Orange
            End If
            If setmode = 0 Then
                scr_map_but.BackColor = Color.Orange
            End If
            If setmode = 1 Then
                scr_mult_but.BackColor = Color.Orange
            End If

            ' In single-pane modes, main_2_pana fills the form and holds whichever panel is shown,
            ' and the other panel is moved into the hidden main_3_pana. The two-pane width is
            ' saved before screen_modar changes so returning to mode 1 can restore it.
            If setmode <= 0 Then 'returning to 1 screen layout
                main_pana.Visible = False
                If screen_modar = 1 Then screen_2_mode_window1_width = main_2_pana.Width
                screen_modar = setmode
                mp2_split.Visible = False
                main_2_pana.Visible = True
                main_3_pana.Visible = False
                main_2_pana.Dock = DockStyle.Fill

                If screen_modar < 0 Then
                    list_pana.Parent = main_2_pana
                    map_pana.Parent = main_3_pana
                End If
                If screen_modar = 0 Then
                    list_pana.Parent = main_3_pana
                    map_pana.Parent = main_2_pana
                End If

                main_pana.Visible = True

            End If

            If setmode = 1 Then
                main_pana.Visible = False
                If screen_2_mode_window1_width < 0 Then screen_2_mode_window1_width = 50
                ' The stored width is applied only when entering two-pane mode from another mode.
                ' Choosing mode 1 again keeps the splitter where the user left it.
                If screen_modar <> setmode Then
                    main_2_pana.Width = screen_2_mode_window1_width
                End If

                screen_modar = setmode
                main_2_pana.Visible = True
                mp2_split.Visible = True
                main_3_pana.Visible = True

                main_2_pana.Dock = DockStyle.Left
                main_3_pana.Dock = DockStyle.Fill
                list_pana.Parent = main_2_pana
                map_pana.Parent = main_3_pana

                main_pana.Visible = True

            End If

            ignore_dsp_list_screen = False
            ignore_dsp_map_screen = False

        Catch ex As System.Exception
            MsgBox("Layout Error")
            ignore_dsp_list_screen = False
            ignore_dsp_map_screen = False
        End Try

    End Sub

    Private Sub set_map_one_window()
        set_screen_layoutt(0)
    End Sub
    Private Sub set_listmap_two_window()
        set_screen_layoutt(1)
    End Sub


#End Region


#Region "Map Systems"


#Region "Map Transformation"

    ''' <summary>
    ''' Shifts every vertex of every area by (xi, yi). areas_pozz is indexed (vertex, axis, area),
    ''' with axis 0 for x and 1 for y. For example, a shift of xi=5, yi=-2 moves (10, 20) to (15,
    ''' 18). Each area's areas_builtt flag is set False after its vertices move. With no areas the
    ''' method returns at once.
    ''' </summary>
    Private Sub modify_area_xy_vertz(ByVal xi As Double, ByVal yi As Double)
        If areas_countt = 0 Then Return
        Dim i As Integer, j As Integer
        For i = 0 To areas_countt - 1
            For j = 0 To areas_pozz_count(i) - 1
                areas_pozz(j, 0, i) += xi
                areas_pozz(j, 1, i) += yi
            Next
            areas_builtt(i) = False
        Next
    End Sub

#End Region


#End Region

End Class
End Namespace
