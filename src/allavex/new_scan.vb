' Configures a batch scan in a dialog: the shared scan settings are loaded into the controls, the
' user picks area and point targets, houses, trees, month and hour ranges, scan rate and file-name
' parts, and validation reruns after most control changes. process_for_actiom checks the choices
' and writes the chosen targets, houses, trees, times and rate back into shared variables. It then
' builds one output file name per target with make_fnamee, which reads those same shared values
' and so must run after them. Load holds validation off through ignore_for_load until the controls
' are filled. The start button revalidates with message boxes, saves the name-part and combo
' choices, sets newscan_return and closes; the cancel button closes with newscan_return False.
Namespace allavex
Public Class new_scan
    ''' <summary>
    ''' Starts True so the CheckedChanged and SelectedIndexChanged handlers fired while the designer
    ''' and Load set up controls make process_for_actiom return -1 at once; Load clears it only
    ''' after the target list is filled.
    ''' </summary>
    Dim ignore_for_load As Boolean = True
    ''' <summary>
    ''' Result read by the caller after the form closes: True only after a successful start, and
    ''' False when cancelled or when the form is closed any other way on a new instance.
    ''' </summary>
    Friend newscan_return As Boolean = False
    Private Sub ss_but_Click(sender As Object, e As EventArgs) Handles ss_but.Click
        Dim i As Short
        ' Runs validation with message boxes shown, so it stops at the first failure; any negative
        ' code keeps the dialog open and saves nothing.
        i = process_for_actiom(True)
        If i < 0 Then Exit Sub
        ' Saves the file-name-part checkboxes and raw combo indexes to shared variables so the
        ' next opening of the dialog can restore them.
        newSCAN_trees_INC = inc_t_cb.Checked
        newSCAN_scan_INC = inc_sr_cb.Checked
        newSCAN_time_INC = inc_ti_cb.Checked
        newSCAN_month_INC = inc_mo_cb.Checked
        newSCAN_time_start = start_time_cb.SelectedIndex
        newSCAN_time_end = end_time_cb.SelectedIndex
        newSCAN_months_start = start_month_cb.SelectedIndex
        newSCAN_months_end = end_month_cb.SelectedIndex
        newscan_return = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns 0 when ready or a negative code (-2, -3, -4, -9, -22, -23, -24). With
    ''' show_error_messages True it returns at the first failure after a message box. With it False
    ''' it keeps checking and appends every message to er_tb, so the code returned is the last one
    ''' set. Along the way it fills the shared target, house and tree arrays and counts.
    ''' </summary>
    Private Function process_for_actiom(show_error_messages As Boolean) As Short
        Dim i As Integer
        '*****************************************************************
        If ignore_for_load Then Return -1
        '*****************************************************************
        'above condition is in case this is called by the set on load routine, to check the state of things
        Dim scan_error_code As Short
        scan_error_code = 0
        op_tb.Text = ""
        er_tb.Text = ""
        er_tb.ForeColor = Color.Red
        '*****************************************************************
        If scan_name_tb.Text = "" Then
            tp = "Batch name not defined."
            ' Messages are joined with nl so several failures from a silent run stack as separate
            ' lines in er_tb.
            If er_tb.Text <> "" Then er_tb.Text = er_tb.Text & nl
            scan_error_code = -4
            er_tb.Text = er_tb.Text & tp
            If show_error_messages Then
                MsgBox(tp, +MsgBoxStyle.Critical, "Can not scan!")
                Return scan_error_code
            End If
        End If
        If Not chk_text_legall(True, True, scan_name_tb.Text) Then
            tp = "Batch name illegal."
            If er_tb.Text <> "" Then er_tb.Text = er_tb.Text & nl
            scan_error_code = -4
            er_tb.Text = er_tb.Text & tp
            If show_error_messages Then
                MsgBox(tp, +MsgBoxStyle.Critical, "Can not scan!")
                Return scan_error_code
            End If
        End If
        '*****************************************************************
        scan_target_count = 0
        ReDim scan_target_indexx(1)
        ReDim scan_target_type(1)
        ' ReDim gives an upper bound of Items.Count, which is one more slot than the list has, so
        ' the arrays hold every item even if all are checked.
        ReDim scan_target_type(targ_clb.Items.Count)
        ReDim scan_target_indexx(targ_clb.Items.Count)
        ReDim scan_target_filename(targ_clb.Items.Count)
        Dim list_index As Short
        Dim illegal_count As Integer = 0
        list_index = 0
        ' Area items come first, and list_index counts only "A" items, so it indexes areas_namea.
        ' areas_legall(i) uses the list position, which equals list_index only because
        ' loadup_targ_clb adds all areas before any point.
        For i = 0 To targ_clb.Items.Count - 1
            If Mid(targ_clb.Items(i), 1, 1) = "A" Then
                If targ_clb.GetItemChecked(i) = True Then
                    ' A checked illegal area is counted but never added as a target, so the target
                    ' arrays hold legal areas only.
                    If areas_legall(i) < 0 Then
                        illegal_count += 1
                    Else
                        scan_target_filename(scan_target_count) = ""
                        scan_target_type(scan_target_count) = 0
                        scan_target_indexx(scan_target_count) = list_index
                        scan_target_count += 1
                    End If
                End If
                list_index += 1
            End If
        Next
        If illegal_count <> 0 Then
            scan_error_code = -2
            If er_tb.Text <> "" Then er_tb.Text = er_tb.Text & nl
            tp = "A selected target is not legal."
            er_tb.Text = er_tb.Text & tp
            If show_error_messages Then
                MsgBox(tp, +MsgBoxStyle.Critical, "Can not scan!")
                Return scan_error_code
            End If
        End If
        ' Points are appended after the areas with type 1, and list_index restarts so it indexes
        ' pt_namea. Example: with items A1, A2, P1, P2 and A2 and P2 checked, the targets are
        ' (type 0, index 1) and (type 1, index 1).
        list_index = 0
        For i = 0 To targ_clb.Items.Count - 1
            If Mid(targ_clb.Items(i), 1, 1) = "P" Then
                If targ_clb.GetItemChecked(i) = True Then
                    scan_target_type(scan_target_count) = 1
                    scan_target_filename(scan_target_count) = ""
                    scan_target_indexx(scan_target_count) = list_index
                    scan_target_count += 1
                End If
                list_index += 1
            End If
        Next
        '*****************************************************************
        If scan_target_count = 0 Then
            scan_error_code = -3
            If er_tb.Text <> "" Then er_tb.Text = er_tb.Text & nl
            tp = "No target points have been selected."
            er_tb.Text = er_tb.Text & tp
            If show_error_messages Then
                MsgBox(tp, +MsgBoxStyle.Critical, "Can not scan!")
                Return scan_error_code
            End If
        End If
        '*****************************************************************
        scan_house_count = 0
        ReDim scan_house_index(0)
        ' With neither house option checked, house selection is skipped and scan_house_count stays
        ' 0.
        If Not house_ct_rb.Checked And Not house_at_rb.Checked Then GoTo skip
        scan_current_house = False
        If house_ct_rb.Checked Then scan_current_house = True
        If scan_current_house Then
            If houses_current < 0 Then
                scan_error_code = -22
                If er_tb.Text <> "" Then er_tb.Text = er_tb.Text & nl
                tp = "No current house is active."
                er_tb.Text = er_tb.Text & tp
                If show_error_messages Then
                    MsgBox(tp, +MsgBoxStyle.Critical, "Can not scan!")
                    Return scan_error_code
                End If
                ' In a silent run the failure leaves scan_house_count at 0, so the later "No tree
                ' or house" check can add a second message.
                GoTo skip
            End If
            ReDim scan_house_index(0)
            scan_house_index(scan_house_count) = houses_current
            scan_house_count = 1
        Else
            ReDim scan_house_index(houses_count)
            For i = 0 To houses_count - 1
                scan_house_index(scan_house_count) = i
                scan_house_count += 1
            Next
        End If
skip:
        '*****************************************************************
        scan_tree_count = 0
        ReDim scan_tree_index(0)
        If Not tree_ct_rb.Checked And Not tree_at_rb.Checked Then GoTo skip1
        scan_current_treee = False
        If tree_ct_rb.Checked Then scan_current_treee = True
        If scan_current_treee Then
            If current_index < 0 Then
                scan_error_code = -22
                If er_tb.Text <> "" Then er_tb.Text = er_tb.Text & nl
                tp = "No current tree is active."
                er_tb.Text = er_tb.Text & tp
                If show_error_messages Then
                    MsgBox(tp, +MsgBoxStyle.Critical, "Can not scan!")
                    Return scan_error_code
                End If
                GoTo skip1
            End If
            ' setup_tree_datar must run before tree_data_loadedd is read for the current tree.
            setup_tree_datar(current_index)
            If Not tree_data_loadedd(current_index) Then
                scan_error_code = -23
                If er_tb.Text <> "" Then er_tb.Text = er_tb.Text & nl
                tp = "Current tree is disabled or has an Error."
                er_tb.Text = er_tb.Text & tp
                If show_error_messages Then
                    MsgBox(tp, +MsgBoxStyle.Critical, "Can not scan!")
                    Return scan_error_code
                End If
            End If
            ReDim scan_tree_index(0)
            scan_tree_index(scan_tree_count) = current_index
            scan_tree_count = 1
        Else
            ReDim scan_tree_index(data_count)
            For i = 0 To data_count - 1
                ' unpack_data_linea sets unpack_svr_disabledd for that data line, and disabled
                ' trees are left out of scan_tree_index.
                unpack_data_linea(data(i))
                If unpack_svr_disabledd Then GoTo tsb
                scan_tree_index(scan_tree_count) = i
                scan_tree_count += 1
tsb:
            Next
        End If
skip1:
        '*****************************************************************
        If scan_tree_count = 0 And scan_house_count = 0 Then
            scan_error_code = -23
            If er_tb.Text <> "" Then er_tb.Text = er_tb.Text & nl
            tp = "No tree or house is selected!"
            er_tb.Text = er_tb.Text & tp
            If show_error_messages Then
                MsgBox(tp, +MsgBoxStyle.Critical, "Can not scan!")
                Return scan_error_code
            End If
        End If
        '**************************** combos box tests and setups *************************
        If scan_error_code < 0 Then Return scan_error_code
        ' Val reads the leading number of the combo text, so empty text gives 0. Start text "6"
        ' gives 360 minutes, and end text "5" gives (12+5)*60 = 1020, so the end combo is read as
        ' a PM hour.
        i = CInt(Val(start_time_cb.Text))
        start_time = i * 60
        i = CInt(Val(end_time_cb.Text))
        end_time = (12 + i) * 60
        '**********************Calculated minutes of day here. 24 hour format. 0 to 1440 ******
        start_month = start_month_cb.SelectedIndex
        end_month = end_month_cb.SelectedIndex
        ' Equal start and end months pass; only a missing start or a start later than the end
        ' fails.
        If start_month < 0 Or start_month > end_month Then
            scan_error_code = -24
            If er_tb.Text <> "" Then er_tb.Text = er_tb.Text & nl
            tp = "End month must be higher than start month."
            er_tb.Text = er_tb.Text & tp
            If show_error_messages Then
                MsgBox(tp, +MsgBoxStyle.Critical, "Can not scan!")
                Return scan_error_code
            End If
        End If
        '*****************************************************************
        If scan_error_code < 0 Then Return scan_error_code
        '*****************************************************************
        scan_with_local_time = True
        ' Local time is the default, and solar time is used only when t_st_rb is checked.
        If t_st_rb.Checked Then scan_with_local_time = False
        '*****************************************************************
        scan_rate = 5
        If sr_15_rb.Checked Then scan_rate = 15
        If sr_30_rb.Checked Then scan_rate = 30
        If sr_60_rb.Checked Then scan_rate = 60
        '*****************************************************************
        scan_batch_name = Trim(scan_name_tb.Text)
        ' make_fnamee reads start_month, end_month, start_time, end_time, scan_rate and
        ' scan_batch_name, so it must run after they are set above.
        For i = 0 To scan_target_count - 1
            scan_target_filename(i) = make_fnamee(scan_target_indexx(i), scan_target_type(i))
            tp = current_dump_folder_pathh & "\"
            tp = tp & scan_target_filename(i)
            ' Checks the file as dump folder\name.ssf. A collision returns -9 even in a silent
            ' run, so only the first clash is reported.
            If IO.File.Exists(tp & ".ssf") Then
                scan_error_code = -9
                If er_tb.Text <> "" Then er_tb.Text = er_tb.Text & nl
                tp = "Generated File name already exists!" & nl & "Change batch name or delete file in scan folder."
                er_tb.Text = er_tb.Text & tp
                If show_error_messages Then
                    MsgBox(tp, +MsgBoxStyle.Critical, "Can not scan!")
                End If
                Return scan_error_code
            End If
        Next
        ' Lists the generated file names one per line in op_tb so the user sees them before
        ' starting.
        For i = 0 To scan_target_count - 1
            If i <> 0 Then op_tb.Text = op_tb.Text & nl
            op_tb.Text = op_tb.Text & scan_target_filename(i)
        Next
        er_tb.ForeColor = Color.Green
        tp = "READY TO SCAN" & nl & (scan_target_count) & " files will be created"
        er_tb.Text = er_tb.Text & tp
        Return 0
    End Function
    ''' <summary>
    ''' Area entries are labelled "A&lt;n&gt;" and point entries "P&lt;n&gt;", with n counted from
    ''' 1. process_for_actiom relies on that first letter and on areas coming before points.
    ''' </summary>
    Private Sub loadup_targ_clb()
        Dim i As Integer
        targ_clb.Items.Clear()
        If areas_countt <> 0 Then
            For i = 0 To areas_countt - 1
                tp = ("A" & (i + 1)) & " - " & areas_namea(i)
                If areas_legall(i) < 0 Then tp = tp & "  ILLEGAL"
                If areas_current = i Then tp = tp & "  CURRENT"
                targ_clb.Items.Add(tp, False)
            Next i
        End If
        If pt_count <> 0 Then
            For i = 0 To pt_count - 1
                tp = ("P" & (i + 1)) & " - " & pt_namea(i)
                If pt_current = i Then tp = tp & "  CURRENT"
                targ_clb.Items.Add(tp, False)
            Next i
        End If
    End Sub
    ''' <summary>
    ''' Copies shared settings into the controls while ignore_for_load blocks validation, then shows
    ''' tree and house counts, fills the target list, and finally runs one silent validation.
    ''' </summary>
    Private Sub new_scan_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer
        ignore_for_load = True
        inc_t_cb.Checked = newSCAN_trees_INC
        inc_sr_cb.Checked = newSCAN_scan_INC
        inc_ti_cb.Checked = newSCAN_time_INC
        inc_mo_cb.Checked = newSCAN_month_INC
        '*************************************************************************************************
        house_ct_rb.Checked = False
        house_at_rb.Checked = False
        ' Sets exactly one of the two house options, so the house selection step is never skipped
        ' on a freshly loaded form.
        If scan_current_house Then house_ct_rb.Checked = True Else house_at_rb.Checked = True
        '*************************************************************************************************
        tree_ct_rb.Checked = False
        tree_at_rb.Checked = False
        If scan_current_treee Then tree_ct_rb.Checked = True Else tree_at_rb.Checked = True
        '*************************************************************************************************
        sr_5_rb.Checked = False
        sr_15_rb.Checked = False
        sr_30_rb.Checked = False
        sr_60_rb.Checked = False
        ' If scan_rate holds any other value, no rate button is checked and validation falls back
        ' to 5.
        If scan_rate = 5 Then sr_5_rb.Checked = True
        If scan_rate = 15 Then sr_15_rb.Checked = True
        If scan_rate = 30 Then sr_30_rb.Checked = True
        If scan_rate = 60 Then sr_60_rb.Checked = True
        '*************Set up start and end time comboboxes**********************************************
        If start_time >= 0 And end_time >= 0 Then
            ' Reverses the conversion in process_for_actiom by assuming start item i reads as hour
            ' i+2 and end item i as PM hour i+2. Example: start_time 360 gives 6-2 = index 4, and
            ' end_time 1020 gives 17-14 = index 3. Values outside 0 to 8 leave the combo
            ' unchanged.
            i = CInt(start_time / 60)
            i = i - 2
            If i >= 0 And i <= 8 Then start_time_cb.SelectedIndex = i
            i = CInt(end_time / 60)
            i = i - 14
            If i >= 0 And i <= 8 Then end_time_cb.SelectedIndex = i
        End If
        '*************Set up start and end month comboboxes*********************************
        If start_month >= 0 And end_month >= 0 Then
            ' Stored months are applied without a range check, and negative values leave both
            ' combos unselected.
            start_month_cb.SelectedIndex = start_month
            end_month_cb.SelectedIndex = end_month
        End If
        '*************set batch name*********************************
        scan_name_tb.Text = scan_batch_name
        '*************set button for solar or local time
        t_lt_rb.Checked = False
        t_st_rb.Checked = False
        If scan_with_local_time Then t_lt_rb.Checked = True Else t_st_rb.Checked = True
        '*************
        Dim numerrf As Integer = 0
        Dim numdef As Integer = 0
        Dim numcatf As Integer = 0
        ' Each tree is counted once, by priority: disabled, then a nonzero category flag, then
        ' field errors. The scannable count is the total minus all three.
        For i = 0 To data_count - 1
            ' update_fields_userdata fills the fields_* values read just below for tree i.
            update_fields_userdata(i, 1, False)
            If fields_svr_disabledd Then numdef += 1 : GoTo sc1
            If tree_data_catt_nsgggg(i) <> 0 Then numcatf += 1 : GoTo sc1
            If fields_data_errors_countt <> 0 Then numerrf += 1 : GoTo sc1
sc1:
        Next
        ns_tot_lab.Text = data_count
        ns_err_lab.Text = numerrf
        ns_dis_lab.Text = numdef
        ns_cat_lab.Text = numcatf
        ns_scan_lab.Text = data_count - (numerrf + numdef + numcatf)
        '**********************************************************************
        numerrf = 0
        If houses_count <> 0 Then
            ' update_house_stats refreshes houses_legall before the illegal houses are counted.
            update_house_stats()
            For i = 0 To houses_count - 1
                If houses_legall(i) < 0 Then numerrf += 1
            Next
        End If
        Hns_tot_lab.Text = houses_count
        Hns_err_lab.Text = numerrf
        Hns_scan_lab.Text = houses_count - numerrf

        '************************************************************************
        update_dump_labb(dump_lab, 66)
        ' The order matters: fill the list, clear the flag, then validate. Otherwise validation
        ' would see an empty target list or be skipped.
        loadup_targ_clb()
        ignore_for_load = False
        process_for_actiom(False)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        newscan_return = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unchecks every target. Each SetItemChecked queues a deferred validation through ItemCheck,
    ''' and the direct call updates the boxes right away.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim i As Integer
        If targ_clb.Items.Count = 0 Then Exit Sub
        For i = 0 To targ_clb.Items.Count - 1
            targ_clb.SetItemChecked(i, False)
        Next
        process_for_actiom(False)
    End Sub

    ''' <summary>
    ''' Checks every target, with the same deferred and direct validation as the clear button.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim i As Integer
        If targ_clb.Items.Count = 0 Then Exit Sub
        For i = 0 To targ_clb.Items.Count - 1
            targ_clb.SetItemChecked(i, True)
        Next
        process_for_actiom(False)
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim nd As String
        ' An empty result leaves the current folder unchanged. Validation is not rerun here, so
        ' the file-exists result shown applies to the previous folder until another control
        ' changes.
        nd = set_a_folderr(current_dump_folder_pathh, "Set Scan Folder")
        If nd <> "" Then
            If System.IO.Directory.Exists(nd) = False Then MsgBox("Select Folder Failed") : Exit Sub
            current_dump_folder_pathh = nd
            update_dump_labb(dump_lab, 66)
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' Builds "&lt;batch&gt;_&lt;target name&gt;" and then appends, in order and only when each
    ''' checkbox is ticked, the rate, the months, the hours and "all" or "curr". Example: batch B1,
    ''' area North, rate 15, times 360 and 1020, current tree, all parts ticked gives
    ''' B1_North_15_&lt;mon&gt;-&lt;mon&gt;_6am-5pm_curr.
    ''' </summary>
    Friend Function make_fnamee(targINDX As Integer, targtype As Short) As String

        Dim strt_mon As String
        Dim end_mon As String
        Dim tot_mon As String
        ' Uses the first three characters of each months entry for the month range.
        strt_mon = Mid(months(start_month), 1, 3)
        end_mon = Mid(months(end_month), 1, 3)
        tot_mon = strt_mon & "-" & end_mon
        Dim tot_ti As String
        tot_ti = ""
        ' Start hours print as "am" and end hours less 12 as "pm". Non-whole-hour values would
        ' print with decimals.
        tot_ti = tot_ti & Trim((start_time / 60).ToString) & "am-"
        tot_ti = tot_ti & Trim((end_time / 60 - 12).ToString) & "pm"
        Dim tot_Tr As String
        tot_Tr = "all"
        If scan_current_treee Then tot_Tr = "curr"
        Dim t_type As String
        t_type = ""
        ' Only types 0 (area) and 1 (point) add the batch and target name; any other type returns
        ' just the optional suffixes.
        If targtype = 0 Then
            t_type = t_type & scan_batch_name & "_" & Trim(areas_namea(targINDX))
        End If
        If targtype = 1 Then
            t_type = t_type & scan_batch_name & "_" & Trim(pt_namea(targINDX))
        End If
        If inc_sr_cb.Checked Then t_type = t_type & "_" & Trim(scan_rate.ToString)
        If inc_mo_cb.Checked Then t_type = t_type & "_" & tot_mon
        If inc_ti_cb.Checked Then t_type = t_type & "_" & tot_ti
        If inc_t_cb.Checked Then t_type = t_type & "_" & tot_Tr
        Return t_type

    End Function
    Private Sub Button8_Click(sender As Object, e As EventArgs)
        process_for_actiom(False)
    End Sub

    Private Sub scan_name_tb_TextChanged(sender As Object, e As EventArgs) Handles scan_name_tb.TextChanged
        process_for_actiom(False)
    End Sub

    Private Sub sr_5_rb_CheckedChanged(sender As Object, e As EventArgs) Handles sr_5_rb.CheckedChanged
        process_for_actiom(False)
    End Sub

    Private Sub sr_30_rb_CheckedChanged(sender As Object, e As EventArgs) Handles sr_30_rb.CheckedChanged
        process_for_actiom(False)
    End Sub

    Private Sub sr_15_rb_CheckedChanged(sender As Object, e As EventArgs) Handles sr_15_rb.CheckedChanged
        process_for_actiom(False)
    End Sub

    Private Sub sr_60_rb_CheckedChanged(sender As Object, e As EventArgs) Handles sr_60_rb.CheckedChanged
        process_for_actiom(False)
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the checked state changes, so validation is posted to run after this
    ''' event finishes.
    ''' </summary>
    Private Sub targ_clb_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles targ_clb.ItemCheck
        ' Deferred so the validation sees the new checked state.
        Me.BeginInvoke(New MethodInvoker(Sub() process_for_actiom(False)))
    End Sub

    ''' <summary>
    ''' Validation runs here, and from ItemCheck only deferred, because ItemCheck fires before the
    ''' checked state changes and would see the old state.
    ''' </summary>
    Private Sub targ_clb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles targ_clb.SelectedIndexChanged
        process_for_actiom(False)
    End Sub

    Private Sub targ_clb_SelectedValueChanged(sender As Object, e As EventArgs) Handles targ_clb.SelectedValueChanged

    End Sub

    Private Sub tree_clb_SelectedIndexChanged(sender As Object, e As EventArgs)
        process_for_actiom(False)
    End Sub

    ''' <summary>
    ''' Month and hour combo changes revalidate, and also recompute the generated names shown in
    ''' op_tb.
    ''' </summary>
    Private Sub start_month_cb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles start_month_cb.SelectedIndexChanged
        process_for_actiom(False)
    End Sub

    Private Sub end_month_cb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles end_month_cb.SelectedIndexChanged
        process_for_actiom(False)
    End Sub

    Private Sub start_time_cb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles start_time_cb.SelectedIndexChanged
        process_for_actiom(False)
    End Sub

    Private Sub end_time_cb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles end_time_cb.SelectedIndexChanged
        process_for_actiom(False)
    End Sub

    Private Sub Panel9_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    ''' <summary>
    ''' Turning a name part on or off changes every generated file name, so the existence check must
    ''' run again.
    ''' </summary>
    Private Sub inc_sr_cb_CheckedChanged(sender As Object, e As EventArgs) Handles inc_sr_cb.CheckedChanged
        process_for_actiom(False)
    End Sub

    Private Sub inc_mo_cb_CheckedChanged(sender As Object, e As EventArgs)
        process_for_actiom(False)
    End Sub

    Private Sub inc_ti_cb_CheckedChanged(sender As Object, e As EventArgs)
        process_for_actiom(False)
    End Sub

    Private Sub inc_ti_cb_CheckedChanged_1(sender As Object, e As EventArgs) Handles inc_ti_cb.CheckedChanged
        process_for_actiom(False)
    End Sub

    Private Sub inc_mo_cb_CheckedChanged_1(sender As Object, e As EventArgs) Handles inc_mo_cb.CheckedChanged
        process_for_actiom(False)
    End Sub

    ''' <summary>
    ''' Switching between current and all trees changes both the tree list and the "curr"/"all" name
    ''' part.
    ''' </summary>
    Private Sub tree_at_rb_CheckedChanged(sender As Object, e As EventArgs) Handles tree_at_rb.CheckedChanged
        process_for_actiom(False)
    End Sub

    Private Sub tree_ct_rb_CheckedChanged(sender As Object, e As EventArgs) Handles tree_ct_rb.CheckedChanged
        process_for_actiom(False)
    End Sub

    Private Sub inc_t_cb_CheckedChanged(sender As Object, e As EventArgs) Handles inc_t_cb.CheckedChanged
        process_for_actiom(False)
    End Sub

    ''' <summary>
    ''' Opens the help entry for the scan folder by its key.
    ''' </summary>
    Private Sub Label12_Click(sender As Object, e As EventArgs) Handles Label12.Click
        Call helpme("ana_fol")
    End Sub

    ''' <summary>
    ''' Opens the help entry for the batch name by its key.
    ''' </summary>
    Private Sub Label11_Click(sender As Object, e As EventArgs) Handles Label11.Click
        Call helpme("ana_bat")
    End Sub

    ''' <summary>
    ''' House option changes rebuild scan_house_index through validation.
    ''' </summary>
    Private Sub house_ct_rb_CheckedChanged(sender As Object, e As EventArgs) Handles house_ct_rb.CheckedChanged
        process_for_actiom(False)
    End Sub

    Private Sub house_at_rb_CheckedChanged(sender As Object, e As EventArgs) Handles house_at_rb.CheckedChanged
        process_for_actiom(False)
    End Sub

    ''' <summary>
    ''' Revalidates so the local or solar time choice is read again.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        process_for_actiom(False)
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        process_for_actiom(False)
    End Sub

    Private Sub target_type_cb_SelectedIndexChanged(sender As Object, e As EventArgs)
        loadup_targ_clb()
    End Sub
End Class
End Namespace
