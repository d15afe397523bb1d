' Imports AxciScape database records into the program's shared data store after the user maps its
' fields onto the system fields. On load the form checks the file header, adds the file's field
' definitions to the shared field tables, fills each mapping combo box with fields of fitting type
' codes, and restores the last mapping from a saved filter line. Button1 then loads the records
' and clears unmapped field names. It can also drop rows or clear coordinates, renames mapped
' fields, applies the upper crown % rule and saves the mapping. Load must run first, because the
' combos and the record pass depend on temp_fields_base and temp_fields_count set there.
Imports System.IO

Namespace allavex
Public Class import_axciscape
    ''' <summary>
    ''' basa is the loop counter of load_set_combo, kept at class level.
    ''' </summary>
    Dim gaza As Integer, basa As Integer
    ''' <summary>
    ''' Read both in Load and in Button1, so it must hold the database path before the form is
    ''' shown.
    ''' </summary>
    Friend axciscape_filename As String = ""
    ''' <summary>
    ''' syst_path is set in Load and reused by Button1 to save the mapping. filterr holds the saved
    ''' line with its prefix when read, and only the tokens when rebuilt.
    ''' </summary>
    Private syst_path As String, filterr As String = ""
    Private Sub import_axciscape_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ia_ucp_val_lab.Text = "80"
        ucp_defa_cb.Checked = True
        ig_xyz_cb.Checked = False
        ' Both the header and field read and a non-zero field count are needed before the combos
        ' can be filled.
        If extract_fields_from_axciscape_databasee(axciscape_filename) = False Then Me.Close()
        If temp_fields_count = 0 Then Me.Close()
        ' The last argument picks the accepted type codes: 0 takes 101 or 103, 1 takes 105 or 106,
        ' and 3 takes 130, which the type and category combos both use.
        load_set_combo(ia_type_cb, "type", "type", type_type_lab, 3)
        load_set_combo(ia_name_cb, "name", "name", type_name_lab, 0)
        load_set_combo(ia_cat_cb, "category", "category", type_cat_lab, 3)
        load_set_combo(ia_tag_cb, "tag", "tag", type_tag_lab, 1)
        load_set_combo(ia_hgt_cb, "height", "height", type_hgt_lab, 1)
        load_set_combo(ia_chgt_cb, "crown_height", "crown height", type_chgt_lab, 1)
        load_set_combo(ia_uhgt_cb, "ultimate_height", "ult height", type_uhgt_lab, 1)
        load_set_combo(ia_ucp_cb, "uc_percent", "upper crown %", type_ucp_lab, 1)
        load_set_combo(ia_n_cb, "north_canopy", "north", type_n_lab, 1)
        load_set_combo(ia_e_cb, "east_canopy", "east", type_e_lab, 1)
        load_set_combo(ia_s_cb, "south_canopy", "south", type_s_lab, 1)
        load_set_combo(ia_w_cb, "west_canopy", "west", type_w_lab, 1)
        load_set_combo(ia_un_cb, "ultimate_north", "ultimate north", type_un_lab, 1)
        load_set_combo(ia_ue_cb, "ultimate_east", "ultimate east", type_ue_lab, 1)
        load_set_combo(ia_us_cb, "ultimate_south", "ultimate south", type_us_lab, 1)
        load_set_combo(ia_uw_cb, "ultimate_west", "ultimate west", type_uw_lab, 1)
        Dim gb As Integer
        syst_path = system_work_path & "\System\axci_import_filters.asr"
        If My.Computer.FileSystem.FileExists(syst_path) Then
            If open_sr(syst_path, "AxciScape Filter File") Then
                If sr.Peek >= 0 Then
                    tp = Trim(sr.ReadLine())
                    If tp <> "" Then filterr = tp
                End If
                sr.Close()
            End If
        End If
        ' Button1 writes the saved line as the five-character prefix followed by comma-ended
        ' tokens, each a letter and a field name, for example "Cheight," for the height combo.
        If Len(filterr) > 5 Then
            If Mid(filterr, 1, 5) = "AQ7vi" Then
                ' The default is switched off here, so only a "QQ" token turns it back on.
                ucp_defa_cb.Checked = False
                unpack_list_strings(Mid(filterr, 6))
                If unpack_listval_count = 0 Then GoTo len0
                For gb = 0 To unpack_listval_count - 1
                    tp = Trim(unpack_listval(gb))
                    If tp <> "" Then
                        ' A token needs a letter plus at least one character; "QQ" passes and "Q"
                        ' alone is skipped.
                        If Len(tp) > 1 Then
                            ' doam fills only empty combos, so a combo already preselected by
                            ' load_set_combo keeps its match and ignores the saved token.
                            doam(ia_name_cb, "A", tp)
                            doam(ia_tag_cb, "B", tp)
                            doam(ia_hgt_cb, "C", tp)
                            doam(ia_chgt_cb, "D", tp)
                            doam(ia_uhgt_cb, "E", tp)
                            doam(ia_type_cb, "F", tp)
                            doam(ia_ucp_cb, "G", tp)
                            doam(ia_n_cb, "H", tp)
                            doam(ia_e_cb, "I", tp)
                            doam(ia_s_cb, "J", tp)
                            doam(ia_w_cb, "K", tp)
                            doam(ia_un_cb, "L", tp)
                            doam(ia_ue_cb, "M", tp)
                            doam(ia_us_cb, "N", tp)
                            doam(ia_uw_cb, "O", tp)
                            ' A P token replaces the "80" set at the top with the saved default
                            ' percentage.
                            If Mid(tp, 1, 1) = "P" Then ia_ucp_val_lab.Text = Mid(tp, 2)
                            If Mid(tp, 1, 1) = "Q" Then ucp_defa_cb.Checked = True
                            doam(ia_cat_cb, "R", tp)
                        End If
                    End If
                Next
            End If
        End If
len0:
    End Sub
    ''' <summary>
    ''' For example, doam(ia_hgt_cb, "C", "Cht") sets the text to "ht" when the combo is blank, and
    ''' does nothing otherwise.
    ''' </summary>
    Private Sub doam(jaba As ComboBox, nada As String, mp As String)
        If jaba.Text = "" Then
            If Mid(mp, 1, 1) = nada Then jaba.Text = Mid(mp, 2)
        End If
    End Sub
    ''' <summary>
    ''' The blank first item lets "" mean the field is unmapped. The scan reads only the entries
    ''' from temp_fields_base up to temp_fields_base + temp_fields_count - 1. A field whose name
    ''' equals fnam is preselected, while filter 2 preselects each fitting field, so the last one
    ''' wins.
    ''' </summary>
    Private Sub load_set_combo(ji As ComboBox, fnam As String, tit As String, laba As Label, fillter As Short)
        Dim gaa As Boolean
        laba.Text = tit.ToUpper & " " & "(" & fnam & ")"
        ji.Items.Clear()
        ji.Items.Add("")
        For basa = 0 To temp_fields_count - 1
            gaa = False
            If fillter = 1 Then
                If fields_typea(basa + temp_fields_base) = 105 Or fields_typea(basa + temp_fields_base) = 106 Then gaa = True
            End If
            If fillter = 2 Then
                If fields_typea(basa + temp_fields_base) = 100 Then gaa = True
            End If
            If fillter = 0 Then
                If fields_typea(basa + temp_fields_base) = 101 Or fields_typea(basa + temp_fields_base) = 103 Then gaa = True
            End If
            If fillter = 3 Then
                If fields_typea(basa + temp_fields_base) = 130 Then gaa = True
            End If
            If gaa Then
                ji.Items.Add(fields_name(basa + temp_fields_base))
                If fields_name(basa + temp_fields_base) = fnam Then
                    ji.Text = fields_name(basa + temp_fields_base)
                Else
                    If fillter = 2 Then
                        ji.Text = fields_name(basa + temp_fields_base)
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' The file is opened twice. First only its header line is read, and it must equal
    ''' "AXdbt_901_01" exactly, or message 6 is shown and False is returned.
    ''' </summary>
    Private Function extract_fields_from_axciscape_databasee(sus As String) As Boolean
        If Not File.Exists(sus) Then Return False
        If Not open_sr(sus, "AxciScape File") Then Return False
        Dim ff As String = sr.ReadLine()
        sr.Close()
        If ff <> "AXdbt_901_01" Then
            do_a_message(6, 0, "", True)
            Return False
        End If
        If get_axciscape_templatee(sus) < 0 Then Return False
        Return True
    End Function
    ''' <summary>
    ''' New field entries are placed after the current fields_count. The two lines after the header
    ''' position are skipped, and each remaining trimmed line goes to
    ''' Form1.scan_for_template_entree. The function returns -1 only when the file cannot be opened.
    ''' </summary>
    Private Function get_axciscape_templatee(kus As String) As Short
        temp_fields_base = fields_count
        temp_fields_count = 0
        preset_blank_fields(temp_fields_base + temp_fields_count)
        If Not open_sr(kus, "AxciScape File") Then Return -1
        sr.ReadLine()
        sr.ReadLine()
        Do While sr.Peek >= 0
            Form1.scan_for_template_entree(Trim(sr.ReadLine()), False)
        Loop
        sr.Close()
        Return 0
    End Function
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' In default mode the typed percentage must lie in 0–100. Otherwise a source field must be
        ' chosen for upper crown %.
        If ucp_defa_cb.Checked Then
            If Val(ia_ucp_val_lab.Text) < 0 Or Val(ia_ucp_val_lab.Text) > 100 Then
                MsgBox("Error - Upper Crown % default value must be in range of 0-100")
                Exit Sub
            End If
        Else
            If ia_ucp_cb.Text = "" Then
                MsgBox("Error - Upper Crown % value not set")
                Exit Sub
            End If
        End If
        ' Only the records this import adds are remapped; a merge keeps the existing ones as they are.
        Dim first_new As Integer = If(add_edb_cb.Checked, data_count, 0)
        If Not Form1.load_true_database(True, False, axciscape_filename, False, add_edb_cb.Checked, True) Then Me.Close() : Exit Sub
        If data_count <= 0 Then Me.Close()
        Dim gaa As Integer, gac As Boolean
        Dim gab As Integer
        ' This pass must run before the renaming pass. Once a source name such as "ht" is renamed
        ' to "height", verif would no longer find it in any combo and would blank it.
        For gaa = first_new To data_count - 1
            unpack_data_linea(data(gaa))
            If unpack_data_count <> 0 Then
                For gab = 0 To unpack_data_count - 1
                    unpack_data_name(gab) = verif(unpack_data_name(gab))
                Next
                data(gaa) = repack_data_line()
            End If
        Next
        ' Rows are removed first, because the coordinate clearing below sets unpack_svr_mtypa to 0
        ' on every new row.
        If ig_xyz_line_cb.Checked Then remove_rows_with_lines(first_new)
        If ig_xyz_cb.Checked Then
            For gaa = first_new To data_count - 1
                unpack_data_linea(data(gaa))
                unpack_svr_mtypa = 0 : unpack_svr_xyz = ""
                data(gaa) = repack_data_line()
            Next
        End If
        ' gac records whether the record already has a uc_percent field. If it does, the default
        ' overwrites that field; if not, one is appended after the loop.
        For gaa = first_new To data_count - 1
            gac = False
            unpack_data_linea(data(gaa))
            If unpack_data_count <> 0 Then
                For gab = 0 To unpack_data_count - 1
                    ' Each field position is checked against every combo in this order. If two
                    ' combos name the same source field, the first call renames it and later calls
                    ' no longer match. For example, category and name both set to "id" give
                    ' "category".
                    doapinse(ia_cat_cb.Text, gab, "category")
                    doapinse(ia_name_cb.Text, gab, "name")
                    doapinse(ia_tag_cb.Text, gab, "tag")
                    doapinse(ia_type_cb.Text, gab, "type")
                    doapinse(ia_hgt_cb.Text, gab, "height")
                    doapinse(ia_uhgt_cb.Text, gab, "ultimate_height")
                    doapinse(ia_chgt_cb.Text, gab, "crown_height")
                    If ucp_defa_cb.Checked = False Then
                        doapinse(ia_ucp_cb.Text, gab, "uc_percent")
                    Else
                        If unpack_data_name(gab) = "uc_percent" Then
                            unpack_data_data(gab) = Val(ia_ucp_val_lab.Text)
                            gac = True
                        End If
                    End If
                    doapinse(ia_n_cb.Text, gab, "north_canopy")
                    doapinse(ia_s_cb.Text, gab, "south_canopy")
                    doapinse(ia_e_cb.Text, gab, "east_canopy")
                    doapinse(ia_w_cb.Text, gab, "west_canopy")
                    doapinse(ia_un_cb.Text, gab, "ultimate_north")
                    doapinse(ia_us_cb.Text, gab, "ultimate_south")
                    doapinse(ia_ue_cb.Text, gab, "ultimate_east")
                    doapinse(ia_uw_cb.Text, gab, "ultimate_west")
                Next
            End If
            If ucp_defa_cb.Checked Then
                If gac = False Then
                    ' chk_array is called before writing at index unpack_data_count, which is one
                    ' past the last filled entry.
                    chk_array("unpack", 5, 1, False)
                    unpack_data_name(unpack_data_count) = "uc_percent"
                    unpack_data_data(unpack_data_count) = Val(ia_ucp_val_lab.Text)
                    unpack_data_count += 1
                End If
            End If
            data(gaa) = repack_data_line()
        Next
        modify_data_file(20, 0, "", "", "", False)
        ' The mapping is rebuilt with the same letters that Load reads back. P is written whenever
        ' the label has text, and "QQ," only when the default is on.
        filterr = ""
        If ia_name_cb.Text <> "" Then filterr &= ("A" & ia_name_cb.Text & ",")
        If ia_tag_cb.Text <> "" Then filterr &= ("B" & ia_tag_cb.Text & ",")
        If ia_hgt_cb.Text <> "" Then filterr &= ("C" & ia_hgt_cb.Text & ",")
        If ia_chgt_cb.Text <> "" Then filterr &= ("D" & ia_chgt_cb.Text & ",")
        If ia_uhgt_cb.Text <> "" Then filterr &= ("E" & ia_uhgt_cb.Text & ",")
        If ia_type_cb.Text <> "" Then filterr &= ("F" & ia_type_cb.Text & ",")
        If ia_ucp_cb.Text <> "" Then filterr &= ("G" & ia_ucp_cb.Text & ",")
        If ia_n_cb.Text <> "" Then filterr &= ("H" & ia_n_cb.Text & ",")
        If ia_e_cb.Text <> "" Then filterr &= ("I" & ia_e_cb.Text & ",")
        If ia_s_cb.Text <> "" Then filterr &= ("J" & ia_s_cb.Text & ",")
        If ia_w_cb.Text <> "" Then filterr &= ("K" & ia_w_cb.Text & ",")
        If ia_un_cb.Text <> "" Then filterr &= ("L" & ia_un_cb.Text & ",")
        If ia_ue_cb.Text <> "" Then filterr &= ("M" & ia_ue_cb.Text & ",")
        If ia_us_cb.Text <> "" Then filterr &= ("N" & ia_us_cb.Text & ",")
        If ia_uw_cb.Text <> "" Then filterr &= ("O" & ia_uw_cb.Text & ",")
        If ia_ucp_val_lab.Text <> "" Then filterr &= ("P" & ia_ucp_val_lab.Text & ",")
        If ucp_defa_cb.Checked Then filterr &= ("QQ,")
        If ia_cat_cb.Text <> "" Then filterr &= ("R" & ia_cat_cb.Text & ",")
        If filterr <> "" Then
            ' If the filter file cannot be created, the handler jumps past the follow-up calls and
            ' leaves the form open.
            If Not create_sw(syst_path) Then GoTo len1
            sw.WriteLine("AQ7vi" & filterr)
            sw.Close()
        End If
        latlong_SETi = False
        Form1.ensure_file_mandatory_correctorr()
        Me.Close()
