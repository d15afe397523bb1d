' Edits an observer location (place name, latitude, longitude, hours from GMT, year and
' daylight-saving zone) and keeps a per-area text file of "name,lat,long" records. Decimal text
' boxes and degree/minute spinners mirror each other. A change on one side is validated by
' ana_num_text and pushed to the other side while flip is set, so the receiving controls' handlers
' return early instead of writing back. Load and reset fill the controls from shared module-level
' values. OK writes them back, latitude and longitude as radians, and sets latlong_return to 1,
' while Cancel sets -1. Saving and deleting records rewrite the current area file and then rebuild
' the list with load_file.
Namespace allavex
Public Class set_lat_long
    ''' <summary>
    ''' The caller reads this after the dialog closes: 1 after OK, -1 after Cancel. It starts at -1,
    ''' so closing the window any other way also reads as cancelled.
    ''' </summary>
    Friend latlong_return As Short = -1
    ''' <summary>
    ''' The ±80 degree limits set the latitude spinner range at load and also bound the validation
    ''' of the decimal latitude box.
    ''' </summary>
    Const lat_upper As Byte = 80
    Const lat_lower As Single = -80

    ''' <summary>
    ''' highlight_curr sets this while it selects a list row in code, so loc_lb's handler does not
    ''' reload the record. dsp_latlong clears it again.
    ''' </summary>
    Dim disable_ichange As Boolean = False
    ''' <summary>
    ''' Set while code changes checked lists, spinners or radio buttons, so their change handlers
    ''' exit instead of feeding values back into the text boxes.
    ''' </summary>
    Dim flip As Boolean
    ''' <summary>
    ''' get_locfilename picks this from loc_area. The save and delete handlers use whatever value
    ''' the last call left.
    ''' </summary>
    Dim lat_file_name As String
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Setting the current year fires year_sel_ValueChanged, which rebuilds the daylight-saving
        ' labels for that year.
        year_sel.Value = Year(Now())
    End Sub
    ''' <summary>
    ''' Validates a decimal text and returns its value, or 999 as a failure marker; 999 cannot clash
    ''' with a real result because callers pass ranges within ±180. Only digits, '-' and '.' are
    ''' allowed, with at most one '-' and only in front, and at most one '.'. "-", "." and "-." on
    ''' their own are refused. For example "-12.5" in -180..180 gives -12.5, "12-" and "1.2.3" give
    ''' 999, and "200" fails the range test. Any runtime error also ends at L0 with 999.
    ''' </summary>
    Private Function ana_num_text(stus As String, nc1 As Single, nc2 As Single) As Single
        On Error GoTo L0

        Const chxx1 = 45    'Asc("-")
        Const chxx2 = 46    'Asc(".")
        Const chxx3 = 47    'Asc("/")

        Dim nummin As Byte = 0
        Dim numdot As Byte = 0
        Dim ii As Short
        Dim insky As Single

        'Excluding an empty entry
        If Len(stus) = 0 Then
            Return 999
        End If

        For ii = 1 To Len(stus)
            ' Codes below 45 (space included) and 47 '/' are the only codes under '9' that fail
            ' here. That leaves 45 '-', 46 '.' and the digits 48 to 57.
            If Asc(Mid(stus, ii, 1)) < chxx1 Then
                Return 999
            ElseIf Asc(Mid(stus, ii, 1)) = chxx3 Then
                Return 999
            ElseIf Asc(Mid(stus, ii, 1)) > Asc("9") Then
                Return 999
            End If
        Next ii

        '------------------------------ Checking '-' Sign ------------------------------
        For ii = 1 To Len(stus)
            If Asc(Mid(stus, ii, 1)) = chxx1 Then
                nummin = nummin + 1
            End If
        Next ii

        'Excluding two or more '-' sign
        If nummin > 1 Then
            Return 999
        ElseIf nummin = 1 Then
            'Including leading '-'
            If Asc(Mid(stus, 1, 1)) <> chxx1 Then
                Return 999
            End If

            'Excluding '-' only
            If Len(stus) = 1 Then
                Return 999
            End If
        End If

        '------------------------------ Checking '.' ------------------------------

        For ii = 1 To Len(stus)
            If Asc(Mid(stus, ii, 1)) = chxx2 Then
                numdot = numdot + 1
            End If
        Next ii

        'Excluding two or more '.' sign
        If numdot > 1 Then
            Return 999
        ElseIf numdot = 1 And Len(stus) = 1 Then
            Return 999
        End If

        'Excluding '-.'
        If numdot = 1 And nummin = 1 And Len(stus) = 2 Then
            Return 999
        End If

        '------------------------------ Computing ------------------------------

        '----- In case of number
        insky = Val(Trim(stus))

        ' Zero, from texts such as "0", "-0" or "0.", returns without the range test. Every range
        ' passed in this form includes zero anyway.
        If insky = 0 Then
            'must quit without alarm
            Return insky
        ElseIf insky < nc1 Then
            Return 999
        ElseIf insky > nc2 Then
            Return 999
        End If

        Return insky

L0:
        Return 999
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        '-- Returning from latlong form
        If ana_num_text(longdecbox.Text, -180, 180) = 999 Or ana_num_text(latdecbox.Text, lat_lower, 80) = 999 Then
            MsgBox("The latitude or longitude setting is illegally formatted!", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If


        cas1_single = latdecbox.Text
        ' The text converts to Single implicitly, which the validation above makes possible.
        lat_in_rad = cas1_single * (Math.PI / 180)

        cas1_single = longdecbox.Text
        long_in_rad = cas1_single * (Math.PI / 180)

        '--- Calculation of the time difference between the GMTOffset and the Longitude
        '--- This value will be displayed as a part of the confirmation mesage box if the calculated value in excess of +/- 2 hours 
        cas2_single = Fix(long_in_rad / (Math.PI / 180) / 15)
        cas1_single = cas2_single + tdiff_adj.Value * -1
        If Math.Abs(cas1_single) > 2 Then
            If MsgBox("The calculated time difference between the 'Hours From GMT setting' and the specified 'Longitude' is over 2 hours!" &
                      nl & nl & "This is considered to be an unrealistice combination which may produce incorrect " &
                      "results when using Local Time. I recommend you recheck your settings." & nl & nl &
                    "As an example, for your longitude setting of  " & longdecbox.Text & " degrees you should be using a time difference in the region of  " & CStr(cas2_single) &
                        " hours." & nl & nl & "Do you wish to proceed and use your settings?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.No Then
                '--- user can cancel
                Exit Sub
            End If
        End If

        ' The checks run in index order, so if more than one item counted as checked, the highest
        ' index would win. do_clb normally leaves exactly one checked.
        If clb.GetItemCheckState(0) = True Then
            def_zonee = 0
        End If

        If clb.GetItemCheckState(1) = True Then
            def_zonee = 1
        End If

        If clb.GetItemCheckState(2) = True Then
            def_zonee = 2
        End If

        placee = city_tb.Text
        def_hour = tdiff_adj.Value
        cyeara = year_sel.Value()
        ' This line is reached only after validation and, where needed, the user's confirmation,
        ' so 1 means every shared value above was written.
        latlong_return = 1
        Me.Close()
    End Sub

    ''' <summary>
    ''' Makes the three-item daylight-saving list act as a single choice. It clears every check,
    ''' relabels items 1 and 2 with dates for the selected year, and checks only def_zonee, clamped
    ''' to 2. Each label is built straight after its own set_dstt call because both labels read
    ''' bst_start and bst_end, which the second call replaces.
    ''' </summary>
    Private Sub do_clb()
        flip = True
        If def_zonee > 2 Then def_zonee = 2
        clb.SetItemChecked(0, False)
        clb.SetItemChecked(1, False)
        clb.SetItemChecked(2, False)
        Call set_dstt(1, year_sel.Value)
        clb.Items(1) = "British Summer Time (UK: " & day_term(bst_start + 1) & " March - " & day_term(bst_end + 1) & " October)"
        Call set_dstt(2, year_sel.Value)
        clb.Items(2) = "Daylight Saving Time (USA: " & day_term(bst_start + 1) & " April - " & day_term(bst_end + 1) & " October)"

        '--- turn off annoying blue
        clb.SetSelected(0, False)
        clb.SetSelected(1, False)
        clb.SetSelected(2, False)
        clb.SetItemChecked(def_zonee, True)
        flip = False
    End Sub
    ''' <summary>
    ''' Clicking an item makes it the zone, and do_clb then leaves only that item checked. The flip
    ''' test stops the re-render inside do_clb from re-entering here.
    ''' </summary>
    Private Sub clb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clb.SelectedIndexChanged
        If flip = True Then Exit Sub
        If clb.SelectedIndex < 0 Or clb.SelectedIndex > 2 Then Exit Sub
        If clb.SelectedIndex = 0 Then def_zonee = 0
        If clb.SelectedIndex = 1 Then def_zonee = 1
        If clb.SelectedIndex = 2 Then def_zonee = 2
        Call do_clb()
    End Sub
    ''' <summary>
    ''' A new year brings new transition dates, so the labels are rebuilt.
    ''' </summary>
    Private Sub year_sel_ValueChanged(sender As Object, e As EventArgs) Handles year_sel.ValueChanged
        Call do_clb()
    End Sub
    ''' <summary>
    ''' Gives the area list the same single-choice treatment as do_clb. loc_area is clamped to 2 so
    ''' get_locfilename always finds a file name.
    ''' </summary>
    Private Sub set_lfile()
        flip = True
        area_cb.SetItemChecked(0, False)
        area_cb.SetItemChecked(1, False)
        area_cb.SetItemChecked(2, False)
        '--- turn off annoying blue
        area_cb.SetSelected(0, False)
        area_cb.SetSelected(1, False)
        area_cb.SetSelected(2, False)
        If loc_area > 2 Then loc_area = 2

        area_cb.SetItemChecked(loc_area, True)
        flip = False
    End Sub
    Private Sub area_cb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles area_cb.SelectedIndexChanged
        If flip = True Then Exit Sub
        If area_cb.SelectedIndex < 0 Or area_cb.SelectedIndex > 2 Then Exit Sub
        ' Only a real change of area reloads the record list from the other file. The list is
        ' re-rendered either way.
        If loc_area <> area_cb.SelectedIndex Then
            loc_area = area_cb.SelectedIndex
            Call load_file("")
        End If
        Call set_lfile()
    End Sub
    ''' <summary>
    ''' Enables the delete button only while a list row is selected, and ends any suppression left
    ''' by highlight_curr.
    ''' </summary>
    Private Sub dsp_latlong()
        disable_ichange = False
        sd_butt.Enabled = False

        If loc_lb.SelectedIndex = -1 Then Exit Sub

        sd_butt.Enabled = True


    End Sub
    Private Sub loc_lb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles loc_lb.SelectedIndexChanged

        If disable_ichange = True Then Exit Sub
        If loc_lb.SelectedIndex >= 0 Then
            ' Fills the place name and decimal boxes from the chosen record. Those text changes
            ' then update the spinners through their own handlers.
            load_file(loc_lb.Items(loc_lb.SelectedIndex))
            Call dsp_latlong()
        End If
    End Sub
    Private Sub latdecbox_TextChanged(sender As Object, e As EventArgs) Handles latdecbox.TextChanged
        ' An invalid entry turns the box orange and leaves the spinners as they were, so partial
        ' typing such as "-" does not disturb them.
        If ana_num_text(latdecbox.Text, lat_lower, lat_upper) = 999 Then
            latdecbox.BackColor = Color.Orange
            Exit Sub
        End If

        latdecbox.BackColor = Color.White
        ' flip is held around the spinner update so lat_deg and lat_sec do not rewrite this box
        ' while the user types.
        flip = True
        Call update_lat_degmin()
        flip = False
    End Sub
    Private Sub update_lat_degmin()
        cas1_single = latdecbox.Text
        ' Minutes that round to 60 carry into the degree, away from zero because lat_deg holds the
        ' sign. For example, 51.9999 becomes 52 degrees 0 minutes.
        If get_min(cas1_single * (Math.PI / 180)) = 60 Then
            lat_deg.Value = get_deg(cas1_single * (Math.PI / 180)) + Math.Sign(cas1_single)
            lat_sec.Value = 0
        Else
            lat_deg.Value = get_deg(cas1_single * (Math.PI / 180))
            lat_sec.Value = get_min(cas1_single * (Math.PI / 180))
        End If
    End Sub
    ''' <summary>
    ''' Both the argument and the result lose their sign. For example, 51.5 degrees gives fraction
    ''' 0.5, and 0.5 × 60 = 30. 51.9999 gives 59.994, which rounds to 60, and the callers carry that
    ''' into the degrees. Math.Round with no mode rounds halves to even.
    ''' </summary>
    Friend Function get_min(tummy As Single) As Short
        'Returns remainder minutes from degrees, in radians, ignoring the seconds
        Dim p1 As Single
        tummy = Math.Abs(tummy / (Math.PI / 180))
        p1 = Int(tummy)
        tummy = (tummy - p1) * 60
        get_min = Math.Round(tummy, 0)
    End Function

    Private Sub update_long_degmin()
        cas1_single = longdecbox.Text
        ' East or west comes from the sign, so the spinners hold only the magnitude.
        If cas1_single >= 0 Then
            rb_east.Checked = True
            rb_west.Checked = False
        Else
            rb_east.Checked = False
            rb_west.Checked = True
        End If
        long_deg.Value = get_deg(Math.Abs(cas1_single * (Math.PI / 180)))
        cas1_single = get_min(cas1_single * (Math.PI / 180))
        ' A minutes value of 60 becomes 0, and the degree spinner goes up by one.
        If cas1_single = 60 Then
            long_deg.Value = long_deg.Value + 1
            cas1_single = 0
        End If
        long_sec.Value = cas1_single
    End Sub


    ''' <summary>
    ''' Uses the same validate-then-mirror pattern as the latitude box, with the ±180 range.
    ''' </summary>
    Private Sub longdecbox_TextChanged(sender As Object, e As EventArgs) Handles longdecbox.TextChanged
        If ana_num_text(longdecbox.Text, -180, 180) = 999 Then
            longdecbox.BackColor = Color.Orange
            Exit Sub
        End If

        longdecbox.BackColor = Color.White
        flip = True
        Call update_long_degmin()
        flip = False
    End Sub
    ''' <summary>
    ''' User edits to degrees or minutes rebuild the decimal text, which then passes back through
    ''' latdecbox_TextChanged.
    ''' </summary>
    Private Sub lat_deg_ValueChanged(sender As Object, e As EventArgs) Handles lat_deg.ValueChanged
        If flip = True Then Exit Sub
        Call update_latdec()
    End Sub

    Private Sub long_deg_ValueChanged(sender As Object, e As EventArgs) Handles long_deg.ValueChanged
        If flip = True Then Exit Sub
        Call update_longdec()
    End Sub

    Private Sub lat_sec_ValueChanged(sender As Object, e As EventArgs) Handles lat_sec.ValueChanged
        If flip = True Then Exit Sub
        Call update_latdec()
    End Sub

    Private Sub long_sec_ValueChanged(sender As Object, e As EventArgs) Handles long_sec.ValueChanged
        If flip = True Then Exit Sub
        Call update_longdec()
    End Sub
    ''' <summary>
    ''' Writing the text fires latdecbox_TextChanged, which validates it and re-derives the spinners
    ''' under flip.
    ''' </summary>
    Private Sub update_latdec()
        latdecbox.Text = get_dec_lat()
    End Sub

    Private Sub update_longdec()
        longdecbox.Text = get_dec_long()
    End Sub
    ''' <summary>
    ''' Adds minutes over 60 to the degrees and negates the result for west. For example, 2 degrees
    ''' 30 minutes west gives -(0.5 + 2) = -2.5.
    ''' </summary>
    Private Function get_dec_long() As Single
        get_dec_long = CSng(long_sec.Value / 60)
        get_dec_long = get_dec_long + CSng(long_deg.Value)
        If rb_west.Checked = True Then get_dec_long = get_dec_long * -1
    End Function
    ''' <summary>
    ''' Adds minutes over 60 to the degrees. There are no radio buttons here, so the sign comes only
    ''' from lat_deg.
    ''' </summary>
    Private Function get_dec_lat() As Single
        get_dec_lat = CSng(lat_sec.Value / 60)
        get_dec_lat = get_dec_lat + CSng(lat_deg.Value)
    End Function
    ''' <summary>
    ''' Toggling east or west flips the sign of the decimal longitude.
    ''' </summary>
    Private Sub rb_east_CheckedChanged(sender As Object, e As EventArgs) Handles rb_east.CheckedChanged
        If flip = True Then Exit Sub
        Call update_longdec()
    End Sub

    Private Sub rb_west_CheckedChanged(sender As Object, e As EventArgs) Handles rb_west.CheckedChanged
        If flip = True Then Exit Sub
        Call update_longdec()
    End Sub

    Private Sub dsp_degmin()
        Call update_long_degmin()
        Call update_lat_degmin()
    End Sub

    ''' <summary>
    ''' Restores every control from the shared values and discards unsaved edits. Latitude and
    ''' longitude are converted back to degrees and shown rounded to three decimal places.
    ''' </summary>
    Private Sub rezet()
        flip = True
        '--- populate the daylight saving chechboxes etc (this can be called with default values)
        Call do_clb()
        city_tb.Text = placee
        tdiff_adj.Value = def_hour

        latdecbox.Text = Math.Round(lat_in_rad / (Math.PI / 180), 3)
        longdecbox.Text = Math.Round(long_in_rad / (Math.PI / 180), 3)

        ' Setting the year fires year_sel_ValueChanged, which relabels the daylight-saving list
        ' for the stored year.
        year_sel.Value = cyeara
        Call dsp_degmin()

        flip = False
    End Sub

    ''' <summary>
    ''' The order matters. The spinner limits are set before any value is loaded, the area list is
    ''' checked before load_file uses loc_area to pick a file, and rezet runs after the list is
    ''' built.
    ''' </summary>
    Private Sub set_lat_long_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        flip = False
        lat_deg.Minimum = lat_lower
        lat_deg.Maximum = lat_upper
        Call set_lfile()
        Call load_file("")
        Call rezet()
        Call dsp_latlong()
    End Sub

    ''' <summary>
    ''' The reset button returns the controls to the stored values.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Call rezet()
        Call dsp_latlong()
    End Sub

    ''' <summary>
    ''' Cancel leaves every shared value unchanged.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        latlong_return = -1
        Me.Close()
    End Sub
    ''' <summary>
    ''' Areas 0, 1 and 2 map to the three location files. Any other value keeps the previous name.
    ''' </summary>
    Friend Sub get_locfilename()
        If loc_area = 0 Then lat_file_name = "arbshad_loc_uk.txt"
        If loc_area = 1 Then lat_file_name = "arbshad_loc_na.txt"
        If loc_area = 2 Then lat_file_name = "arbshad_loc_eu.txt"
    End Sub
    ''' <summary>
    ''' With an empty argument, rebuilds the list from each record's name, meaning the text before
    ''' its first comma, or the whole line if there is none. With a name, finds the first record
    ''' whose name matches ignoring case and fills the place, latitude and longitude boxes, leaving
    ''' the list alone.
    ''' </summary>
    Private Sub load_file(gip As String)

        Call get_locfilename()

        Dim buff As String
        Dim ii As Short
        Dim whole_line As String

        '--- Open the location file of the current area as a read-only file
        Dim file_path As String = system_work_path & "\Active\" & lat_file_name

        If Not My.Computer.FileSystem.FileExists(file_path) Then
            MsgBox("fail 0")
            Exit Sub
        End If
        ' The list is cleared only in list mode and only after the file is found, so a missing
        ' file keeps the old list.
        If gip = "" And loc_lb.Items.Count <> 0 Then loc_lb.Items.Clear()

        If open_sr(file_path, "Lat/Long File") = False Then
            MsgBox("File not found")
            Exit Sub
        End If

        '-- Keep the full line for reading the latitude and longitude of a record
        Do While sr.Peek() >= 0

            buff = sr.ReadLine()
            whole_line = buff

            '--- KEY to scan each line for
            If buff <> "" Then

                For ii = 1 To Len(buff)
                    If Mid(buff, ii, 1) = "," Then
                        ' A line starting with a comma keeps its whole text as the name.
                        If ii <= 1 Then Exit For
                        buff = Microsoft.VisualBasic.Left(buff, ii - 1)
                        Exit For
                    End If
                Next

                If gip = "" Then
                    loc_lb.Items.Add(buff)
                ElseIf buff.ToUpper = gip.ToUpper Then

                    city_tb.Text = buff

                    For ii = 1 To Len(whole_line)
                        If Mid(whole_line, ii, 1) = "," Then
                            ' Drops everything up to and including the first comma. Val reads the
                            ' leading number and stops at the next comma, so "Town,53.8,-1.55"
                            ' puts 53.8 in the latitude box.
                            whole_line = Microsoft.VisualBasic.Right(whole_line, Len(whole_line) - ii)
                            cas1_single = Val(whole_line)
                            latdecbox.Text = cas1_single
                            Exit For
                        End If
                    Next
                    For ii = 1 To Len(whole_line)
                        If Mid(whole_line, ii, 1) = "," Then
                            ' The second cut drops the latitude and leaves the longitude for Val:
                            ' -1.55 in the same example.
                            whole_line = Microsoft.VisualBasic.Right(whole_line, Len(whole_line) - ii)
                            cas1_single = Val(whole_line)
                            longdecbox.Text = cas1_single
                            Exit Do
                        End If
                    Next

                    Exit Do
                End If
            End If

        Loop

        sr.Close()

    End Sub

    ''' <summary>
    ''' Save refuses an empty place name and asks before replacing a record with the same name. It
    ''' removes every record with that name through delly and appends the new line. It then reloads
    ''' the list, reloads the saved record into the boxes and selects it.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Dim ii As Short
        Dim buff As String

        Dim file_path As String = system_work_path & "\Active\" & lat_file_name
        If Not My.Computer.FileSystem.FileExists(file_path) Then
            MsgBox("fail 0")
            Exit Sub
        End If

        '--- If latitude,longitude entries for city exist, check to see that
        '--- the user hasn't just attempted two entires under the same nickname.
        '--- If entires under same nickname then ask for permission to overwrite
        '--- then call delly to delete the old entry
        If chk_llp() = False Then Exit Sub
        If open_sr(file_path, "Lat/Long File") = False Then
            MsgBox("File not found")
            Exit Sub
        End If

        Do While sr.Peek() >= 0

            buff = sr.ReadLine()

            If buff <> "" Then

                '--- KEY to scan each line for
                For ii = 1 To Len(buff)
                    If Mid(buff, ii, 1) = "," Then
                        If ii <= 1 Then Exit For
                        buff = Microsoft.VisualBasic.Left(buff, ii - 1)
                        Exit For
                    End If
                Next ii

                ' Yes leaves the loop and goes on to overwrite. No closes the reader and abandons
                ' the save.
                If Trim(city_tb.Text.ToUpper) = buff.ToUpper Then
                    If MsgBox("An entry for   '" & city_tb.Text & "'   already exists, do you wish to overwrite the current settings?", MsgBoxStyle.YesNo, "Warning") <> MsgBoxResult.No Then Exit Do
                    sr.Close()
                    Exit Sub
                End If
            End If
        Loop

        sr.Close()

        ' Runs whether or not a match was found. Removing any old line first keeps one record per
        ' name.
        Call delly(city_tb.Text)

        '--- DO THE WRITE
        buff = Trim(city_tb.Text) & "," & Trim(latdecbox.Text) & "," & Trim(longdecbox.Text)
        If create_sw_append(system_work_path & "\Active\" & lat_file_name) = False Then
            MsgBox("File not created")
            Exit Sub
        End If
        sw.WriteLine(buff)
        sw.Close()
        Call load_file("")
        ' Reloading by name pushes the saved values back through the text boxes and spinners, so
        ' the display matches what was written.
        Call load_file(city_tb.Text)
        Call highlight_curr(city_tb.Text)
        Call dsp_latlong()

    End Sub
    ''' <summary>
    ''' Copies the area file to a "temp_" copy, reads that copy and rewrites the original. It keeps
    ''' every record whose name does not match dell, ignoring case, so every match is dropped, not
    ''' just the first. Empty lines, and lines with no comma after a non-empty name, are not copied
    ''' either.
    ''' </summary>
    Private Sub delly(dell As String)
        FileCopy(system_work_path & "\Active\" & lat_file_name, system_work_path & "\Active\" & "temp_" & lat_file_name)
        If open_sr(system_work_path & "\Active\" & "temp_" & lat_file_name, "Lat/Long File") = False Then
            MsgBox("File not found")
            Exit Sub
        End If

        If create_sw(system_work_path & "\Active\" & lat_file_name) = False Then
            sr.Close()
            MsgBox("File not created")
            Exit Sub
        End If

        '-- Copy every record except the one named
        Do While sr.Peek() >= 0

            Dim buff As String = sr.ReadLine()

            If buff <> "" Then

                '--- KEY to scan each line for
                Dim ii As Short
                For ii = 1 To Len(buff)
                    If Mid(buff, ii, 1) = "," Then
                        If ii > 1 Then
                            If Trim(dell.ToUpper) = Microsoft.VisualBasic.Left(buff, ii - 1).ToUpper Then Exit For
                            sw.WriteLine(buff)
                            Exit For
                        End If
                    End If
                Next
            End If

        Loop

        sr.Close()
        sw.Close()
    End Sub

    ''' <summary>
    ''' Rejects only a place name of length zero.
    ''' </summary>
    Private Function chk_llp() As Boolean
        If Len(city_tb.Text) < 1 Then
            MsgBox("The Place entry is empty. Please enter a name.", MsgBoxStyle.Critical, "Error")
            chk_llp = False
            Exit Function
        End If
        chk_llp = True
    End Function
    ''' <summary>
    ''' Selects the first row exactly equal to som, case-sensitive, with disable_ichange set so the
    ''' selection does not trigger load_file again.
    ''' </summary>
    Private Sub highlight_curr(som As String)
        If loc_lb.Items.Count = 0 Then Exit Sub
        Dim ii As Short
        For ii = 0 To loc_lb.Items.Count - 1
            If som = loc_lb.Items(ii) Then
                disable_ichange = True
                loc_lb.SelectedIndex = ii
                Exit For
            End If
        Next
        disable_ichange = False
    End Sub

    ''' <summary>
    ''' Delete asks for confirmation, removes every record with the selected name, then reloads the
    ''' list. The reload clears the selection, so dsp_latlong disables the button again.
    ''' </summary>
    Private Sub sd_butt_Click(sender As Object, e As EventArgs) Handles sd_butt.Click
        If loc_lb.SelectedIndex = -1 Then Exit Sub
        If MsgBox("The highlighted entry for   '" & loc_lb.Items(loc_lb.SelectedIndex) & "'   will be removed from the listing. Do you wish to continue with delete?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.No Then Exit Sub

        Call delly(loc_lb.Items(loc_lb.SelectedIndex))
        Call load_file("")
        Call dsp_latlong()
    End Sub
End Class
End Namespace
