' Handles the main form's startup and shutdown. Form1_Load sets defaults, lookup tables and text
' formats, then makes sure a work folder exists and copies the bundled files into it. It then
' loads preferences, checks the date records kept in the registry, writes a startup log and
' finally shows a modal start dialog. Closing is refused while analysis or map work is running;
' otherwise the registry date record and preferences are saved, and the user is asked about
' unsaved database and field-setting changes. Registry values are written encoded and checksummed,
' and each read must pass every check or it yields an empty string.
Imports System.Windows.Forms
Imports System.IO
Imports System.Math
Imports System.Drawing.Drawing2D

Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "initial and kludge"

    Dim Tree_txt As String = ""
    Dim anim_runningg As Integer = 0
    Dim hold_cmin_ANIM As Integer = 0
    Dim hold_cday_ANIM As Integer = 0
    Dim hold_cmonth_ANIM As Integer = 0
    Dim mouse_lock_typar As Integer = 0
    Dim houseop_text As String = ""
    Dim treeop_text As String = ""
    Dim targop_text As String = ""
    Dim show_sidebar_status_flag As Boolean = True
    Dim doing_resize As Boolean = False
    Dim doing_a_current_hatched_true_shadoww As Integer = -1
    Dim doing_a_current_hatched_trace_shadow As Integer = -1
    Dim load_dxf_filename As String = ""
    Dim backup_dbase_counter As Integer = 0
    ''' <summary>
    ''' While dolog is True, alfi adds text to logfile. Form1_Load turns it on at the start and off
    ''' again once the log has been written to disk.
    ''' </summary>
    Dim dolog As Boolean = False
    Dim logfile As String = ""
    ''' <summary>
    ''' hu_date is the latest date on record and is only moved forward by save_hu_date_reg. tm_date
    ''' adds up elapsed run time. st_date marks the start of the interval not yet added to tm_date.
    ''' </summary>
    Dim hu_date As System.DateTime = DateTime.Now
    Dim tm_date As System.DateTime = DateTime.Now
    Dim st_date As System.DateTime = DateTime.Now

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The checks run in order: busy analysis, then running map work, then database changes, then
    ''' field settings. The registry date is saved before any prompt, so it is written even if the
    ''' user later cancels the close.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ANAzzING Then
            e.Cancel = True
        Else
            If map_running Then
                e.Cancel = True
            Else
                save_hu_date_reg()
                If changez_database Then
                    If do_yesno_box("changes_db", "") Then
                    Else
                        ' If the user declines the database prompt, the close is cancelled and the
                        ' method returns before preferences are saved.
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                save_prefz()
                ' A Cancel answer in check_field_changes returns -1, which keeps the form open.
                If check_field_changes() < 0 Then
                    e.Cancel = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns 1 when there are no field-setting changes or when the user answers Yes or No. Yes
    ''' saves the templates first. Only Cancel returns -1.
    ''' </summary>
    Private Function check_field_changes() As Short
        Dim sm As MsgBoxResult
        If Not changez_field_settings Then
            Return 1
        End If
        tp = "You have made changes to the Field Settings which will be lost." & nl & nl
        tp = tp & "Select YES to update the USER Settings File." & nl & nl
        tp = tp & "Select NO to ignore the changes and Quit." & nl & nl
        sm = MsgBox(tp, MsgBoxStyle.YesNoCancel, "Field Settings")
        If sm = MsgBoxResult.Cancel Then Return -1
        If sm = MsgBoxResult.Yes Then
            save_system_templata()
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Each call appends one line, for example alfi(2, "On") adds "&gt;2:On". When logging is off,
    ''' the buffer is emptied at once, so nothing builds up outside the startup window.
    ''' </summary>
    Private Sub alfi(ByVal ik As Short, ByVal uh As String)
        logfile = logfile & ">" & ik & ":" & uh & nl
        If Not dolog Then logfile = ""
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim thw As Boolean = False
        LOCKBIT_make_lookup_table()
        Me.KeyPreview = True
        install_date = kate_to_str(DateTime.Now)
        set_system_opa_defaults()
        set_ana_default_kolars_and_range()
        set_system_col_defaults()
        set_layer_name_defaults()
        set_layer_col_defaults()
        ' Logging is active only from here until the log file is written near the end of this
        ' method.
        dolog = True
        logfile = ">" & nl
        alfi(1, "On")
        ss_image = My.Resources.sun_med
        set_snap_mode_button()
        symbol_drawFormat_cent = New StringFormat
        symbol_drawFormat_cent.Alignment = StringAlignment.Center
        symbol_drawFormat_cent.LineAlignment = StringAlignment.Center
        months(0) = "January" : months_dc(0) = 31
        months(1) = "February" : months_dc(1) = 28
        months(2) = "March" : months_dc(2) = 31
        months(3) = "April" : months_dc(3) = 30
        months(4) = "May" : months_dc(4) = 31
        months(5) = "June" : months_dc(5) = 30
        months(6) = "July" : months_dc(6) = 31
        months(7) = "August" : months_dc(7) = 31
        months(8) = "September" : months_dc(8) = 30
        months(9) = "October" : months_dc(9) = 31
        months(10) = "November" : months_dc(10) = 30
        months(11) = "December" : months_dc(11) = 31
        ' iv_combo must already hold at least six items, or this index throws.
        iv_combo.SelectedIndex = 5
        format_centre.Trimming = StringTrimming.EllipsisCharacter
        format_centre.Alignment = StringAlignment.Center
        format_centre.LineAlignment = StringAlignment.Center
        format_centre.FormatFlags = StringFormatFlags.NoWrap
        format_left.Trimming = StringTrimming.EllipsisCharacter
        format_left.Alignment = StringAlignment.Near
        format_left.LineAlignment = StringAlignment.Center
        format_left.FormatFlags = StringFormatFlags.NoWrap
        format_right.Trimming = StringTrimming.EllipsisCharacter
        format_right.Alignment = StringAlignment.Far
        format_right.LineAlignment = StringAlignment.Center
        format_right.FormatFlags = StringFormatFlags.NoWrap
        export_command_list(0) = "Add Field"
        export_command_list(1) = "Add Field in Brackets ( )"
        export_command_list(2) = "Add Field in Brackets [ ]"
        export_command_list(3) = "Insert Text"
        export_command_list(4) = "Add Field with text at start"
        export_command_list(5) = "Add Field with text at end"
        export_command_list(6) = "Add text to start of main Field"
        export_command_list(7) = "Add text to end of main Field"
        export_command_list(8) = "Only use text enclosed by brackets ( )"
        export_command_list(9) = "Ignore whole entry if No data present"
        alfi(2, "On")
        mpb.Dock = DockStyle.Fill
        mpb.BringToFront()
        in_out_pana.BringToFront()
        ' All the toolbar panels are placed at the same origin, so they share one slot. The menu
        ' panel is sized to one bar plus 2 pixels.
        mbar_rotate.Left = 0
        mbar_select.Left = 0
        mbar_circs.Left = 0
        mbar_multi1.Left = 0
        mbar_multi2.Left = 0
        mbar_cancel.Left = 0
        mbar_anim.Left = 0
        mbar_house.Left = 0
        mbar_area.Left = 0
        mbar_pt.Left = 0
        mbar_rotate.Top = 0
        mbar_cancel.Top = 0
        mbar_select.Top = 0
        mbar_circs.Top = 0
        mbar_multi1.Top = 0
        mbar_multi2.Top = 0
        mbar_anim.Top = 0
        mbar_house.Top = 0
        mbar_area.Top = 0
        mbar_pt.Top = 0
        menu_pana.Height = mbar_select.Height + 2
        map_info_lab.Width = 200
        map_info_lab.Top = mbar_select.Top
        map_info_lab.Left = mbar_select.Left + mbar_select.Width + 2
        ' Width is an Integer, so the halved value is rounded. For example, 801 / 2 = 400.5
        ' becomes 400 under VB's round-half-to-even.
        main_2_pana.Width = main_pana.Width / 2
        main_mod.screen_2_mode_window1_width = main_pana.Width / 2
        update_map_menus()
        set_screen_layoutt(1)
        zoom_targ_rect.X = 1
        zoom_targ_rect.Y = 1
        zoom_targ_rect.Width = 160
        zoom_targ_rect.Height = 160
        zoom_sorse_rect.X = 0
        zoom_sorse_rect.Y = 0
        zoom_sorse_rect.Width = 160
        zoom_sorse_rect.Height = 160
        setITup()
        ReseTT()
        alfi(6, "On")
        load_prefz()
        force_screen_layout_width()
        alfi(71, "On")
        ' install_date was just set to today. The day count can only exceed 10 if load_prefz
        ' replaced it with an earlier value.
        If get_days_after_install() > 10 Then kate_unlokk_p2 = False
        alfi(7, "On")
        ' A saved path that no longer exists is cleared, which sends the code through the
        ' workspace setup below.
        If Not system_work_path = "" Then
            If Not Directory.Exists(system_work_path) Then
                system_work_path = ""
            End If
        End If
        Dim ch As String
        If system_work_path = "" Then
            Dim yn As MsgBoxResult
            alfi(7, "system_work_path NOT found")
            yn = MsgBox("AllaVexow R4 requires a work folder" & nl & "Select yes to automatically create in Documents or NO to define target folder", MsgBoxStyle.YesNo)
            ' No opens a folder picker. An empty choice or a missing folder closes the form and
            ' stops loading. Yes uses the Documents folder.
            If yn = vbNo Then
                ch = set_a_folderr("", "Set Workspace Folder")
                If ch = "" Then
                    Me.Close()
                    alfi(8, "QR: Fail")
                    Exit Sub
                End If
                If Not Directory.Exists(ch) Then
                    do_a_message(5, 0, "", True)
                    system_work_path = ""
                    alfi(9, "QB: Fail")
                    Me.Close()
                    Exit Sub
                End If
                ' The workspace is always created as its own subfolder inside the chosen location,
                ' not in the chosen folder itself.
                system_work_path = Path.Combine(ch, "Allavexow_Work_Space")
            Else
                system_work_path = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "Allavexow_Work_Space")
            End If
            alfi(10, "On")
            ' The scan folder and both CAD export paths are set only here, when a new workspace is
            ' created.
            Directory.CreateDirectory(system_work_path)
            Directory.CreateDirectory(system_work_path & "\Demo_Files")
            Directory.CreateDirectory(system_work_path & "\Active")
            Directory.CreateDirectory(system_work_path & "\Active\Scans")
            current_dump_folder_pathh = system_work_path & "\Active\Scans"
            Directory.CreateDirectory(system_work_path & "\System")
            Directory.CreateDirectory(system_work_path & "\CAD_Export")
            alfi(11, "On")
            export_arborcad_dxf_patha = get_default_autocad_dxf_path()
            export_arborcad_script_patha = get_default_autocad_script_path()
        End If
        ' The Animation folder is checked on every start, so workspaces created earlier also get
        ' it.
        If Not Directory.Exists(system_work_path & "\Active\Animation") Then
            Directory.CreateDirectory(system_work_path & "\Active\Animation")
        End If
        alfi(8, "SWP: " & system_work_path)
        alfi(8, "STP: " & Application.StartupPath)
        ' Because overwrite is True, the system and demo folders are refreshed from the install
        ' folder on every start, replacing workspace copies. A missing source folder sets thw for
        ' the warning shown later.
        If Directory.Exists(Application.StartupPath & "\SYSFILES") Then
            My.Computer.FileSystem.CopyDirectory(Application.StartupPath & "\SYSFILES", system_work_path & "\System", True)
        Else
            alfi(10, "FAIL on copy SYSFILES: DIR not found: " & Application.StartupPath & "\SYSFILES")
            thw = True
        End If
        If Directory.Exists(Application.StartupPath & "\RSCFILES") Then
            My.Computer.FileSystem.CopyDirectory(Application.StartupPath & "\RSCFILES", system_work_path & "\Demo_Files", True)
        Else
            alfi(10, "FAIL on copy RSCFILES: DIR not found: " & Application.StartupPath & "\RSCFILES")
            thw = True
        End If
        ' Each of these files is copied into Active only when it is absent there, so copies
        ' already in Active are kept. A missing System copy sets thw.
        If Not File.Exists(system_work_path & "\Active\text_export_filters.axr") Then
            If File.Exists(system_work_path & "\System\text_export_filters.axr") Then
                File.Copy(system_work_path & "\System\text_export_filters.axr", system_work_path & "\Active\text_export_filters.axr")
            Else
                alfi(10, "FAIL on copy text_export_filters.axr: File not found: ")
                thw = True
            End If
        End If
        If Not File.Exists(system_work_path & "\Active\text_import_filters.axr") Then
            If File.Exists(system_work_path & "\System\text_import_filters.axr") Then
                File.Copy(system_work_path & "\System\text_import_filters.axr", system_work_path & "\Active\text_import_filters.axr")
            Else
                alfi(10, "FAIL on copy text_import_filters.axr: File not found: ")
                thw = True
            End If
        End If
        If Not File.Exists(system_work_path & "\Active\arbshad_loc_uk.txt") Then
            If File.Exists(system_work_path & "\System\arbshad_loc_uk.txt") Then
                File.Copy(system_work_path & "\System\arbshad_loc_uk.txt", system_work_path & "\Active\arbshad_loc_uk.txt")
            Else
                alfi(10, "FAIL on copy arbshad_loc_uk.txt: File not found: ")
                thw = True
            End If
        End If
        If Not File.Exists(system_work_path & "\Active\arbshad_loc_na.txt") Then
            If File.Exists(system_work_path & "\System\arbshad_loc_na.txt") Then
                File.Copy(system_work_path & "\System\arbshad_loc_na.txt", system_work_path & "\Active\arbshad_loc_na.txt")
            Else
                alfi(10, "FAIL on copy arbshad_loc_na.txt: File not found: ")
                thw = True
            End If
        End If
        If Not File.Exists(system_work_path & "\Active\arbshad_loc_eu.txt") Then
            If File.Exists(system_work_path & "\System\arbshad_loc_eu.txt") Then
                File.Copy(system_work_path & "\System\arbshad_loc_eu.txt", system_work_path & "\Active\arbshad_loc_eu.txt")
            Else
                alfi(10, "FAIL on copy arbshad_loc_eu.txt: File not found: ")
                thw = True
            End If
        End If
        alfi(12, "On")
        adjust_resize_layout()
        loadup_cb_combox()
        loadup_Pcb_comboxxx()
        loadup_PTcb_comboxx()
        loadup_Hcb_combox()
        ' These display-suppression flags are cleared before sset_cbmode_to_index so the combo
        ' change updates the map and list views.
        ignore_dsp_map_edit_list = False
        ignore_dsp_list_screen = False
        ignore_dsp_map_screen = False
        sset_cbmode_to_index(current_index, False, False)
        alfi(3, "On")
        ' Characters 1–3 of the record are read as the stored date and characters 4–8 as the
        ' stored time value, the same split that load_hud_reg validates.
        ch = chk_hu_date_key()
        If Not ch = "" Then
            alfi(4, "Su/R - Ok")
            hu_date = str_to_kate(Mid(ch, 1, 3))
            tm_date = str_to_kate_hs(Mid(ch, 4, 5))
        Else
            alfi(5, "Su/R - Fail")
        End If
        load_chk_ukf(True)
        alfi(13, "On")
        logfile = logfile & nl & ">" & nl & nl & getsyst_stat()
        ' Any previous log is deleted first, so the file holds only this start's log. Writing is
        ' skipped if create_sw fails, and logging is switched off either way.
        tp = system_work_path & "\System\log.axr"
        If File.Exists(tp) Then File.Delete(tp)
        If create_sw(tp) Then
            sw.Write(logfile)
            sw.Close()
        End If
        logfile = ""
        dolog = False
        ' The warning comes after the log is written, so the failure lines recorded by alfi are
        ' already in the file the message points to.
        If thw Then
            MsgBox("Installation file(s) have failed to transfer. Contact vendor with a copy of the log file (found inside the workspace/system folder).", MsgBoxStyle.Critical, "Error")
        End If
        set_bst()
        load_system_templata()
        save_prefz()
        chk_expiry_message()
        ' gp_return is preset to -1, so if the start dialog leaves it unchanged, process_io_screen
        ' receives -1.
        gp_return = -1
        Dim io As New start_io
        io.ShowDialog()
        process_io_screen(gp_return)
        disp_screens(True, True)
    End Sub

    Private Sub chk_expiry_message()
        ' Any runtime error, including a registry failure, jumps to err_exit and ends the method
        ' without a message.
        On Error GoTo err_exit
        Dim td As Integer = get_days_remainingg()
        ' A negative count covers both the no-unlock case and an expiry date already passed.
        If td < 0 Then ' demo mode
            MsgBox("No valid unlock key found." & nl & nl & "Save, export and automatic backup functions are disabled. " & nl & nl & "It is recommended that the program is NOT used for professional work in this state.", MsgBoxStyle.Information, "DEMONSTRATION MODE")
            Exit Sub
        End If
        Dim shfr As Boolean = False
        Dim res
        ' With more than 21 days left, all three reminder flags are reset to "-" so the windows
        ' below can fire again later.
        If td > 21 Then
            My.Computer.Registry.SetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMtkiec‚:"), "dayz7", "-")
            My.Computer.Registry.SetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMtkiec‚:"), "dayz14", "-")
            My.Computer.Registry.SetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMtkiec‚:"), "dayz21", "-")
            Exit Sub
        End If
        ' The windows 15–21, 8–14 and 4–7 days each show the reminder once: the flag is set to "x"
        ' after the first time. For example, with td = 10 and dayz14 not "x", the message shows;
        ' on later starts within that window it does not.
        If td < 22 And td > 14 Then
            tp = ""
            res = My.Computer.Registry.GetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMtkiec‚:"), "dayz21", Nothing)
            If Not res = Nothing Then tp = CStr(res)
            If Not tp = "x" Then shfr = True
            My.Computer.Registry.SetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMtkiec‚:"), "dayz21", "x")
        End If
        If td < 15 And td > 7 Then
            tp = ""
            res = My.Computer.Registry.GetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMtkiec‚:"), "dayz14", Nothing)
            If Not res = Nothing Then tp = CStr(res)
            If Not tp = "x" Then shfr = True
            My.Computer.Registry.SetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMtkiec‚:"), "dayz14", "x")
        End If
        If td < 8 And td > 3 Then
            tp = ""
            res = My.Computer.Registry.GetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMtkiec‚:"), "dayz7", Nothing)
            If Not res = Nothing Then tp = CStr(res)
            If Not tp = "x" Then shfr = True
            My.Computer.Registry.SetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMtkiec‚:"), "dayz7", "x")
        End If
        ' From 0 to 3 days left, the reminder is shown on every start regardless of the flags.
        If td >= 0 And td < 4 Then shfr = True
        If shfr Then
            ' td = 1 gives "1 day", td = 2 gives "2 days", and td = 0 replaces the text with
            ' "expires today".
            tp = "Your Subscription expires in " & td & " day"
            If td > 1 Then tp = tp & "s"
            If td = 0 Then tp = "Your Subscription expires today"
            MsgBox(tp & "!" & nl & nl & "To renew please visit the website at www.canopy-tools.example", MsgBoxStyle.Information, "Subscription Reminder")
        End If
        Exit Sub