len1:
    End Sub
    ''' <summary>
    ''' This renames only a field whose current name equals the chosen combo text. A blank combo
    ''' renames nothing.
    ''' </summary>
    Private Sub doapinse(definedCBname As String, upak_index As Integer, trueSYSTfieldname As String)
        If definedCBname = "" Then Exit Sub
        If definedCBname <> unpack_data_name(upak_index) Then Exit Sub
        unpack_data_name(upak_index) = trueSYSTfieldname
    End Sub
    ''' <summary>
    ''' The rows are compacted in place. The write index gha never passes the read index gbe, and
    ''' rows before first_new are left as they are. For example, with new rows 5, 6 and 7 where row
    ''' 6 is dropped, row 7 moves to 6 and data_count becomes 7. A kept row is stored as
    ''' repack_data_line returns it after update_fields_userdata has run for that row.
    ''' </summary>
    Private Sub remove_rows_with_lines(first_new As Integer)
        Dim gha As Integer
        Dim gbe As Integer
        gha = first_new
        For gbe = first_new To data_count - 1
            update_fields_userdata(gbe, 0, False)
            If fields_svr_mtypa < 2 Then data(gha) = repack_data_line() : gha += 1
        Next
        data_count = gha
    End Sub
    ''' <summary>
    ''' A name is kept only if some combo selects it; otherwise it is returned as "". For example,
    ''' with only "ht" mapped, "colour" becomes "".
    ''' </summary>
    Private Function verif(blabb As String) As String
        If ia_name_cb.Text = blabb Then Return blabb
        If ia_tag_cb.Text = blabb Then Return blabb
        If ia_hgt_cb.Text = blabb Then Return blabb
        If ia_chgt_cb.Text = blabb Then Return blabb
        If ia_uhgt_cb.Text = blabb Then Return blabb
        If ia_type_cb.Text = blabb Then Return blabb
        If ia_cat_cb.Text = blabb Then Return blabb
        If ia_ucp_cb.Text = blabb Then Return blabb
        If ia_n_cb.Text = blabb Then Return blabb
        If ia_e_cb.Text = blabb Then Return blabb
        If ia_s_cb.Text = blabb Then Return blabb
        If ia_w_cb.Text = blabb Then Return blabb
        If ia_un_cb.Text = blabb Then Return blabb
        If ia_ue_cb.Text = blabb Then Return blabb
        If ia_us_cb.Text = blabb Then Return blabb
        If ia_uw_cb.Text = blabb Then Return blabb
        Return ""
    End Function
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub ia_ucp_val_lab_Click(sender As Object, e As EventArgs) Handles ia_ucp_val_lab.Click
        ' Only the first returned text is used, passed through Val, so a non-numeric entry becomes
        ' 0. The 0–100 check happens only in Button1.
        AXIOM.idf_index = -96 : AXIOM.use_mn_cb.Checked = False : AXIOM.ShowDialog()
        If AXIOM.ret_text_count <> 0 Then ia_ucp_val_lab.Text = Val(AXIOM.ret_texti(0))
    End Sub
    Private Sub Label44_Click(sender As Object, e As EventArgs) Handles Label44.Click
        Call helpme("dxf_import")
    End Sub
End Class
End Namespace
