' Provides a location dialog where a place is picked from a per-region text file of
' "name,latitude,longitude" lines or typed in, its latitude and longitude are edited either as
' decimal text or as degree and minute spinners, a time zone option and year are chosen, and OK
' copies the result into shared variables. The load handler runs set_lfile, load_file, rezet and
' dsp_latlong in that order. After that, change handlers keep the decimal boxes and spinners in
' step. The flip flag stops each side from feeding back into the other while code sets controls.
' OK validates the values, converts them to radians, and sets changes.
Namespace shadow_2005
Friend Class latlong

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bounds both the latitude degree spinner and the accepted range of the latitude text, so any
    ''' negative (southern) latitude or one below 10 is rejected.
    ''' </summary>
    Private Const lat_upper As Byte = 80
    Private Const lat_lower As Single = 10
    ''' <summary>
    ''' True only while highlight_curr selects a list item, so loc_lb_SelectedIndexChanged skips
    ''' reloading the file for a selection made by code.
    ''' </summary>
    Private disable_ichange As Boolean = False
    ''' <summary>
    ''' True while code is setting controls. Each spinner, radio and list handler returns early when
    ''' it is set, which stops decimal-to-spinner updates from echoing back.
    ''' </summary>
    Private flip As Boolean
    ''' <summary>
    ''' Set by get_locfilename from loc_area and shared by load_file, delly and the save handler.
    ''' </summary>
    Private lat_file_name As String

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Selects the first list item equal to som and leaves the selection unchanged when none
    ''' matches. The flag is cleared after the loop in both cases.
    ''' </summary>
    Private Sub highlight_curr(ByVal som As String)
        Dim shw As Short
        If loc_lb.Items.Count = 0 Then Exit Sub
        For shw = 0 To loc_lb.Items.Count - 1
            If som = loc_lb.Items.Item(shw) Then
                disable_ichange = True
                loc_lb.SelectedIndex = shw
                Exit For
            End If
        Next shw
        disable_ichange = False
    End Sub

    ''' <summary>
    ''' Any loc_area value other than 0, 1 or 2 leaves the previous file name in place.
    ''' </summary>
    Friend Sub get_locfilename()
        If loc_area = 0 Then lat_file_name = "arbshad_loc_uk.txt"
        If loc_area = 1 Then lat_file_name = "arbshad_loc_na.txt"
        If loc_area = 2 Then lat_file_name = "arbshad_loc_eu.txt"
    End Sub

    ''' <summary>
    ''' Works in two modes. An empty gip rebuilds the list from the name of every line. Otherwise it
    ''' finds the first line whose name matches gip ignoring case, then fills the place, latitude
    ''' and longitude boxes from that line.
    ''' </summary>
    Private Sub load_file(ByVal gip As String)
        Dim strs As String
        get_locfilename()
        ' Dir returns an empty string when the file is absent, so a default file is created here
        ' and then read back below like any other.
        If Dir(napp_path & lat_file_name) = "" Then
            MsgBox("Can not locate a Latitude/Longitide location file. Press OK to create a short default file.", 48, "Load Resource File")

            Dim aw As System.IO.StreamWriter = New System.IO.StreamWriter(System.IO.File.Open(napp_path & lat_file_name, System.IO.FileMode.Create))

            aw.WriteLine("Aberdeen,57.15,-2.1")
            aw.WriteLine("Belfast,54.58333,-5.933333")
            aw.WriteLine("Birmingham,52.5,-1.916667")
            aw.WriteLine("Blackpool,53.8,-3.05")
            aw.WriteLine("Bradford,53.78333,-1.75")
            aw.WriteLine("Bristol,51.43333,-2.583333")
            aw.WriteLine("Edinburgh,55.95,-3.2")
            aw.WriteLine("Exeter,50.71667,-3.516667")
            aw.WriteLine("Glasgow,55.86666,-4.233333")
            aw.WriteLine("Halifax,53.71667,-1.85")
            aw.WriteLine("Leeds,53.8,-1.566667")
            aw.WriteLine("Leicester,52.65,-1.15")
            aw.WriteLine("Liverpool,53.41667,-3")
            aw.WriteLine("London,51.5,-0.08333334")
            aw.WriteLine("Manchester,53.5,-2.25")
            aw.WriteLine("Newcastle,54.98333,-1.616667")
            aw.WriteLine("Norwich,52.63334,1.283333")
            aw.WriteLine("Nottingham,52.95,-1.166667")
            aw.WriteLine("Reading,51.45,-0.95")
            aw.WriteLine("Southampton,50.9,-1.383333")
            aw.WriteLine("Swindon,51.55,-1.783333")
            aw.WriteLine("York,53.63334,-1.116667")

            aw.Close()

        End If

        ' Only list mode clears the list, so a lookup keeps the current list and its selection.
        If (gip = "") And Not loc_lb.Items.Count = 0 Then loc_lb.Items.Clear()
        Dim sr As System.IO.StreamReader = New System.IO.StreamReader(System.IO.File.Open(napp_path & lat_file_name, System.IO.FileMode.Open))
        Dim use_plc As String
        Dim shw As Short
        Do While sr.Peek() >= 0
            strs = sr.ReadLine()
            use_plc = strs
            ' The name is the text before the first comma. For "Leeds,53.8,-1.566667" it is
            ' "Leeds". A line with no comma, or one starting with a comma, keeps its whole text as
            ' the name.
            If Not strs = "" Then
                For shw = 1 To Len(strs)
                    If Mid(strs, shw, 1) = "," Then
                        If shw > 1 Then strs = Strings.Left(strs, shw - 1)
                        Exit For
                    End If
                Next shw
                If gip = "" Then
                    loc_lb.Items.Add(strs)
                Else
                    If strs.ToUpper = gip.ToUpper Then
                        city_tb.Text = strs
                        ' The first loop strips through the first comma, leaving "53.8,-1.566667",
                        ' and Val reads 53.8 because it stops at the comma. Setting latdecbox.Text
                        ' fires latdecbox_TextChanged, which moves the spinners.
                        For shw = 1 To Len(use_plc)
                            If Mid(use_plc, shw, 1) = "," Then
                                use_plc = Strings.Right(use_plc, Len(use_plc) - shw)
                                cas1_single = Val(use_plc)
                                latdecbox.Text = cas1_single
                                Exit For
                            End If
                        Next shw
                        ' Strips through the next comma, leaving "-1.566667" as the longitude.
                        For shw = 1 To Len(use_plc)
                            If Mid(use_plc, shw, 1) = "," Then
                                use_plc = Strings.Right(use_plc, Len(use_plc) - shw)
                                cas1_single = Val(use_plc)
                                longdecbox.Text = cas1_single
                                Exit For
                            End If
                        Next shw
                        ' The first matching line wins; any later duplicates are ignored.
                        Exit Do
                    End If
                End If
            End If
        Loop
        sr.Close()
    End Sub

    ''' <summary>
    ''' The delete button is enabled only while a list item is selected.
    ''' </summary>
    Private Sub dsp_latlong()

        disable_ichange = False

        sd_butt.Enabled = False
        If Not loc_lb.SelectedIndex = -1 Then sd_butt.Enabled = True

    End Sub

    ''' <summary>
    ''' Writing the text fires latdecbox_TextChanged, which rechecks the range and re-derives the
    ''' spinners under flip.
    ''' </summary>
    Private Sub update_latdec()
        latdecbox.Text = get_dec_lat()
    End Sub

    Private Sub update_longdec()
        longdecbox.Text = get_dec_long()
    End Sub

    ''' <summary>
    ''' The spinner limits are set before rezet so the stored latitude fits when it is written into
    ''' them.
    ''' </summary>
    Private Sub latlong_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        flip = False
        lat_deg.Minimum = lat_lower
        lat_deg.Maximum = lat_upper

        set_lfile()
        load_file("")
        rezet()
        dsp_latlong()

    End Sub

    ''' <summary>
    ''' Clears all three region items and checks only loc_area, clamping values above 2 to 2, so the
    ''' list behaves like a single choice. flip keeps area_cb_SelectedIndexChanged from reacting.
    ''' </summary>
    Private Sub set_lfile()

        flip = True

        area_cb.SetItemChecked(0, False)
        area_cb.SetItemChecked(1, False)
        area_cb.SetItemChecked(2, False)
        area_cb.SetSelected(0, False)
        area_cb.SetSelected(1, False)
        area_cb.SetSelected(2, False)
        If loc_area > 2 Then loc_area = 2
        area_cb.SetItemChecked(loc_area, True)

        flip = False

    End Sub

    Private Function chk_llp() As Boolean
        If Len(city_tb.Text) < 1 Then
            MsgBox("The Place entry is empty. Please enter a name.", 16, "Error")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Degrees plus minutes divided by 60, negated for west. For example, 2 degrees 15 minutes west
    ''' gives -(2 + 0.25) = -2.25.
    ''' </summary>
    Private Function get_dec_long() As Single
        get_dec_long = long_sec.Value / 60
        get_dec_long = get_dec_long + long_deg.Value
        If rb_west.Checked Then get_dec_long = get_dec_long * -1
    End Function

    ''' <summary>
    ''' There is no sign control for latitude, so the result is degrees plus minutes over 60, always
    ''' north.
    ''' </summary>
    Private Function get_dec_lat() As Single
        get_dec_lat = lat_sec.Value / 60
        get_dec_lat = get_dec_lat + lat_deg.Value
    End Function

    ''' <summary>
    ''' Validates the place and both decimal texts, stores the coordinates in radians, and warns
    ''' when the longitude-based hour offset differs from the hours setting by more than 2.
    ''' Declining the warning leaves the shared values untouched.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim msg As String
        If Not chk_llp() Then Exit Sub
        If ana_num_text(longdecbox.Text, -180, 180) = 999 Or ana_num_text(latdecbox.Text, lat_lower, lat_upper) = 999 Then
            MsgBox("The latitude or longitude setting is illegally formatted!", 16, "Error")
            Exit Sub
        End If
        ' The text passed ana_num_text above, so the implicit string-to-Single conversion gets a
        ' plain decimal.
        cas1_single = latdecbox.Text
        lat_in_rad = cas1_single * 0.017453292F

        cas1_single = longdecbox.Text
        long_in_rad = cas1_single * 0.017453292F
        ' Converts back to degrees and divides by 15 degrees per hour. Fix truncates toward zero,
        ' so -75 gives -5 and -7.5 gives 0.
        cas2_single = Fix(long_in_rad / 0.017453292F / 15) 'cas2_single is longitude based hour diff.
        ' With longitude -75 and an hours setting of -5, the difference is -5 + 5 = 0, so there is
        ' no warning. An hours setting of +1 gives -6, which triggers the warning.
        cas1_single = cas2_single + tdiff_adj.Value * -1 'cas1_single is hour diff with adjustment.
        If Math.Abs(cas1_single) > 2 Then
            msg = "The calculated time difference between the 'Hours From GMT setting' and the specified 'Longitude' is over 2 hours!" & nl & nl & "This is considered to be an unrealistice combination which may produce incorrect results when using Local Time. I recommend you recheck your settings." & nl & nl & "As an example, for your longitude setting of  " & longdecbox.Text & " degrees you should be using a time difference in the region of  " & cas2_single & " hours." & nl & nl & "Do you wish to proceed and use your settings?"
            Dim msgg As Short = MsgBox(msg, 4, "Warning")
            If msgg = MsgBoxResult.No Then Exit Sub
        End If

        If clb.GetItemCheckState(0) = True Then def_zone = 0
        If clb.GetItemCheckState(1) = True Then def_zone = 1
        If clb.GetItemCheckState(2) = True Then def_zone = 2

        ' Only this path commits to the shared variables. Button2 closes without changing them.
        place = city_tb.Text
        def_hour = tdiff_adj.Value
        cyeara = year_sel.Value
        changes = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clamps def_zone to 2 and relabels items 1 and 2 with the start and end days for the chosen
    ''' year. Each label reads bst_start and bst_end right after its own set_dst call, so that order
    ''' must be kept. flip stops clb_SelectedIndexChanged from reacting to these changes.
    ''' </summary>
    Private Sub do_clb()
        flip = True

        If def_zone > 2 Then def_zone = 2
        clb.SetItemChecked(0, False)
        clb.SetItemChecked(1, False)
        clb.SetItemChecked(2, False)
        set_dst(1, year_sel.Value)
        clb.Items().Item(1) = "British Summer Time (UK: " & day_term(bst_start + 1) & " March - " & day_term(bst_end + 1) & " October)"
        set_dst(2, year_sel.Value)
        clb.Items().Item(2) = "Daylight Saving Time (USA: " & day_term(bst_start + 1) & " April - " & day_term(bst_end + 1) & " October)"
        clb.SetSelected(0, False)
        clb.SetSelected(1, False)
        clb.SetSelected(2, False)
        clb.SetItemChecked(def_zone, True)

        flip = False
    End Sub

    ''' <summary>
    ''' Reloads every control from the shared variables, which discards unsaved edits. The decimal
    ''' boxes are rounded to 3 places, and the spinners are then derived from that rounded text.
    ''' </summary>
    Private Sub rezet()

        flip = True

        do_clb()
        city_tb.Text = place
        tdiff_adj.Value = def_hour
        latdecbox.Text = Math.Round(lat_in_rad / 0.017453292F, 3)
        longdecbox.Text = Math.Round(long_in_rad / 0.017453292F, 3)
        year_sel.Value = cyeara
        dsp_degmin()

        flip = False

    End Sub

    ''' <summary>
    ''' Uses the radian-based get_deg and get_min helpers, so the decimal text is converted to
    ''' radians first.
    ''' </summary>
    Private Sub update_lat_degmin()

        cas1_single = latdecbox.Text
        ' Minutes that round to 60 carry into the degree, away from zero because lat_deg holds the
        ' sign. For example, 51.9999 becomes 52 degrees 0 minutes.
        If get_min(cas1_single * 0.017453292F) = 60 Then
            lat_deg.Value = get_deg(cas1_single * 0.017453292F) + Math.Sign(cas1_single)
            lat_sec.Value = 0
        Else
            lat_deg.Value = get_deg(cas1_single * 0.017453292F)
            lat_sec.Value = get_min(cas1_single * 0.017453292F)
        End If

    End Sub

    Private Sub dsp_degmin()

        update_long_degmin()
        update_lat_degmin()
    End Sub

    ''' <summary>
    ''' Sets the east or west radio from the sign, takes the degrees from the absolute value, and
    ''' takes the minutes from get_min. Minutes of 60 carry into the degree, so 1.99999 becomes 2
    ''' degrees 0 minutes.
    ''' </summary>
    Private Sub update_long_degmin()

        cas1_single = longdecbox.Text
        If cas1_single >= 0 Then
            rb_east.Checked = True
            rb_west.Checked = False
        Else
            rb_east.Checked = False
            rb_west.Checked = True
        End If
        long_deg.Value = get_deg(Math.Abs(cas1_single * 0.017453292F))
        cas1_single = get_min(cas1_single * 0.017453292F)
        If cas1_single = 60 Then
            long_deg.Value = long_deg.Value + 1
            cas1_single = 0
        End If
        long_sec.Value = cas1_single

    End Sub

    ''' <summary>
    ''' Reverts the dialog to the values last committed to the shared variables.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        rezet()
        dsp_latlong()

    End Sub

    ''' <summary>
    ''' Looks up the selected name in lookup mode to fill the boxes. This is skipped while
    ''' highlight_curr is selecting.
    ''' </summary>
    Private Sub loc_lb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loc_lb.SelectedIndexChanged

        If disable_ichange Then Exit Sub

        load_file(loc_lb.Items.Item(loc_lb.SelectedIndex))
        dsp_latlong()

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub latlong_MaximumSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MaximumSizeChanged

    End Sub

    Private Sub def_rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dsp_latlong()
    End Sub


    Private Sub bst_rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dsp_latlong()

    End Sub

    Private Sub ulc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dsp_latlong()
    End Sub

    ''' <summary>
    ''' Copies the location file to a temporary file, then rewrites the original from it, dropping
    ''' lines whose name matches dell after trimming, ignoring case. Only lines with a comma after
    ''' the first character are written back, so empty lines and lines without such a comma are
    ''' dropped. A line starting with a comma is judged by the text before its second comma.
    ''' </summary>
    Private Sub delly(ByVal dell As String)
        Dim shw As Short
        FileCopy(napp_path & lat_file_name, napp_path & "allavexow_pos.tmp")
        Dim sr As System.IO.StreamReader = New System.IO.StreamReader(System.IO.File.Open(napp_path & "allavexow_pos.tmp", System.IO.FileMode.Open))
        Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(System.IO.File.Open(napp_path & lat_file_name, System.IO.FileMode.Create))

        Do While sr.Peek() >= 0
            Dim strs As String = sr.ReadLine()
            If Not strs = "" Then
                For shw = 1 To Len(strs)
                    If Mid(strs, shw, 1) = "," Then
                        If shw > 1 Then
                            If Not Trim(dell.ToUpper()) = Strings.Left(strs, shw - 1).ToUpper Then
                                sw.WriteLine(strs)
                            End If
                            Exit For
                        End If
                    End If
                Next shw
            End If
        Loop
        sr.Close()
        sw.Close()
    End Sub

    ''' <summary>
    ''' Saves the current place. The file must already exist and the place must be named. If the
    ''' name is already in the file, the user is asked before overwriting. delly then removes every
    ''' line with that name, even when no match was found, before the new line is appended.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        If Dir(napp_path & lat_file_name) = "" Then Exit Sub
        If Not chk_llp() Then Exit Sub
        Dim sr As System.IO.StreamReader = New System.IO.StreamReader(System.IO.File.Open(napp_path & lat_file_name, System.IO.FileMode.Open))
        Dim shw As Short
        Dim msg As String
        Dim strs As String
        Do While sr.Peek() >= 0
            strs = sr.ReadLine()
            If Not strs = "" Then
                For shw = 1 To Len(strs)
                    If Mid(strs, shw, 1) = "," Then
                        If shw > 1 Then strs = Strings.Left(strs, shw - 1)
                        Exit For
                    End If
                Next shw
                ' Only the typed name is trimmed, so a file name with surrounding spaces does not
                ' match here.
                If Trim(city_tb.Text.ToUpper) = strs.ToUpper Then
                    msg = "An entry for   '" & city_tb.Text & "'   already exists, do you wish to overwrite the current settings?"
                    Dim msgg As Short = MsgBox(msg, 4, "Warning")
                    If msgg = MsgBoxResult.No Then
                        sr.Close()
                        Exit Sub
                    Else
                        Exit Do
                    End If
                End If
            End If
        Loop
        sr.Close()
        delly(city_tb.Text)
        Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(System.IO.File.Open(napp_path & lat_file_name, System.IO.FileMode.Append))
        strs = Trim(city_tb.Text) & "," & Trim(latdecbox.Text) & "," & Trim(longdecbox.Text)
        sw.WriteLine(strs)
        sw.Close()

        ' Rebuilds the list, then reloads the saved entry from the file into the boxes.
        ' highlight_curr selects it without triggering another reload.
        load_file("")
        load_file(city_tb.Text)
        highlight_curr(city_tb.Text)

        dsp_latlong()

    End Sub

    ''' <summary>
    ''' Removes every line with the selected name. Rebuilding the list clears the selection, so
    ''' dsp_latlong then disables this button.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sd_butt.Click

        If loc_lb.SelectedIndex = -1 Then Exit Sub
        Dim msg As String
        msg = "The highlighted entry for   '" & loc_lb.Items.Item(loc_lb.SelectedIndex) & "'   will be removed from the listing. Do you wish to continue with delete?"
        Dim msgg As Short = MsgBox(msg, 4, "Warning")
        If msgg = MsgBoxResult.No Then Exit Sub
        delly(loc_lb.Items.Item(loc_lb.SelectedIndex))
        load_file("")

        dsp_latlong()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' The clicked item becomes def_zone, and do_clb redraws the checks so only that item stays
    ''' checked.
    ''' </summary>
    Private Sub clb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clb.SelectedIndexChanged

        If flip Then Exit Sub
        If clb.SelectedIndex = 0 Then def_zone = 0
        If clb.SelectedIndex = 1 Then def_zone = 1
        If clb.SelectedIndex = 2 Then def_zone = 2
        do_clb()

    End Sub

    Private Sub rb_east_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_east.CheckedChanged
        If flip Then Exit Sub
        update_longdec()
    End Sub

    Private Sub lat_deg_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lat_deg.ValueChanged
        If flip Then Exit Sub
        update_latdec()
    End Sub

    Private Sub lat_sec_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lat_sec.ValueChanged
        If flip Then Exit Sub
        update_latdec()
    End Sub

    Private Sub long_deg_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles long_deg.ValueChanged
        If flip Then Exit Sub
        update_longdec()
    End Sub

    Private Sub long_sec_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles long_sec.ValueChanged
        If flip Then Exit Sub
        update_longdec()
    End Sub

    Private Sub rb_west_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_west.CheckedChanged
        If flip Then Exit Sub
        update_longdec()
    End Sub

    ''' <summary>
    ''' Only '-' (45), '.' (46) and the digits 48 to 57 pass the character scan. Spaces, '+', '/'
    ''' and letters such as the 'e' in "1e5" return 999. The 999 result cannot clash with a valid
    ''' value because the callers' ranges are -180 to 180 and 10 to 80.
    ''' </summary>
    Private Function ana_num_text(ByVal stus As String, ByVal nc1 As Single, ByVal nc2 As Single) As Single
        'Analyse a string designed to represent a number for range errors
        'If a fault is found a value of 999 is returned,
        'otherwise the 'stus' string is returned as a single.

        Dim nneg As Byte = 0
        Dim dcount As Byte = 0
        Dim shw As Short
        Dim mum As Single

        On Error GoTo err_trap

        'Look for incorrect characters in string.
        For shw = 1 To Len(stus)
            If Asc(Mid(stus, shw, 1)) < 45 Then Return 999
            If Asc(Mid(stus, shw, 1)) = 47 Then Return 999
            If Asc(Mid(stus, shw, 1)) > 57 Then Return 999
        Next shw

        'Must only have one '-' if it exists at all.
        For shw = 1 To Len(stus)
            If Asc(Mid(stus, shw, 1)) = 45 Then nneg += 1
        Next shw
        If nneg > 1 Then Return 999

        'If there is one '-' then it must in the first character position.
        'The character could not be on it's own (no numbers).
        If nneg = 1 Then
            If Not Asc(Mid(stus, 1, 1)) = 45 Then Return 999
            If Len(stus) = 1 Then Return 999
        End If

        'Must only have zero or or one decimal point. A minus and a decimal point on their own is also classed as no number.
        For shw = 1 To Len(stus)
            If Asc(Mid(stus, shw, 1)) = 46 Then dcount += 1
        Next shw
        If dcount > 1 Then Return 999
        If dcount = 1 And Len(stus) = 1 Then Return 999
        If dcount = 1 And nneg = 1 And Len(stus) = 2 Then Return 999

        'If all the above error trapping is passed then convert string to a number.

        If Len(stus) = 0 Then Return 999
        ' Spaces were already rejected, so Val reads the whole string. For example, "-2.5" gives
        ' -2.5.
        mum = Val(Trim(stus))

        'Say the number is 0.
        If mum = 0 And nc1 <= 0 And nc2 >= 0 Then Return mum

        'If there is a lower limit then exclude anything below it.
        If mum < nc1 Then Return 999

        'If there is an upper limit then exclude anything bigger than it.
        If mum > nc2 Then Return 999

        'If everything else is OK then return the original string value.
        Return mum
