' Renders a series of display frames over a chosen day's time range and writes them to an AVI
' file, then can play the result back. On load, the form copies shared settings into its controls
' and fills the combo boxes. The create button turns those choices into minutes and counts the
' frames. It then picks a file name and steps through the range, setting the shared cday, cmonth
' and cmin, redrawing through Form1 and adding m_bit to the writer at each step. creating_avi is
' the busy flag. do_process_lab sets it, the stop and close buttons clear it, and the frame loop
' checks it after each step.
Imports System.IO


Namespace allavex
''' <summary>
''' Apart from the two fields below, the settings this form uses are shared variables, copied into
''' the controls on load and back out on create or close.
''' </summary>
Public Class animator
    ' 10 Creates AVI file with instructions from user.

    Dim avi_filename As String ' name of avi file being processed.

    ''' <summary>
    ''' True only between do_process_lab(1) and the end of the frame loop. The play button and
    ''' Button2 clear it to end the loop early, and Button1 refuses to start while it is set.
    ''' </summary>
    Dim creating_avi As Boolean = False ' set to make loop abort.

    ''' <summary>
    ''' Any value other than 0, 1 or 2 just hides everything and clears creating_avi. State 1 is the
    ''' only one that sets it, turning the play button into a stop button.
    ''' </summary>
    Private Sub do_process_lab(ByVal muka As Short)
        ' 0 = close down
        ' 1 = processing
        ' 2 = Complete

        creating_avi = False ' set to control activation from buttons.
        of_lab.Visible = False
        processing_lab.Visible = False
        play_avi_but.Visible = False
        pro_ct_lab.Visible = False 'make numbers
        pro_tt_lab.Visible = False 'make numbers

        ' Idle: the play button appears only if the last recorded AVI still exists on disk.
        If muka = 0 Then
            ' check for existing file
            If File.Exists(avi_LAST_filename) Then
                processing_lab.Text = "Play last AVI file"
                play_avi_but.Text = "Play AVI"
                play_avi_but.Visible = True
                processing_lab.Visible = True

            End If
            creating_avi = False
        End If


        If muka = 2 Then
            play_avi_but.Text = "Play AVI"
            play_avi_but.Visible = True
            processing_lab.Text = "Processing Complete"
            processing_lab.Visible = True
            pro_ct_lab.Visible = False 'make numbers
            pro_tt_lab.Visible = False 'make numbers
            of_lab.Visible = False
            creating_avi = False
        End If


        If muka = 1 Then
            play_avi_but.Text = "STOP"
            play_avi_but.Visible = True
            processing_lab.Text = "Processing"
            processing_lab.Visible = True
            pro_ct_lab.Visible = True 'make numbers
            pro_tt_lab.Visible = True 'make numbers
            of_lab.Visible = True
            creating_avi = True
        End If


    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' creates AVI
        ' The loop's DoEvents lets this button be clicked again; a second run would share cmin.
        If creating_avi = True Then Exit Sub

        show_SUNtitle = show_sun_cb.Checked
        show_title = show_title_cb.Checked
        show_scalebar = show_scalebar_cb.Checked

        Dim mvla As Boolean


        ' Val reads the leading number of each entry, so "8 am" gives 8, "0.5 minute" gives 0.5
        ' and an empty entry gives 0.
        Dim ts_st_time_mins As Integer = Val(ts_st_combo.Text) ' LT times
        Dim ts_et_time_mins As Integer = Val(ts_et_combo.Text)
        Dim iv_et_time_mins As Single = Val(iv_et_combo.Text)
        Dim fr_et_num As Integer = Val(fr_et_combo.Text)

        ' An empty interval or frame-rate entry, or no day or month chosen, makes the click do
        ' nothing.
        If (iv_et_time_mins = 0) _
        Or (fr_et_num = 0) _
        Or (day_combo.SelectedIndex < 0) _
        Or (month_combo.SelectedIndex < 0) Then
            Exit Sub
        End If
        If use_all_time_cb.Checked = True Then
            ts_st_time_mins = 0
            ' All-day mode uses start 0 and end 11, which the conversion below turns into 0 and
            ' 1380 minutes.
            ts_et_time_mins = 12 - 1

        Else
            If (ts_st_time_mins = 0) _
             Or (ts_et_time_mins = 0) Then
                Exit Sub

            End If
        End If

        ' End hours are afternoon hours, so 12 is added to them: 8 am to 6 pm gives 480 and 1080
        ' minutes.
        ts_st_time_mins = ts_st_time_mins * 60
        ts_et_time_mins = ts_et_time_mins + 12
        ts_et_time_mins = ts_et_time_mins * 60

        ' Lets work out the number of steps first.
        pro_ct_lab.Text = "0"


        ' easier if we write own code and in LT 

        Dim cyc As Integer


        cday = day_combo.SelectedIndex
        cmonth = month_combo.SelectedIndex

        ' Calculate max no. frames.
        cyc = 0

        cmin = ts_st_time_mins
        ' Dry run of the frame loop below, to fill the total label, so both loops must step the
        ' same way. The test follows the step, so an end time hit exactly is included: 480 to 1080
        ' at 5 minutes gives 121 frames.
        Do
            mvla = True
            ' Steps are filtered only in all-day mode, where a step is skipped when
            ' calc_alt_and_lan_check_sm2 returns False.
            If use_all_time_cb.Checked = True Then
                If calc_alt_and_lan_check_sm2(True, time_is_local, cmin, cday, cmonth) = False Then
                    mvla = False
                End If
            End If


            If mvla = True Then
                cyc = cyc + 1

            End If
            cmin = cmin + iv_et_time_mins
            If cmin > ts_et_time_mins Then
                Exit Do
            End If

        Loop

        pro_tt_lab.Text = cyc

        ' Open AVI file.

        If autogen_rb.Checked = True Then

            ' build filename from day and month
            Dim lp As Short = 1
            tp = months(cmonth)
            ' Month names longer than four characters are cut to three, and names of four or fewer
            ' are kept whole.
            If Len(tp) > 4 Then
                tp = Mid(tp, 1, 3)
            End If
            tp = day_term(cday + 1) & "_" & tp
            avi_filename = system_work_path & "\Active\Animation\" & "ArbShad_" & tp
            tp = ""
            ' Adds _1, _2 and so on until the name is free, so an earlier animation for the same
            ' date is not overwritten.
            Do While File.Exists(avi_filename & tp & ".avi")
                tp = "_" & Trim(lp.ToString)
                lp = lp + 1
            Loop
            avi_filename = avi_filename & tp & ".avi"
        Else
            ' Use filename set by user.
            asfd.Title = "Save AVI File"
            asfd.FileName = ""
            asfd.InitialDirectory = ""
            asfd.Filter = "AVI Video files (*.avi)|*.avi"

            ' Display the SaveFileDialog by calling ShowDialog method.
            If asfd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then

                Exit Sub

            End If
            avi_filename = asfd.FileName


        End If

        Dim writer As New avi_module.AviWriter()

        ' OpenAVIi takes the path and the frames per second. On failure the form returns to the
        ' idle state before the message.
        If writer.OpenAVIi(avi_filename, fr_et_num) = False Then
            do_process_lab(0)
            MsgBox("Error occurred - File may be in use.", MsgBoxStyle.Critical, "Aborting")
            Exit Sub
        End If


        do_process_lab(1) ' active / processing

        cmin = ts_st_time_mins
        Do
            ' Lets the STOP and close clicks run during the loop. Without it, creating_avi could
            ' not change before the loop ends.
            Application.DoEvents()
            mvla = True
            If use_all_time_cb.Checked = True Then
                If calc_alt_and_lan_check_sm2(True, time_is_local, cmin, cday, cmonth) = False Then
                    mvla = False
                End If
            End If


            ' Each kept step reloads the display, has Form1 redraw it and appends m_bit as the
            ' next frame. The counter shows frames_processed, which this form does not change.
            If mvla = True Then

                Call set_to_reload_drawstak_display(True, True, False)
                Form1.dspar_ANIM()
                writer.AddFrame(m_bit)

                pro_ct_lab.Text = frames_processed
            End If
            cmin = cmin + iv_et_time_mins
            If cmin > ts_et_time_mins Then
                Exit Do
            End If
            ' A stop request takes effect only after the current step. The file is still closed
            ' and recorded as the last AVI.
            If creating_avi = False Then Exit Do
        Loop

        writer.Close()

        ' Recorded even after an early stop, so the play button offers the partial file.
        avi_LAST_filename = avi_filename
        do_process_lab(2) ' complete

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' close dialog
        ' Closing while frames are written stops the loop, which then closes the file.
        creating_avi = False
        ' Saves the file-name and player choices into the shared settings that animator_Load
        ' restores.
        anim_autoFNm = autogen_rb.Checked
        anim_useMPL = use_wmp_rb.Checked
        Me.Close()
    End Sub

    ''' <summary>
    ''' Refills day_combo with one entry per day of the chosen month from months_dc, keeping the
    ''' chosen day when it still exists.
    ''' </summary>
    Private Sub load_day_combo()
        Dim spot As Integer = day_combo.SelectedIndex
        If spot < 0 Then spot = 20 ' center of month
        Dim ct As Integer = 0

        day_combo.Items.Clear()

        If month_combo.SelectedIndex < 0 Then Exit Sub

        Do While ct < months_dc(month_combo.SelectedIndex)
            day_combo.Items.Add(ct + 1)
            ct = ct + 1
        Loop
        ' A kept day past the month's end, such as index 30 moved into a 30-day month, falls back
        ' to index 20, the 21st.
        If day_combo.Items.Count <= spot Then spot = 20
        If day_combo.Items.Count > 0 Then
            day_combo.SelectedIndex = spot
        End If
    End Sub


    Private Sub animator_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' load up 

        show_scalebar_cb.Checked = show_scalebar
        show_title_cb.Checked = show_title
        autogen_rb.Checked = anim_autoFNm
        show_sun_cb.Checked = show_SUNtitle

        If anim_autoFNm = True Then
            autogen_rb.Checked = True
        Else
            sel_fn_rb.Checked = True
        End If


        If anim_useMPL = True Then
            use_wmp_rb.Checked = True
        Else
            use_dp.Checked = True
        End If


        Dim ct As Integer = 0

        Do While ct <= 11
            month_combo.Items.Add(months(ct))
            ct = ct + 1
        Loop

        ' Selecting a month fires month_combo_SelectedIndexChanged, which fills day_combo before
        ' the check below.
        month_combo.SelectedIndex = 5

        If day_combo.Items.Count > 20 Then
            day_combo.SelectedIndex = 20
        End If

        ' load up start time - LT
        ts_st_combo.Items.Clear()
        ' The blank first entry parses to 0, which blocks creation unless all-day mode is on.
        ' Index 5 below selects 8 am.
        ts_st_combo.Items.Add("")
        ts_st_combo.Items.Add("4 am")
        ts_st_combo.Items.Add("5 am")
        ts_st_combo.Items.Add("6 am")
        ts_st_combo.Items.Add("7 am")
        ts_st_combo.Items.Add("8 am")
        ts_st_combo.Items.Add("9 am")
        ts_st_combo.Items.Add("10 am")

        ts_st_combo.SelectedIndex = 5

        ' load up end time - LT
        ts_et_combo.Items.Clear()
        ' Same blank-entry rule as the start time. Index 5 below selects 6 pm.
        ts_et_combo.Items.Add("")
        ts_et_combo.Items.Add("2 pm")
        ts_et_combo.Items.Add("3 pm")
        ts_et_combo.Items.Add("4 pm")
        ts_et_combo.Items.Add("5 pm")
        ts_et_combo.Items.Add("6 pm")
        ts_et_combo.Items.Add("7 pm")
        ts_et_combo.Items.Add("8 pm")

        ts_et_combo.SelectedIndex = 5

        ' load up interval times
        iv_et_combo.Items.Clear()
        ' A blank interval always blocks creation. Index 6 below selects 5 minutes.
        iv_et_combo.Items.Add("")
        iv_et_combo.Items.Add("0.5 minute")
        iv_et_combo.Items.Add("1 minute")
        iv_et_combo.Items.Add("2 minutes")
        iv_et_combo.Items.Add("3 minutes")
        iv_et_combo.Items.Add("4 minutes")
        iv_et_combo.Items.Add("5 minutes")
        iv_et_combo.Items.Add("10 minutes")
        iv_et_combo.Items.Add("15 minutes")

        iv_et_combo.SelectedIndex = 6

        ' FPS end time
        fr_et_combo.Items.Clear()
        ' Frames per second passed to OpenAVIi. Index 2 below selects 25.
        fr_et_combo.Items.Add("")
        fr_et_combo.Items.Add("10")
        fr_et_combo.Items.Add("25")
        fr_et_combo.Items.Add("50")


        fr_et_combo.SelectedIndex = 2

        do_process_lab(0)

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles play_avi_but.Click
        ' play last avi file - or stop processing
        On Error GoTo 1023
        ' While recording, this button reads STOP, so a click only asks the frame loop to end.
        If creating_avi = True Then
            creating_avi = False ' loop will check for this.


            Exit Sub
        End If

        If use_wmp_rb.Checked = True Then

            If avi_LAST_filename = "" Then Exit Sub
            If File.Exists(avi_LAST_filename) = False Then Exit Sub

            ' Quoted, so a path with spaces or backslashes reaches the player whole.
            Process.Start("wmplayer.exe", """" & avi_LAST_filename & """")


        Else

            ' use default player
            Dim dStart As New Process()
            dStart.StartInfo.FileName = avi_LAST_filename
            dStart.StartInfo.Arguments.Insert(0, "-Fullscreen")
            dStart.Start()

        End If

        Exit Sub
1023:
        MsgBox("Unknown Error occurred - Check playback application installed.", MsgBoxStyle.Critical, "Aborting")

    End Sub

    Private Sub month_combo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles month_combo.SelectedIndexChanged
        load_day_combo()

    End Sub

    ''' <summary>
    ''' Each of these label clicks opens help through helpme with its own topic key.
    ''' </summary>
    Private Sub Label8_Click(sender As System.Object, e As System.EventArgs) Handles Label8.Click
        helpme("anim_tit")

    End Sub

    Private Sub Label10_Click(sender As System.Object, e As System.EventArgs) Handles Label10.Click
        helpme("anim_int")

    End Sub

    Private Sub Label5_Click(sender As System.Object, e As System.EventArgs) Handles Label5.Click
        helpme("anim_gen")

    End Sub

    Private Sub Label9_Click(sender As System.Object, e As System.EventArgs) Handles Label9.Click
        helpme("anim_player")

    End Sub

    Private Sub Label2_Click(sender As System.Object, e As System.EventArgs) Handles Label2.Click
        helpme("anim_avi")
    End Sub

    Private Sub Label11_Click(sender As System.Object, e As System.EventArgs) Handles Label11.Click
        helpme("anim_time")

    End Sub
End Class
End Namespace
