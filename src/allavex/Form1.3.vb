' Drives the map window's bottom menu bar, the record list scroll position, the status bar, new
' rows, the recent-file log and database opening. update_map_menus hides every menu bar, then
' picks one from map_mode and the menu flags and passes it to set_menu_on_and_set_xpozar, which
' centres it inside menu_pana. reset_list_vars puts current_index on the first record when there
' is one, and set_list_to_currentt moves row_line_master so that record stays on screen.
' load_databasexx loads a file, records its path through process_file_history_logg, then resets
' the list and map limits.
Imports System.IO
Imports System.Math
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Environment

Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Centres ipana across menu_pana and, when do_mess_with_menu is set, puts map_info_lab just to
    ''' its right. Example: menu 800 wide, panel 300, label 200 gives xpos 800-500=300, panel Left
    ''' 150, label Left 450. With just_lab_pana only the label is placed, so ipana may be Nothing,
    ''' as the map_mode 88 and 90 calls pass. spare_not_used is never read.
    ''' </summary>
    Private Sub set_menu_on_and_set_xpozar(just_lab_pana As Boolean, ipana As Panel, do_mess_with_menu As Boolean, spare_not_used As Boolean, infotext_top As String, infotext_bot As String)

        Dim xpos As Integer
        Dim lookn As Integer
        xpos = menu_pana.Width

        If just_lab_pana Then
            map_info_lab.Text = "** " & infotext_top & " **" & nl & infotext_bot
            map_info_lab.Visible = True
            ' Label-only layout centres the label, e.g. menu 800 and label 200 give Left
            ' 400-100=300.
            map_info_lab.Left = CInt((xpos / 2) - (map_info_lab.Width / 2))
            Exit Sub
        End If

        lookn = 0
        If do_mess_with_menu Then
            lookn = map_info_lab.Width
        End If
        xpos = xpos - (ipana.Width + lookn)
        ' A panel plus label wider than the menu would give a negative offset, so the pair is
        ' pinned to the left edge instead.
        If xpos < 0 Then xpos = 0
        ipana.Left = CInt(xpos / 2)
        ipana.Visible = True
        If do_mess_with_menu Then
            map_info_lab.Left = ipana.Left + ipana.Width
            map_info_lab.Text = "** " & infotext_top & " **" & nl & infotext_bot
            map_info_lab.Visible = True

        End If

    End Sub


    ''' <summary>
    ''' Rebuilds the map menu for the current state. Most pick modes show their bar and exit at
    ''' once, so the earliest matching test wins. The rotate, anim and user circle flags are tested
    ''' only after those pick modes, and mode 0 falls through to the later tests, which cannot match
    ''' it.
    ''' </summary>
    Private Sub update_map_menus()
        If show_sidebar_status_flag Then
            sb_lab.Visible = False
            sidebar_pana.Visible = True
        Else
            sidebar_pana.Visible = False
            sb_lab.Visible = True

        End If

        update_uc_uh_butz()
        mpb.Cursor = Cursors.Arrow
        tally_lab.BackColor = Color.Snow
        ' Tally colour stays Snow unless update_fields_userdata succeeds. Then Orange marks zero
        ' xyz_count and Red marks field errors, with Red winning because it is set last.
        If current_index >= 0 Then
            If update_fields_userdata(current_index, 1, False) Then
                If xyz_count = 0 Then tally_lab.BackColor = Color.Orange
                If fields_data_errors_countt <> 0 Then tally_lab.BackColor = Color.Red
            End If
        End If
        ' Shows the 1-based position, e.g. index 4 of 20 gives "5/20"; with no current record (-1)
        ' it reads "0/20".
        tally_lab.Text = CStr(current_index + 1) & "/" & data_count
        ' Every bar is hidden first so that only the one chosen below ends up visible.
        mbar_house.Visible = False
        mbar_anim.Visible = False   'primary variables
        mbar_area.Visible = False   'Point or Trace Area
        mbar_pt.Visible = False
        map_info_lab.Visible = False
        mbar_select.Visible = False
        mbar_multi1.Visible = False
        mbar_multi2.Visible = False
        mbar_circs.Visible = False
        mbar_cancel.Visible = False
        mbar_rotate.Visible = False

        do_highlight(lockzoom_but, inc_modar)

        If map_mode = 23000 Or map_mode = 23001 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, False, "Plot Point", "Pick Position")
            Exit Sub
        End If

        If map_mode = 3120 Or map_mode = 3180 Or map_mode = 3190 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, False, "Scale Image", "Pick First Position")
            Exit Sub
        End If

        If map_mode = 3121 Or map_mode = 3181 Or map_mode = 3191 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, False, "Scale Image", "Pick Next Position")
            Exit Sub
        End If

        If map_mode = 3950 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, False, "Stretch Image", "Pick First Position then hold mouse.")
            Exit Sub
        End If

        If map_mode = 3951 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, False, "Stretch Image", "Release mouse to fix image.")
            Exit Sub
        End If

        If map_mode = 3170 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, False, "Scale Image 4 x Point", "Pick First Image Position")
            Exit Sub
        End If

        If map_mode = 3171 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, False, "Scale Image 4 x Point", "Pick 2nd Image Position")
            Exit Sub
        End If

        If map_mode = 3172 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, False, "Scale Image 4 x Point", "Pick First Map Position")
            Exit Sub
        End If

        If map_mode = 3173 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, False, "Scale Image 4 x Point", "Pick 2nd Map Position")
            Exit Sub
        End If


        If map_mode = 3130 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, False, "Move Image", "Pick First Position")
            Exit Sub
        End If

        If map_mode = 3131 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, False, "Move Image", "Pick Next Position")
            Exit Sub
        End If

        If map_mode = 333 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, False, "Measure Distance", "Pick First Position")
            Exit Sub
        End If

        If map_mode = 334 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, False, "Measure Distance", "Pick Next Position")
            Exit Sub
        End If

        If map_mode = 2089 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_rotate, True, False, "Rot/Stretch B/Pnt", "Pick Position")
            Exit Sub
        End If

        If map_mode = 2000 Or map_mode = 2001 Then 'user circle select
            set_menu_on_and_set_xpozar(False, mbar_circs, True, False, "User Circle", "Pick Position")
            Exit Sub
        End If

        ' These menu flags are only reached when no pick mode above matched, so an active pick
        ' always keeps its own bar.
        If rotate_menu Then
            set_menu_on_and_set_xpozar(False, mbar_rotate, False, False, "", "")
            Exit Sub
        End If

        If anim_menu Then
            set_menu_on_and_set_xpozar(False, mbar_anim, False, False, "", "")
            Exit Sub
        End If

        If ucircle_menua Then
            set_menu_on_and_set_xpozar(False, mbar_circs, False, False, "", "")
            Exit Sub
        End If

        Dim zxc As Integer

        ' zxc clamps the select bar width to 460..800, e.g. a 1000 wide menu gives 800 and a 300
        ' wide one gives 460.
        If map_mode = 0 Then        'menu select mode-main menu
            zxc = menu_pana.Width
            If zxc < 460 Then zxc = 460
            If zxc > 800 Then zxc = 800
            ' menu_yappi picks the main bar: 1 area, 5 point, 4 house, 2 select. The tally
            ' routines run alongside the bar they belong to.
            If menu_yappi = 1 Then
                set_menu_on_and_set_xpozar(False, mbar_area, False, False, "", "")
                disp_area_tally_labb()
            End If
            If menu_yappi = 5 Then
                set_menu_on_and_set_xpozar(False, mbar_pt, False, False, "", "")
            End If
            If menu_yappi = 4 Then
                disp_house_tally_lab()
                set_menu_on_and_set_xpozar(False, mbar_house, False, False, "", "")
            End If

            If time_is_local Then
                local_lab.BackColor = Color.Yellow
                solar_lab.BackColor = Color.Silver
            Else
                local_lab.BackColor = Color.Silver
                solar_lab.BackColor = Color.Yellow
            End If

            If menu_yappi = 2 Then
                mbar_select.Width = zxc
                set_menu_on_and_set_xpozar(False, mbar_select, False, False, "", "")
            End If

        End If

        ' Modes 88 and 90 show only the centred info label with no bar, which is why Nothing is
        ' passed as the panel.
        If map_mode = 88 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(True, Nothing, False, False, "Interrogate Location", "Select Snap Centre")
            Exit Sub
        End If

        If map_mode = 90 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(True, Nothing, False, False, "Zoom Map", "Pick Position")
            Exit Sub
        End If

        ' tp holds the top label text, chosen from whichever of the three plot modes is active.
        If map_mode = 95 Or map_mode = 1095 Or map_mode = 1195 Then
            mpb.Cursor = Cursors.Cross
            If map_mode = 95 Then tp = "Plot Object"
            If map_mode = 1095 Then tp = "Add New Object"
            If map_mode = 1195 Then tp = "Copy/Add Object"
            set_menu_on_and_set_xpozar(False, mbar_multi1, True, True, tp, "Pick centre or Select Multiple")
            Exit Sub
        End If


        If map_mode = 96 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, True, "Replot Vertice", "Pick new Location")
            Exit Sub
        End If

        If map_mode = 97 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, True, "Add Vertice", "Pick new Location")
            Exit Sub
        End If

        If map_mode = 795 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, True, "Reposition All Trees", "Pick centre")
            Exit Sub
        End If

        If map_mode = 796 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, True, "Pick Source location on DXF Map", "Pick centre")
            Exit Sub
        End If

        If map_mode = 797 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_cancel, True, True, "Pick Destination location for Move DXF Map", "Pick centre")
            Exit Sub
        End If


        ' This and the following shape and multi-pick blocks do not exit, but their mode values
        ' are distinct, so at most one of them applies. The Finished button stays hidden until the
        ' first point is picked.
        If map_mode = 1032 Or map_mode = 1933 Or map_mode = 1973 Then
            mpb.Cursor = Cursors.Cross '1032 multi plot on
            map_ml_fin_but.Text = "Finished"
            set_menu_on_and_set_xpozar(False, mbar_multi2, True, True, "Multiple Objects", "Pick First Position") 'multi trace create
            mbar_multi2.Visible = True
            map_ml_fin_but.Visible = False
            vert_lab.Text = xyz_pick_count
        End If


        ' Shape modes show the pick count against 19, e.g. "3/19".
        If map_mode = 13000 Or map_mode = 14000 Or map_mode = 17000 Or map_mode = 18000 Then
            mpb.Cursor = Cursors.Cross
            map_ml_fin_but.Text = "Close Shape"
            set_menu_on_and_set_xpozar(False, mbar_multi2, True, True, "Define Shape", "Pick First Position")
            map_ml_fin_but.Visible = False
            vert_lab.Text = xyz_pick_count & "/" & 19
        End If

        If map_mode = 13001 Or map_mode = 14001 Or map_mode = 17001 Or map_mode = 18001 Then
            mpb.Cursor = Cursors.Cross
            set_menu_on_and_set_xpozar(False, mbar_multi2, True, True, "Define Shape", "Pick Next Position")
            vert_lab.Text = xyz_pick_count & "/" & 19
            ' The finish button appears only once more than two points exist, i.e. at least three
            ' vertices.
            If xyz_pick_count > 2 Then map_ml_fin_but.Visible = True
        End If

        ' The busy multi-pick modes show the finish button straight away, since a first point
        ' already exists.
        If map_mode = 1033 Or map_mode = 1934 Or map_mode = 1111 Or map_mode = 1121 Or map_mode = 1983 Then  '1933 = change vertice
            mpb.Cursor = Cursors.Cross '1033 multi plot busy
            set_menu_on_and_set_xpozar(False, mbar_multi2, True, True, "Multiple Objects", "Pick Next Position") 'multi trace create/open/house redef
            map_ml_fin_but.Visible = True
            vert_lab.Text = xyz_pick_count
        End If
    End Sub

    ''' <summary>
    ''' Clears grid selection and scroll state. It then selects record 0 and scrolls to it when
    ''' records exist, or just rebuilds the scroll bars for an empty list.
    ''' </summary>
    Friend Sub reset_list_vars()

        selected_grid_column = -1
        cell_select_stat = -1   '0=null -1=list on - 1=reload to list
        current_field = -1
        row_line_master = 0
        clm_field_master = 0
        current_index = -1
        If data_count > 0 Then
            current_index = 0
            set_list_to_currentt()
        Else
            setup_sbarz()
        End If

    End Sub

    ''' <summary>
    ''' row_line_master is the top visible row and list_scrn_row_tot the rows on screen. Index 0
    ''' pins the top to 0. A current row on the top edge scrolls up one and one on the bottom edge
    ''' scrolls down one. Rows strictly inside the window leave it unchanged, and anything outside
    ''' recentres the window. Each path ends in setup_sbarz.
    ''' </summary>
    Private Sub set_list_to_currentt()

        If current_index < 0 Then Exit Sub
        If current_index = 0 Then
            row_line_master = 0
            setup_sbarz()
            Exit Sub
        End If
        ' Stepping onto the top visible row scrolls up one so the row above stays in view, e.g.
        ' top 10 and current 10 give top 9.
        If current_index = row_line_master Then
            row_line_master = current_index - 1
            setup_sbarz()
            Exit Sub
        End If

        ' With top 10 and 20 rows, current 29 is the last visible row, so the top moves to 11 to
        ' reveal the next one.
        If current_index = (row_line_master + list_scrn_row_tot - 1) Then
            row_line_master += 1
            setup_sbarz()
            Exit Sub
        End If

        If current_index >= row_line_master Then
            If current_index < (row_line_master + list_scrn_row_tot) Then
                setup_sbarz()
                Exit Sub
            End If
        End If

        ' Far jumps recentre the window, e.g. 20 rows and current 50 give 50-10-1=39; negative
        ' results clamp to 0.
        If current_index >= (row_line_master + list_scrn_row_tot) Then
            row_line_master = current_index - (list_scrn_row_tot / 2) - 1
            If row_line_master < 0 Then row_line_master = 0
            setup_sbarz()
            Exit Sub
        End If

        ' Equality with the top was handled earlier, so this catches rows above the window, e.g.
        ' top 40, 20 rows, current 30 give 30-10-1=19.
        If current_index <= row_line_master Then
            row_line_master = current_index - (list_scrn_row_tot / 2) - 1
            If row_line_master < 0 Then row_line_master = 0
            setup_sbarz()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Refreshes path, count and battery labels; with a current record the count reads like "5 /
    ''' 20", otherwise just the total.
    ''' </summary>
    Friend Sub do_status_barr()
        status_path_lab.Text = database_path
        status_total_lab.Text = CStr(data_count)
        If current_index >= 0 Then
            status_total_lab.Text = CStr(current_index + 1) & " / " & status_total_lab.Text
        End If
        ' BatteryLifePercent is a fraction from 0 to 1, e.g. 0.87 shows "Pwr:87%". Int drops any
        ' fraction instead of rounding.
        ' Mono's X11 driver has no PowerStatus and throws; the label then keeps its text.
        Try
            batt_lab.Text = "Pwr:" & CStr(Int(SystemInformation.PowerStatus.BatteryLifePercent.ToString * 100)) & "%"
        Catch ex As NotImplementedException
        End Try

    End Sub

    ''' <summary>
    ''' Flags the database as changed and backs it up before the new string goes in at
    ''' data(data_count). It then makes the new row current and rebuilds the derived canopy and tree
    ''' data, draw stack, combo box and map limits. The final call selects the new index, after
    ''' those rebuilds.
    ''' </summary>
    Private Sub add_anew_row(data_to_add As String)

        changez_database = True
        edit_changes_mada = True
        backup_dbase()
        chk_array("data", 3, 1, False)
        data(data_count) = data_to_add
        data_count += 1
        current_index = data_count - 1

        setup_true_trace_canopy_arrayz()
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        loadup_cb_combox()
        set_data_map_limitz()
        sset_cbmode_to_index(current_index, True, True)

    End Sub

    ''' <summary>
    ''' Appends an empty record through the same path as any other new row.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        add_anew_row("")
    End Sub

    ''' <summary>
    ''' Clears both user circle picks before recomputing circle crossings, so the crossing state
    ''' matches no picks.
    ''' </summary>
    Private Sub reset_user_circles()
        ucircle_pickedd(0) = False
        ucircle_pickedd(1) = False
        update_crossing_user_circles()
    End Sub

    ''' <summary>
    ''' Empties the record set and selection, turns off the canopy and height options and user
    ''' notes, and clears the user circles.
    ''' </summary>
    Private Sub ReseTT()

        list_select_stat = False
        data_count = 0
        current_index = -1
        ensure_file_mandatory_correctorr()
        USE_canopy_ULTt = False
        USE_height_ULT = False
        notes_user_dispp = False
        notes_user_notes = ""
        reset_user_circles()

    End Sub

    ''' <summary>
    ''' Appended to system_work_path, so the log always sits under that work folder.
    ''' </summary>
    Private Const hist_log_path As String = "\System\file_log.axr"

    ''' <summary>
    ''' Keeps a recent-file list of at most ten paths, oldest first. Kode 2 deletes the log file and
    ''' stops. Any other kode reads up to ten non-blank trimmed lines into logi. Only when kode is
    ''' not 1 is igu appended and the whole list written back.
    ''' </summary>
    Friend Sub process_file_history_logg(igu As String, kode As Int16)    'filename, igu=full path and filename, kode=0=add, 1=remove dele, 2=remove ALL delete

        Dim path As String
        path = system_work_path & hist_log_path
        If kode = 2 Then    'clear history
            If File.Exists(path) Then
                File.Delete(path)
            End If
            Exit Sub
        End If


        logi_count = 0
        If File.Exists(path) Then
            ' When the existing log cannot be opened the routine stops, so nothing is added or
            ' rewritten.
            If open_sr(path, "File History File") Then

                Do While sr.Peek <> -1
                    tp = Trim(sr.ReadLine())
                    If tp <> "" Then
                        logi(logi_count) = tp
                        logi_count += 1
                        ' Reading stops at ten entries, matching the ten-slot rotation below.
                        If logi_count = 10 Then Exit Do
                    End If

                Loop
                sr.Close()
            Else
                Exit Sub
            End If
        End If


        If kode <> 1 Then
            If logi_count Then
                ' Only the newest entry is compared, so a path seen earlier is added again, e.g.
                ' A,B plus A gives A,B,A, while A,B plus B leaves it unchanged.
                If logi(logi_count - 1) = igu Then Exit Sub   'don't add the same one twice in a row
            End If

            Dim i As Integer
            ' A full list drops logi(0) and shifts the rest down, so the new path takes slot 9 and
            ' the oldest path is lost.
            If logi_count >= 10 Then
                For i = 0 To 8
                    logi(i) = logi(i + 1)
                Next
                logi(9) = igu
            Else
                logi(logi_count) = igu
                logi_count += 1
            End If

            ' The file is rewritten in full from logi, replacing whatever was there.
            If logi_count Then
                If create_sw(path) Then
                    For i = 0 To logi_count - 1
                        sw.WriteLine(logi(i))
                    Next
                    sw.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Accepts a database only when its first line equals the "ASdbt_421_01" marker. Otherwise it
    ''' shows message 6 and returns False. A missing or unopenable file also returns False, without
    ''' a message.
    ''' </summary>
    Private Function extract_template_from_true_databasev(sus As String) As Boolean
        If Not File.Exists(sus) Then Return False

        If Not open_sr(sus, "Database File") Then Return False
        Dim clm_add As String

        clm_add = sr.ReadLine()
        sr.Close()
        If clm_add <> "ASdbt_421_01" Then
            do_a_message(6, 0, "", True)
            Return False
        End If
        ' The database starts like a field settings file, three header lines and the template.
        load_template(sus, False)
        Return True
    End Function

    ''' <summary>
    ''' lte 8 and 108 open a full database, with 108 setting the second load flag. lte 38 imports
    ''' with the last load flag set. Those three record the path in the history log. lte 39 reads
    ''' only the template and returns early without clearing the change flags. Every other value
    ''' loads nothing and just resets the list.
    ''' </summary>
    Private Function load_databasexx(lte As Int16, kj As String) As Boolean 'lte == 8 main file open    39 Template open - or 1/0 =load kj
        If lte = 8 Or lte = 108 Then
            Dim xxx As Boolean
            xxx = False
            If lte = 108 Then xxx = True
            If Not load_true_database(False, xxx, kj, True, False, False) Then Return False
            database_path = kj
            process_file_history_logg(database_path, 0)
        End If

        If lte = 38 Then    'doin a db import switch editing array to null
            If Not load_true_database(False, False, kj, True, False, True) Then Return False
            database_path = kj
            process_file_history_logg(database_path, 0)
        End If

        If lte = 39 Then
            If Not extract_template_from_true_databasev(kj) Then Return False
            reset_list_vars()
            set_data_map_limitz()
            Return True
        End If

        ' After a full load, the list, change flags and map limits are reset so the fresh file
        ' counts as unmodified.
        reset_list_vars()
        changez_database = False
        edit_changes_mada = False
        set_data_map_limitz()
        Return True

    End Function

End Class

End Namespace