err_exit:
    End Sub

    ''' <summary>
    ''' Returns -1 when not unlocked. Otherwise it parses characters 10–12 of kate as the expiry
    ''' date and subtracts date parts only, so time of day is ignored: an expiry tomorrow gives 1.
    ''' </summary>
    Friend Function get_days_remainingg() As Integer
        If Not kate_unlokk Then Return -1
        Dim te As DateTime = str_to_kate(Mid(kate, 10, 3))
        Dim tx As DateTime = DateTime.Now
        Return CInt((te.Date - tx.Date).Days)
    End Function

    ''' <summary>
    ''' The subtraction runs in the opposite order from get_days_remainingg, so an install date in
    ''' the past gives a positive count.
    ''' </summary>
    Friend Function get_days_after_install() As Integer
        Dim te As DateTime = str_to_kate(install_date)
        Dim tx As DateTime = DateTime.Now
        Return CInt((tx.Date - te.Date).Days)
    End Function

    Friend Sub save_hu_date_reg()
        ' Called first so a missing or invalid registry record is rebuilt before hu_date is
        ' compared and updated.
        chk_hu_date_key()
        Dim ti As System.DateTime = New DateTime(2014, 9, 4, 0, 0, 0, 0)
        ' hu_date moves to now only if the clock is not behind it. Otherwise ti keeps its fixed
        ' default and hu_date stays unchanged.
        If (System.DateTime.Compare(System.DateTime.Now, hu_date) >= 0) Then
            ' valid date
            ti = DateTime.Now
            hu_date = ti
        End If
        Dim sf As String = kate_to_str(ti)
        ' The elapsed time since st_date is added to tm_date and st_date is reset, so no interval
        ' is counted twice. For example, st_date 09:00 and a call at 09:30 adds 30 minutes.
        Dim th As Long = DateTime.Now.Ticks - st_date.Ticks
        tm_date = New DateTime(tm_date.Ticks + th)
        st_date = DateTime.Now
        sf = sf & kate_hs_to_str(tm_date) & "K4"
        ' The record is encoded with encrii and then wrapped by heksum. The readers undo this in
        ' reverse order with getheksum and then decri.
        sf = encrii(0, sf)
        sf = heksum(sf)
        send_hu_reg(sf)
    End Sub

    Friend Sub send_hu_reg(ByVal fq As String)
        ' send_hu_reg, send_uk_reg and send_randy all write to the same key and differ only in the
        ' value name.
        My.Computer.Registry.SetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMTt`rwij<"), dec_ts("ZUO`W]I"), fq)
    End Sub

    Friend Sub send_uk_reg(ByVal fq As String)
        My.Computer.Registry.SetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMTt`rwij<"), dec_ts("ZUO`W]P"), fq)
    End Sub

    Private Function chk_hu_date_key() As String
        Dim res As String
        res = load_hud_reg()
        ' If the record fails any check, the other value is cleared and load_chk_ukf(False) runs.
        ' A new record built from the current date and time is then written directly through
        ' send_hu_reg and returned.
        If res = "" Then
            alfi(14, "LR: Fail")
            send_uk_reg("")
            load_chk_ukf(False)
            res = kate_to_str(DateTime.Now) & kate_hs_to_str(DateTime.Now) & "AM"
            send_hu_reg(res)
        Else
            alfi(15, "LR: Ok")
        End If
        Return res
    End Function

    Friend Sub send_randy(ByVal fq As String)
        ' A fixed suffix is added before encoding, then the same encrii and heksum steps used for
        ' the date record are applied.
        fq = fq & "3F722K4"
        fq = encrii(0, fq)
        fq = heksum(fq)
        My.Computer.Registry.SetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMTt`rwij<"), _
                                      dec_ts("ZUO`aCE"), fq)
    End Sub

    Private Function load_randyy() As String
        Dim res
        res = Nothing
        res = My.Computer.Registry.GetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMTt`rwij<"), _
                                            dec_ts("ZUO`aCE"), Nothing)
        ' Each stage returns an empty string on failure: a missing or empty value, a failed
        ' checksum, a failed decode, or a result that is not exactly 10 characters long.
        If res Is Nothing Then Return ""
        If res = "" Then Return ""
        res = getheksum(res)
        If res = "" Then Return ""
        res = decri(0, res)
        If res = "" Then Return ""
        If Len(res) <> 10 Then Return ""
        Return res
    End Function

    Private Function load_hud_reg() As String
        Dim res
        res = Nothing
        res = My.Computer.Registry.GetValue(dec_ts("KSP^hRXWTGSbcdXHW^_ruz{hsgaMTt`rwij<"), _
                                            dec_ts("ZUO`W]I"), Nothing)
        If res Is Nothing Then Return ""
        If res = "" Then Return ""
        res = getheksum(res)
        If res = "" Then Return ""
        res = decri(0, res)
        If res = "" Then Return ""
        If Len(res) <> 10 Then Return ""
        ' Unlike load_randyy, this reader also requires the date and time parts to pass their own
        ' validation.
        If Not chk_err_date(Mid(res, 1, 3)) Then Return ""
        If Not chk_err_date_hs(Mid(res, 4, 5)) Then Return ""
        Return res
    End Function

    ''' <summary>
    ''' Removes entries with empty names while keeping the order. For example, names "a", "", "b"
    ''' become "a", "b" and the count becomes 2. Slots past the new count keep their old contents.
    ''' </summary>
    Private Sub restak_unpack_array()
        If unpack_data_count = 0 Then Exit Sub
        Dim tbu(unpack_data_count) As String
        Dim tbd(unpack_data_count) As String
        Dim j As Integer = 0
        Dim i As Integer
        For i = 0 To unpack_data_count - 1 Step 1
            If Not unpack_data_name(i) = "" Then
                tbu(j) = unpack_data_name(i)
                tbd(j) = unpack_data_data(i)
                j += 1
            End If
        Next
        unpack_data_count = j
        If unpack_data_count = 0 Then Exit Sub
        For i = 0 To unpack_data_count - 1 Step 1
            unpack_data_name(i) = tbu(i)
            unpack_data_data(i) = tbd(i)
        Next
    End Sub

    Private Function set_clear_scrnm() As Boolean
        ' Returns False without touching the existing bitmap when the form is minimized or the
        ' picture box is 30 pixels or smaller in either direction.
        If WindowState = FormWindowState.Minimized Then Return False
        If mpb.Width <= 30 Then Return False
        If mpb.Height <= 30 Then Return False
        m_bit_height = mpb.Height
        m_bit_width = mpb.Width
        ' The old bitmap and its graphics are disposed before being replaced, because a new pair
        ' is created each time the screen is cleared.
        If Not m_bit Is Nothing Then m_bit.Dispose()
        If Not m_gra Is Nothing Then m_gra.Dispose()
        m_bit = New Bitmap(m_bit_width, m_bit_height)
        m_gra = Graphics.FromImage(m_bit)
        screen_width_halff = m_bit_width / 2
        screen_height_halff = m_bit_height / 2
        mpb.Image = m_bit
        m_gra.Clear(Color.White)
        Return True
    End Function

    Private Function get_error_list() As String
        ' Only fields whose error code is 0 or greater are listed, one line each as the grid
        ' title, ":- " and the error description. No errors gives an empty string.
        If fields_count = 0 Then Return ""
        Dim il As Integer
        Dim fd As String = ""
        For il = 0 To fields_count - 1 Step 1
            If Not fields_data_error(il) < 0 Then
                fd = fd & fields_gridtitle(il) & ":- " & error_desc(fields_data_error(il)) & nl
            End If
        Next
        Return fd
    End Function

    ''' <summary>
    ''' Orange marks the button as highlighted, and white restores the normal state.
    ''' </summary>
    Private Sub do_highlight(ByVal vc As Button, ByVal vcf As Boolean)
        If vcf Then
            vc.BackColor = Color.Orange
        Else
            vc.BackColor = Color.White
        End If
    End Sub
#End Region

End Class
End Namespace
