Namespace allavex
Public Class import_form

    Friend import_path As String = ""
    Dim clm_names() As String = {}
    Dim sett_path As String

    ''' <summary>
    ''' The separator and the X, Y and Z column names of the last import are read back from
    ''' text_import_filters.axr, one per line.
    ''' </summary>
    Private Sub import_form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        import_returnn = 0
        sep_cb.Items.AddRange(New String() {"Tab", "Space", ",", ";", "#", "*", "/", "_", "-", ".", "\", "|"})
        sep_cb.Text = ","
        sett_path = system_work_path & "\Active\text_import_filters.axr"
        If System.IO.File.Exists(sett_path) AndAlso open_sr(sett_path, "Text Import Settings File") Then
            If sr.Peek <> -1 Then sep_cb.Text = sr.ReadLine()
            If sr.Peek <> -1 Then x_cb.Text = sr.ReadLine()
            If sr.Peek <> -1 Then y_cb.Text = sr.ReadLine()
            If sr.Peek <> -1 Then z_cb.Text = sr.ReadLine()
            sr.Close()
        End If
    End Sub

    Private Function split_line(ByVal ln As String) As String()
        Dim sep As String = sep_cb.Text
        If sep = "Tab" Then sep = vbTab
        If sep = "Space" Then sep = " "
        Dim pz() As String = Split(ln, sep)
        For i = 0 To pz.Length - 1
            pz(i) = Trim(pz(i)).Trim(""""c)
        Next
        Return pz
    End Function

    ''' <summary>
    ''' A column goes to the field whose name or grid title matches its heading, in any case. The
    ''' X, Y and Z columns give the map point (the type 100 field) instead.
    ''' </summary>
    Private Function get_clm_field(ByVal clm As Integer) As Integer
        If clm_names(clm) = x_cb.Text Or clm_names(clm) = y_cb.Text Or clm_names(clm) = z_cb.Text Then Return -1
        For i = 0 To fields_count - 1
            If fields_typea(i) <> 100 Then
                If LCase(fields_name(i)) = LCase(clm_names(clm)) Or LCase(fields_gridtitle(i)) = LCase(clm_names(clm)) Then Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Reads the heading line of the file and lists its columns; called again when the separator
    ''' changes.
    ''' </summary>
    Friend Sub read_headings()
        Dim xs As String = x_cb.Text, ys As String = y_cb.Text, zs As String = z_cb.Text
        clm_names = New String() {}
        If import_path <> "" AndAlso open_sr(import_path, "Text Import File") Then
            If sr.Peek <> -1 Then clm_names = split_line(sr.ReadLine())
            sr.Close()
        End If
        file_lab.Text = import_path
        For Each cb As ComboBox In New ComboBox() {x_cb, y_cb, z_cb}
            cb.Items.Clear()
            cb.Items.Add("")
            cb.Items.AddRange(clm_names)
        Next
        x_cb.Text = xs : y_cb.Text = ys : z_cb.Text = zs
        show_clms()
    End Sub

    Private Sub show_clms() Handles x_cb.TextChanged, y_cb.TextChanged, z_cb.TextChanged
        tp = ""
        For i = 0 To clm_names.Length - 1
            If get_clm_field(i) >= 0 Then tp = tp & clm_names(i) & " > " & fields_name(get_clm_field(i)) & nl
        Next
        If tp = "" Then tp = "No column heading matches a field name."
        clm_lab.Text = tp
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim ofd As New OpenFileDialog
        ofd.Title = "Open Text File"
        ofd.Filter = "Text Files (*.txt;*.csv)|*.txt;*.csv|All Files (*.*)|*.*"
        If ofd.ShowDialog() <> DialogResult.OK Then Exit Sub
        import_path = ofd.FileName
        read_headings()
    End Sub

    Private Sub sep_cb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles sep_cb.SelectedIndexChanged
        If import_path <> "" Then read_headings()
    End Sub

    ''' <summary>
    ''' Every line after the heading becomes one record, added after the current ones, and the
    ''' first of them becomes current. A record gets a map point when the X and Y columns are
    ''' chosen. Values the record format can not hold are left out and reported once.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If clm_names.Length = 0 Then
            MsgBox("No text file with a heading line is selected!", 16, "Error")
            Exit Sub
        End If
        Dim xc As Integer = Array.IndexOf(clm_names, x_cb.Text)
        Dim yc As Integer = Array.IndexOf(clm_names, y_cb.Text)
        Dim zc As Integer = Array.IndexOf(clm_names, z_cb.Text)
        If x_cb.Text = "" Then xc = -1
        If y_cb.Text = "" Then yc = -1
        If z_cb.Text = "" Then zc = -1
        If Not open_sr(import_path, "Text Import File") Then Exit Sub
        Dim errfl As Boolean = False
        Dim pz() As String
        Dim first_new As Integer = data_count
        sr.ReadLine()
        Do While sr.Peek <> -1
            tp = sr.ReadLine()
            If Trim(tp) = "" Then Continue Do
            pz = split_line(tp)
            unpack_data_linea("")
            For i = 0 To Math.Min(pz.Length, clm_names.Length) - 1
                If pz(i) <> "" AndAlso get_clm_field(i) >= 0 Then
                    If text_chk(3, pz(i), "", True, False) Then
                        repack_field_into_unpstak(fields_name(get_clm_field(i)), pz(i))
                    Else
                        errfl = True
                    End If
                End If
            Next
            If xc >= 0 And yc >= 0 And xc < pz.Length And yc < pz.Length Then
                unpack_svr_mtypa = 0
                unpack_svr_xyz = Val(pz(xc)) * map_units_factor & "x" & Val(pz(yc)) * map_units_factor & "y" & If(zc >= 0 And zc < pz.Length, Val(pz(zc)), 0) * map_units_factor & "z"
            End If
            chk_array("data", 5, 1, False)
            data(data_count) = repack_data_line()
            data_count += 1
        Loop
        sr.Close()
        If data_count > first_new Then
            current_index = first_new
            import_returnn = 1
        End If
        If create_sw(sett_path) Then
            sw.WriteLine(sep_cb.Text)
            sw.WriteLine(x_cb.Text)
            sw.WriteLine(y_cb.Text)
            sw.WriteLine(z_cb.Text)
            sw.Close()
        End If
        If errfl Then MsgBox("Illegal characters detected - some values have been ignored.", vbInformation, "AllaVexow R4")
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
End Namespace