' Any runtime error during the checks also returns 999.
err_trap:
        Return 999

    End Function

    ''' <summary>
    ''' Invalid text turns the box orange and leaves the spinners unchanged; "95", for example, is
    ''' outside the range. Valid text updates the spinners under flip so their handlers do not
    ''' rewrite this text.
    ''' </summary>
    Private Sub latdecbox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles latdecbox.TextChanged
        If ana_num_text(latdecbox.Text, lat_lower, lat_upper) = 999 Then
            latdecbox.BackColor = Color.Orange
            Exit Sub
        End If
        latdecbox.BackColor = Color.White
        flip = True
        update_lat_degmin()
        flip = False
    End Sub

    Private Sub lat_deg_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles lat_deg.ControlRemoved

    End Sub

    ''' <summary>
    ''' Same scheme as latitude, with the range -180 to 180. The sign of the text selects the east
    ''' or west radio.
    ''' </summary>
    Private Sub longdecbox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles longdecbox.TextChanged
        If ana_num_text(longdecbox.Text, -180, 180) = 999 Then
            longdecbox.BackColor = Color.Orange
            Exit Sub
        End If
        longdecbox.BackColor = Color.White
        flip = True
        update_long_degmin()
        flip = False
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' A new region changes loc_area, and load_file picks the matching file through get_locfilename
    ''' and rebuilds the list. set_lfile then leaves only that item checked.
    ''' </summary>
    Private Sub area_cb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles area_cb.SelectedIndexChanged

        If flip Then Exit Sub

        If Not loc_area = area_cb.SelectedIndex Then
            loc_area = area_cb.SelectedIndex
            load_file("")

        End If
        set_lfile()

    End Sub

    Private Sub area_cb_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles area_cb.GotFocus

    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    Private Sub GroupBox5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox5.Enter

    End Sub

    ''' <summary>
    ''' Uses the current year, clamped to the selector's maximum. Setting Value fires
    ''' year_sel_ValueChanged, which relabels the zone items.
    ''' </summary>
    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim cur_year As Integer = Year(Now)
        If cur_year > year_sel.Maximum Then cur_year = CInt(year_sel.Maximum)
        year_sel.Value = cur_year
    End Sub

    ''' <summary>
    ''' Not guarded by flip, so it also runs when rezet sets the year.
    ''' </summary>
    Private Sub year_sel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles year_sel.ValueChanged
        do_clb()
    End Sub

End Class
End Namespace
