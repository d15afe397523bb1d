' Validates typed text against numbered character rules and rewrites the records held in data(),
' each a "name#value~" string. modify_data_file walks the records, applies one operation code to
' the shared unpack_* arrays, and writes changed records back through repack_data_line. The xyz
' coordinates move through text and back: decode_xyz_field_stringy fills xyz_array and xyz_count,
' which store_convert_mxyz reads, so a decode must come before any edit and store. The smaller
' parsers fill shared arrays that later callers read, such as the combo and list loaders. The
' polygon routines test a point against sxya_plot_array and fill shadow polygons onto P_gra.
Namespace allavex
Partial Module main_mod
    ''' <summary>
    ''' Returns True when tixe passes the rule picked by tipe. Codes 1 to 7 each map to one checker,
    ''' and any other code returns False. The failure message is shown unless no_message is True.
    ''' </summary>
    Friend Function text_chk(ByVal tipe As Short, ByVal tixe As String, ByVal title As String, ByVal no_message As Boolean, ByVal make_error_if_no_data As Boolean) As Boolean
        If make_error_if_no_data Then
            ' Only with make_error_if_no_data does blank or all-space text fail here; without it,
            ' empty text goes to the checkers and they decide.
            If Trim(tixe) = "" Then
                If no_message = False Then MsgBox("No data is present!", MsgBoxStyle.Critical, title)
                Return False
            End If
        End If
        ' When rule 7 fails, the message is shown and control falls through the later blocks, none
        ' of which match 7, to the final Return False.
        If tipe = 7 Then
            If chk_text_splegal(tixe) = True Then Return True
            If no_message = False Then MsgBox("Only A-Z, a-z, 0-9, (),[], Space or _ accepted.", MsgBoxStyle.Critical, title & " - Illegal characters used.")
        End If
        If tipe = 1 Or tipe = 2 Then
            Dim bnn As Boolean = False
            ' The first checker flag is True only for tipe 2. The message mentions "space " only
            ' when that flag is False, so tipe 1 reads "Only A-Z, a-z, 0-9, space or _ accepted."
            If tipe = 2 Then bnn = True
            If chk_text_legall(bnn, False, tixe) = True Then Return True
            ' tp is shared module state, so it is reset before the message text is built.
            tp = ""
            If bnn = False Then tp = "space "
            If no_message = False Then MsgBox("Only A-Z, a-z, 0-9, " & tp & "or _ accepted.", MsgBoxStyle.Critical, title & " - Illegal characters used.")
        End If
        If tipe = 3 Then
            If chk_text_legal2(tixe) = True Then Return True
            If no_message = False Then MsgBox("Non-typical text and the use of  # ~ | ^  characters are not permitted.", MsgBoxStyle.Critical, title & " - Illegal characters used.")
        End If
        If tipe = 4 Then
            If chk_positive_number_string_is_legal(tixe, False) = True Then Return True
            If no_message = False Then MsgBox("Only 0-9 characters are permitted.", MsgBoxStyle.Critical, title & " - Illegal characters used.")
        End If
        If tipe = 5 Then
            If chk_positive_number_string_is_legal(tixe, True) = True Then Return True
            If no_message = False Then MsgBox("Only 0-9 and . characters are permitted.", MsgBoxStyle.Critical, title & " - Illegal characters used.")
        End If
        If tipe = 6 Then
            If chk_negnumber_string_is_legal(tixe) = True Then Return True
            If no_message = False Then MsgBox("Only 0-9 and .- characters are permitted.", MsgBoxStyle.Critical, title & " - Illegal characters used.")
        End If
        Return False
    End Function

    ''' <summary>
    ''' Unlike text_chk, it has no empty-data check, and it sends tipe 7 through chk_text_legall
    ''' with the first flag True and the second False. Tipe 2 sets both flags True.
    ''' </summary>
    Friend Function text_chk_org(ByVal tipe As Short, ByVal tixe As String, ByVal title As String, ByVal no_message As Boolean) As Boolean
        If tipe = 1 Or tipe = 2 Or tipe = 7 Then
            Dim bnn As Boolean = False, pnn As Boolean = False
            If tipe = 7 Then bnn = True
            If tipe = 2 Then bnn = True : pnn = True
            If chk_text_legall(bnn, pnn, tixe) = True Then Return True
            tp = ""
            ' The message lists space and period only where the matching flag is False. Tipe 1
            ' gives "space , period ", tipe 7 gives "period ", and tipe 2 gives an empty list.
            If bnn = False Then tp = tp & "space "
            ' The nested single-line If adds the separator only when a period will follow and tp
            ' already holds text.
            If pnn = False Then If tp <> "" Then tp = tp & ", "
            If pnn = False Then tp = tp & "period "
            If no_message = False Then MsgBox("Only A-Z, a-z, 0-9, " & tp & "or _ accepted.", MsgBoxStyle.Critical, title & " - Illegal characters used.")
        End If
        If tipe = 3 Then
            If chk_text_legal2(tixe) = True Then Return True
            If no_message = False Then MsgBox("Non-typical text and the use of  # ~ | ^  characters are not permitted.", MsgBoxStyle.Critical, title & " - Illegal characters used.")
        End If
        If tipe = 4 Then
            If chk_positive_number_string_is_legal(tixe, False) = True Then Return True
            If no_message = False Then MsgBox("Only 0-9 characters are permitted.", MsgBoxStyle.Critical, title & " - Illegal characters used.")
        End If
        If tipe = 5 Then
            If chk_positive_number_string_is_legal(tixe, True) = True Then Return True
            If no_message = False Then MsgBox("Only 0-9 and . characters are permitted.", MsgBoxStyle.Critical, title & " - Illegal characters used.")
        End If
        If tipe = 6 Then
            If chk_negnumber_string_is_legal(tixe) = True Then Return True
            If no_message = False Then MsgBox("Only 0-9 and .- characters are permitted.", MsgBoxStyle.Critical, title & " - Illegal characters used.")
        End If
        Return False
    End Function
    ''' <summary>
    ''' Serialises the unpack_* state into one record. Optional SVD and SVK entries carry value "t",
    ''' SVM carries the type number and SVX the coordinate text. Then every pair with a non-empty
    ''' name is written. Example: marked, type 2, pair h=5 gives "SVK#t~SVM#2~h#5~".
    ''' </summary>
    Friend Function repack_data_line() As String
        Dim tinx As String = ""
        If unpack_svr_disabledd = True Then tinx = tinx & "SVD#" & "t" & "~"
        If unpack_svr_marked = True Then tinx = tinx & "SVK#" & "t" & "~"
        If unpack_svr_mtypa <> 0 Then tinx = tinx & "SVM#" & unpack_svr_mtypa & "~"
        If unpack_svr_xyz <> "" Then tinx = tinx & "SVX#" & unpack_svr_xyz & "~"
        ' With no name/value pairs, the header entries are returned without going through
        ' clean_text.
        If unpack_data_count = 0 Then Return tinx
        For i = 0 To unpack_data_count - 1
            ' Skipping blank names is how a pair gets deleted: blank its name, then repack.
            If unpack_data_name(i) <> "" Then
                tinx = tinx & unpack_data_name(i) & "#"
                tinx = tinx & unpack_data_data(i) & "~"
            End If
        Next i
        Return clean_text(tinx)
    End Function
    ''' <summary>
    ''' Applies operation Kont to every record in data(). For each record, update_fields_userdata
    ''' runs first. The chosen block then edits the unpack_* arrays, and only records flagged
    ''' field_modified are rewritten through repack_data_line.
    ''' </summary>
    Friend Sub modify_data_file(ByVal Kont As Short, ByVal field_indx As Integer, ByVal field_namea As String, ByVal mod_value1 As String, ByVal mod_value2 As String, ByVal mod_bool As Boolean)
        ' Takes a snapshot of xx1, yy1 and zz1 before the loop. They are the offsets for Kont 30
        ' and the factors for Kont 31, so the caller must set them first.
        Dim min_x As Double = xx1
        Dim min_y As Double = yy1
        Dim min_z As Double = zz1
        ' Only Kont 1 writes a result here; every other code leaves it at 0.
        mdf_return_integer = 0
        Dim templine As String
        Dim tp1 As Integer
        Dim hfound As Boolean
        ' Kont 41 divides by mod_value1, so a zero or negative divisor stops the run before any
        ' record changes.
        If Kont = 41 And Val(mod_value1) <= 0 Then Exit Sub
        If data_count = 0 Then Exit Sub
        Dim field_modified As Boolean
        For tp1 = 0 To data_count - 1
            field_modified = False
            update_fields_userdata(tp1, 1, False)

            If Kont = 20 Then  'check for clean "unpack_data_name"
                field_modified = True
                ' Any pair whose name get_field_index_from_name cannot resolve (a negative result)
                ' gets a blank name, and repack then drops it.
                For kvar = 0 To unpack_data_count - 1
                    If get_field_index_from_name(unpack_data_name(kvar)) < 0 Then unpack_data_name(kvar) = ""
                Next kvar
            End If
            ' This sets the field to Val(mod_value1), adding the pair if it is missing. It then
            ' steps mod_value1 by mod_value2 for the next record. Example: "10" and "5" give 10,
            ' 15, 20 across three records. The caller's string is not changed because it is passed
            ' ByVal.
            If Kont = 100 Then  'set numeric value, then step it by mod_value2 for the next record
                hfound = False
                For kvar = 0 To unpack_data_count - 1
                    If field_namea = unpack_data_name(kvar) Then
                        hfound = True
                        unpack_data_data(kvar) = Val(mod_value1)
                    End If
                Next kvar
                If hfound = False Then
                    ' chk_array is called just before each append at index unpack_data_count, here
                    ' and in the other appending blocks.
                    chk_array("unpack", 5, 1, False)
                    unpack_data_name(unpack_data_count) = field_namea
                    unpack_data_data(unpack_data_count) = Val(mod_value1)
                    unpack_data_count = unpack_data_count + 1
                End If
                field_modified = True
                mod_value1 = Val(mod_value1) + Val(mod_value2)
            End If

            If Kont = 1 Then  'return highest value this field
                ' This skips the record at current_index, so the result is the highest value among
                ' the other records. Because it starts at 0, values that are all zero or negative
                ' leave 0.
                If tp1 = current_index Then GoTo majump
                If Val(fields_userdata(field_indx)) > mdf_return_integer Then
                    mdf_return_integer = Val(fields_userdata(field_indx))
                End If
majump:
            End If

            ' This empties every pair with that name but never adds a missing one. The record is
            ' still rewritten.
            If Kont = 7 Then  'clear value of this FIELD
                For kvar = 0 To unpack_data_count - 1
                    If field_namea = unpack_data_name(kvar) Then
                        unpack_data_data(kvar) = ""
                    End If
                Next kvar
                field_modified = True
            End If

            ' Kont 21 and 22 only toggle the flag that repack_data_line writes as "SVK#t~" or
            ' leaves out.
            If Kont = 21 Then  'mark SVG
                unpack_svr_marked = True
                field_modified = True
            End If
            If Kont = 22 Then  'UNmark SVG
                unpack_svr_marked = False
                field_modified = True
            End If

            ' This overwrites every pair named field_namea, or appends one when none exists.
            If Kont = 8 Then  'replace value in SVM line
                hfound = False
                For kvar = 0 To unpack_data_count - 1
                    If field_namea = unpack_data_name(kvar) Then
                        hfound = True
                        unpack_data_data(kvar) = mod_value1
                    End If
                Next kvar
                If hfound = False Then
                    chk_array("unpack", 5, 1, False)
                    unpack_data_name(unpack_data_count) = field_namea
                    unpack_data_data(unpack_data_count) = mod_value1
                    unpack_data_count = unpack_data_count + 1
                End If
                field_modified = True
            End If
            ' Only the first matching pair is passed through extract_a_value. A record with no
            ' match is not rewritten.
            If Kont = 9 Then  'read value from SVM line
                hfound = False
                For kvar = 0 To unpack_data_count - 1
                    If field_namea = unpack_data_name(kvar) Then
                        unpack_data_data(kvar) = extract_a_value(unpack_data_data(kvar))
                        field_modified = True
                        Exit For
                    End If
                Next kvar
            End If

            ' Kont 50 changes the first matching value to upper case, and Kont 51 to lower case.
            If Kont = 50 Or Kont = 51 Then 'change to UPPER using SVM field
                For kvar = 0 To unpack_data_count - 1
                    If field_namea = unpack_data_name(kvar) Then
                        If Kont = 50 Then unpack_data_data(kvar) = unpack_data_data(kvar).ToUpper
                        If Kont = 51 Then unpack_data_data(kvar) = unpack_data_data(kvar).ToLower
                        field_modified = True
                        Exit For
                    End If
                Next kvar
            End If

            ' This splits the first matching value on commas, applies Val(mod_value1) to each
            ' element, and joins them again. Example: "2,4" with Kont 40 and "3" gives "6,12".
            ' Non-numeric elements count as 0 through Val. An empty list leaves the record
            ' unchanged.
            If Kont = 40 Or Kont = 41 Or Kont = 42 Or Kont = 43 Then 'Change value of list using ONE value from FIELD.
                For kvar = 0 To unpack_data_count - 1
                    If field_namea = unpack_data_name(kvar) Then
                        unpack_list_strings(unpack_data_data(kvar))
                        If unpack_listval_count = 0 Then Exit For
                        tp = ""
                        For kvarr = 0 To unpack_listval_count - 1
                            If kvarr <> 0 Then tp = tp & ","
                            If Kont = 40 Then tp = tp & Val(unpack_listval(kvarr)) * Val(mod_value1)
                            If Kont = 41 Then tp = tp & Val(unpack_listval(kvarr)) / Val(mod_value1)
                            If Kont = 42 Then tp = tp & Val(unpack_listval(kvarr)) + Val(mod_value1)
                            If Kont = 43 Then tp = tp & Val(unpack_listval(kvarr)) - Val(mod_value1)
                        Next kvarr
                        field_modified = True
                        unpack_data_data(kvar) = tp
                        Exit For
                    End If
                Next kvar
            End If

            ' This copies the value of field_namea (the last match, or empty when there is none)
            ' into the field named mod_value1, creating that field if needed.
            If Kont = 99 Then  'replace field with other field
                templine = ""
                For kvar = 0 To unpack_data_count - 1
                    If field_namea = unpack_data_name(kvar) Then
                        templine = unpack_data_data(kvar)
                    End If
                Next kvar
                hfound = False
                For kvar = 0 To unpack_data_count - 1
                    If mod_value1 = unpack_data_name(kvar) Then
                        unpack_data_data(kvar) = templine
                        hfound = True
                    End If
                Next kvar
                If hfound = False Then
                    chk_array("unpack", 5, 1, False)
                    unpack_data_name(unpack_data_count) = mod_value1
                    unpack_data_data(unpack_data_count) = templine
                    unpack_data_count = unpack_data_count + 1
                End If
                field_modified = True
            End If

            ' Kont 6 clears mod_value1 and sets every match to mod_value2. Kont 5 with an empty
            ' mod_value1 fills only empty values; otherwise it does a substring Replace.
            If Kont = 5 Or Kont = 6 Then
                If Kont = 6 Then mod_value1 = ""
                hfound = False
                For kvar = 0 To unpack_data_count - 1
                    If field_namea = unpack_data_name(kvar) Then
                        hfound = True
                        If Kont = 6 Then
                            unpack_data_data(kvar) = mod_value2
                        Else
                            If mod_value1 = "" Then  'change only if field is empty.
                                If unpack_data_data(kvar) = "" Then unpack_data_data(kvar) = mod_value2
                            Else
                                unpack_data_data(kvar) = unpack_data_data(kvar).Replace(mod_value1, mod_value2)
                            End If
                        End If
                    End If
                Next kvar
                ' A missing field is created only when mod_value1 is empty. Kont 6 can therefore
                ' append, but Kont 5 in replace mode never does.
                If hfound = False And mod_value1 = "" Then
                    chk_array("unpack", 5, 1, False)
                    unpack_data_name(unpack_data_count) = field_namea
                    unpack_data_data(unpack_data_count) = mod_value2
                    unpack_data_count = unpack_data_count + 1
                End If
                field_modified = True
            End If

            ' For a ring of more than three points whose last point equals its first, the
            ' duplicate last point is dropped. Example: five points closing on the start become
            ' four. Type 2 is then promoted to 3.
            If Kont = 2 Then
                If unpack_svr_xyz <> "" Then
                    decode_xyz_field_stringy(unpack_svr_xyz)
                    If xyz_count <> 0 And xyz_count > 3 Then
                        If xyz_array(0, 0) = xyz_array(0, xyz_count - 1) And xyz_array(1, 0) = xyz_array(1, xyz_count - 1) And xyz_array(2, 0) = xyz_array(2, xyz_count - 1) Then
                            xyz_count = xyz_count - 1 'drop one point.
                            If unpack_svr_mtypa = 2 Or unpack_svr_mtypa = 3 Then unpack_svr_mtypa = 3
                            unpack_svr_xyz = store_convert_mxyz(1, -1)
                            field_modified = True
                        End If
                    End If
                End If
            End If

            ' Each point is shifted by the snapshot offsets. Example: 1x2y3z with xx1=10, yy1=0
            ' and zz1=0 becomes 11x2y3z.
            If Kont = 30 Then 'move-coordinate
                If unpack_svr_xyz <> "" Then
                    decode_xyz_field_stringy(unpack_svr_xyz)
                    If xyz_count <> 0 Then
                        For kvar = 0 To xyz_count - 1
                            xyz_array(0, kvar) = xyz_array(0, kvar) + min_x
                            xyz_array(1, kvar) = xyz_array(1, kvar) + min_y
                            xyz_array(2, kvar) = xyz_array(2, kvar) + min_z
                        Next kvar
                        unpack_svr_xyz = store_convert_mxyz(1, -1)
                        field_modified = True
                    End If
                End If
            End If
            ' Each axis is multiplied by its snapshot factor, so a factor of 0 flattens that axis.
            If Kont = 31 Then 'scale-coordinate
                If unpack_svr_xyz <> "" Then
                    decode_xyz_field_stringy(unpack_svr_xyz)
                    If xyz_count <> 0 Then
                        For kvar = 0 To xyz_count - 1
                            xyz_array(0, kvar) = xyz_array(0, kvar) * min_x
                            xyz_array(1, kvar) = xyz_array(1, kvar) * min_y
                            xyz_array(2, kvar) = xyz_array(2, kvar) * min_z
                        Next kvar
                        unpack_svr_xyz = store_convert_mxyz(1, -1)
                        field_modified = True
                    End If
                End If
            End If
            ' Records left unflagged, including every record under Kont 1, keep their stored text.
            If field_modified Then data(tp1) = repack_data_line()
        Next tp1
    End Sub
    ''' <summary>
    ''' Writes each point as "&lt;x&gt;x&lt;y&gt;y&lt;z&gt;z". Arrat 0 reads the pick arrays, arrat
    ''' 1 reads xyz_array, and any other value returns "". The point at index miss_a_vertice is left
    ''' out, and -1 keeps all. Example: (1,2,3),(4,5,6) with miss 0 gives "4x5y6z".
    ''' </summary>
    Friend Function store_convert_mxyz(ByVal arrat As Short, ByVal miss_a_vertice As Integer) As String
        Dim tx As String = ""
        Dim kvar As Integer
        If arrat = 0 Then
            If xyz_pick_count <> 0 Then
                For kvar = 0 To xyz_pick_count - 1
                    If miss_a_vertice <> kvar Then tx = tx & xyz_pick_arrayy(0, kvar) & "x" & xyz_pick_arrayy(1, kvar) & "y" & xyz_pick_arrayy(2, kvar) & "z"
                Next kvar
            End If
        End If
        If arrat = 1 Then
            If xyz_count <> 0 Then
                For kvar = 0 To xyz_count - 1
                    If miss_a_vertice <> kvar Then tx = tx & xyz_array(0, kvar) & "x" & xyz_array(1, kvar) & "y" & xyz_array(2, kvar) & "z"
                Next kvar
            End If
        End If
        Return tx
    End Function
    ''' <summary>
    ''' Splits on "~" into unpack_cb_user_datar entries. Text ended by "^" goes to
    ''' unpack_cb_user_parent at the index of the entry still open. Example: "p^c~d~" gives entry 0
    ''' with parent p and data c, and entry 1 with data d. Text after the last "~" is discarded.
    ''' </summary>
    Friend Sub unpack_cb_user_linex(ByVal wik As String)
        unpack_cb_user_count = 0
        If wik = "" Then Exit Sub
        Dim tempo1 As String = ""
        Dim kvarr As Integer
        For kvarr = 0 To wik.Length - 1
            If wik(kvarr) = "~" Then
                chk_array("unpack_user_cb", 5, 1, False)
                unpack_cb_user_datar(unpack_cb_user_count) = tempo1
                unpack_cb_user_count = unpack_cb_user_count + 1
                tempo1 = ""
                GoTo ends
            End If
            If wik(kvarr) = "^" Then
                ' The parent slot is written only when a "^" appears within that entry.
                unpack_cb_user_parent(unpack_cb_user_count) = tempo1
                tempo1 = ""
                GoTo ends
            End If
            tempo1 = tempo1 & wik(kvarr)
ends:
        Next kvarr
    End Sub

    ''' <summary>
    ''' Rebuilds xyz_array from text where "x", "y" and "z" end each number, in the format
    ''' store_convert_mxyz writes. The count rises only on "z", so "1x2y3z4x5y" yields one point.
    ''' </summary>
    Friend Sub decode_xyz_field_stringy(ByVal wik As String)
        xyz_count = 0
        If wik = "" Then Exit Sub
        ' Each call starts from a fresh array, so earlier points are discarded even when the text
        ' is empty of markers.
        ReDim xyz_array(2, 1)
        Dim tempo1 As String = ""
        Dim kvarr As Integer
        For kvarr = 0 To wik.Length - 1
            If wik(kvarr) = "x" Then
                chk_array("xyz", 5, 1, False)
                xyz_array(0, xyz_count) = Val(tempo1)
                tempo1 = ""
                GoTo ends
            End If
            If wik(kvarr) = "y" Then
                xyz_array(1, xyz_count) = Val(tempo1)
                tempo1 = ""
                GoTo ends
            End If
            If wik(kvarr) = "z" Then
                xyz_array(2, xyz_count) = Val(tempo1)
                tempo1 = ""
                xyz_count = xyz_count + 1
                GoTo ends
            End If
            tempo1 = tempo1 & wik(kvarr)
ends:
        Next kvarr
    End Sub

    ''' <summary>
    ''' Renames every pair called oldname across all records by unpacking, editing and repacking
    ''' each one. Records with no pairs are skipped and keep their text unchanged.
    ''' </summary>
    Private Sub update_data_names(ByVal oldname As String, ByVal newname As String)
        Dim tp As Integer, tp1 As Integer

        If data_count = 0 Then Exit Sub
        For tp = 0 To data_count - 1
            unpack_data_linea(data(tp))
            If unpack_data_count = 0 Then GoTo ender
            For tp1 = 0 To unpack_data_count - 1
                If unpack_data_name(tp1) = oldname Then unpack_data_name(tp1) = newname
            Next tp1
            data(tp) = repack_data_line()
ender:
        Next tp
    End Sub
    ''' <summary>
    ''' Splits on commas into unpack_listval. A non-empty tail after the last comma becomes the
    ''' final element. Example: "1,,2" gives "1", "", "2", while "1,2," gives two elements.
    ''' </summary>
    Friend Sub unpack_list_strings(ByVal wik As String)
        unpack_listval_count = 0
        If wik = "" Then Exit Sub
        Dim tempo1 As String = ""
        For kvarr = 0 To wik.Length - 1
            If wik(kvarr) = "," Then
                chk_array("listnum", 5, 1, False)
                unpack_listval(unpack_listval_count) = tempo1
                unpack_listval_count = unpack_listval_count + 1
                tempo1 = ""
                GoTo ends
            End If
            tempo1 = tempo1 & wik(kvarr)
ends:
        Next kvarr
        If tempo1 = "" Then Exit Sub
        chk_array("listnum", 5, 1, False)
        unpack_listval(unpack_listval_count) = tempo1
        unpack_listval_count = unpack_listval_count + 1
    End Sub
    ''' <summary>
    ''' Splits on "~" into unpack_combo_data. Text after the last "~" is dropped, so "a~b~c" yields
    ''' a and b.
    ''' </summary>
    Friend Sub unpack_combo_line(ByVal wik As String)
        unpack_combo_count = 0
        If wik = "" Then Exit Sub
        Dim tempo1 As String = ""
        Dim kvarr As Integer
        For kvarr = 0 To wik.Length - 1
            If wik(kvarr) = "~" Then
                chk_array("unpack_combo", 5, 1, False)
                unpack_combo_data(unpack_combo_count) = tempo1
                unpack_combo_count = unpack_combo_count + 1
                tempo1 = ""
                GoTo ends
            End If
            tempo1 = tempo1 & wik(kvarr)
ends:
        Next kvarr
    End Sub
    ''' <summary>
    ''' Reads unpack_combo_data, so unpack_combo_line must run first. When the count is 0, the box
    ''' is left empty.
    ''' </summary>
    Friend Sub load_listboxx(ByVal bui As ListBox)
        bui.Items.Clear()
        If unpack_combo_count = 0 Then Exit Sub

        For kvar = 0 To unpack_combo_count - 1
            bui.Items.Add(unpack_combo_data(kvar))
        Next kvar
    End Sub

    Friend Sub load_combo(ByVal bui As ComboBox)
        bui.Items.Clear()
        ' The leading blank item makes index 0 an empty choice, so combo entries start at index 1.
        bui.Items.Add("")
        If unpack_combo_count = 0 Then Exit Sub

        For kvar = 0 To unpack_combo_count - 1
            bui.Items.Add(unpack_combo_data(kvar))
        Next kvar
    End Sub
    ''' <summary>
    ''' Even-odd crossing test against the polygon in sxya_plot_array (row 0 is x, row 1 is y). An
    ''' edge counts when it straddles yt under a half-open rule, so a shared vertex is counted once.
    ''' Because of that rule, the two y values differ and the division is never by zero. Example:
    ''' square (0,0),(10,0),(10,10),(0,10) with point (5,5): only the right edge toggles, so the
    ''' point is inside.
    ''' </summary>
    Friend Function is_point_inside_sxya_polygon(ByVal xt As Double, ByVal yt As Double) As Boolean
        If sxya_plot_array_count < 2 Then Return False
        Dim npol As Integer, i, j As Integer
        Dim sw As Integer
        npol = sxya_plot_array_count
        sw = 0
        j = npol - 1
        For i = 0 To npol - 1
            If ((sxya_plot_array(1, i) <= yt And yt < sxya_plot_array(1, j)) Or (sxya_plot_array(1, j) <= yt And yt < sxya_plot_array(1, i))) Then
                If (xt - sxya_plot_array(0, i) < (sxya_plot_array(0, j) - sxya_plot_array(0, i)) * (yt - sxya_plot_array(1, i)) / (sxya_plot_array(1, j) - sxya_plot_array(1, i))) Then
                    sw = sw Xor 1
                End If
            End If
            j = i
        Next i
        If sw = 1 Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Copies each sxya_plot_array point, shifted by (tx,ty), into rows 1 and 2 of xya_plot_array.
    ''' Row 0 is left at its ReDim value. It also leaves xx1 and yy1 holding the last shifted point,
    ''' which modify_data_file would read as offsets.
    ''' </summary>
    Friend Sub make_true_shadow_array(ByVal tx As Double, ByVal ty As Double)
        xya_plot_array_count = 0
        If sxya_plot_array_count < 2 Then Exit Sub
        ReDim xya_plot_array(2, sxya_plot_array_count)
        Dim tapc As Integer
        For tapc = 0 To sxya_plot_array_count - 1
            xx1 = sxya_plot_array(0, tapc) + tx
            yy1 = sxya_plot_array(1, tapc) + ty
            xya_plot_array(1, xya_plot_array_count) = xx1
            xya_plot_array(2, xya_plot_array_count) = yy1
            xya_plot_array_count = xya_plot_array_count + 1
        Next tapc
    End Sub

    ''' <summary>
    ''' Each corner is placed at the vertex's offset from area centre areal plus the shape point,
    ''' scaled by map_units_factor_inverse, divided by 100 and centred on P_bit. Example: offset
    ''' (300,-200), point (100,0), factor 1 and an 800x600 bitmap give (404,298). xyz_array must
    ''' already be decoded.
    ''' </summary>
    Friend Sub draw_an_P_true_shadow_for_ANA(ByVal tindy As Integer, ByVal vertex As Integer, ByVal areal As Integer)
        If sxya_plot_array_count < 2 Then Exit Sub
        ReDim gp_com(sxya_plot_array_count - 1)
        For tp1 = 0 To sxya_plot_array_count - 1
            xx1 = (xyz_array(0, vertex) - areas_centar(0, areal)) * map_units_factor_inverse
            yy1 = (xyz_array(1, vertex) - areas_centar(1, areal)) * map_units_factor_inverse
            xx1 = sxya_plot_array(0, tp1) * map_units_factor_inverse + xx1
            yy1 = sxya_plot_array(1, tp1) * map_units_factor_inverse + yy1
            xx1 = xx1 / 100
            yy1 = yy1 / 100
            gp_com(tp1).X = xx1 + (P_bit.Width / 2)
            gp_com(tp1).Y = yy1 + (P_bit.Height / 2)
        Next tp1
        P_gra.FillPolygon(Brushes.White, gp_com)
    End Sub

    ''' <summary>
    ''' Uses the same transform as the ANA version, but reads the shifted points from
    ''' make_true_shadow_array and uses areas_current. Two or fewer points draw nothing.
    ''' </summary>
    Friend Sub draw_an_P_true_shadow_SV(ByVal tindy As Integer, ByVal vertex As Integer)
        If xya_plot_array_count <= 2 Then Exit Sub
        ReDim gp_com(xya_plot_array_count - 1)
        For tp1 = 0 To xya_plot_array_count - 1
            xx1 = (xyz_array(0, vertex) - areas_centar(0, areas_current)) * map_units_factor_inverse
            yy1 = (xyz_array(1, vertex) - areas_centar(1, areas_current)) * map_units_factor_inverse
            xx1 = xya_plot_array(1, 0 + tp1) * map_units_factor_inverse + xx1
            yy1 = xya_plot_array(2, 0 + tp1) * map_units_factor_inverse + yy1
            xx1 = xx1 / 100
            yy1 = yy1 / 100
            gp_com(tp1).X = xx1 + (P_bit.Width / 2)
            gp_com(tp1).Y = yy1 + (P_bit.Height / 2)
        Next tp1
        P_gra.FillPolygon(Brushes.White, gp_com)
    End Sub
    ''' <summary>
    ''' Loads true_rebuild_count(tindy) points of true_shad_xy_drawstakk, starting at
    ''' true_rebuild_indexx(tindy), into xya_plot_array rows 1 and 2, then fills them with the same
    ''' transform. A negative start index means tindy has no shadow.
    ''' </summary>
    Friend Sub draw_an_P_true_shadow(ByVal tindy As Integer, ByVal vertex As Integer)
        If areas_current < 0 Then Exit Sub
        If true_rebuild_indexx(tindy) < 0 Then Exit Sub
        xya_plot_array_count = 0
        chk_array("xya_redim", true_rebuild_count(tindy), -1, True)
        For tsx = true_rebuild_indexx(tindy) To true_rebuild_indexx(tindy) + true_rebuild_count(tindy) - 1
            xya_plot_array(0, xya_plot_array_count) = 0
            xya_plot_array(1, xya_plot_array_count) = true_shad_xy_drawstakk(0, tsx)
            xya_plot_array(2, xya_plot_array_count) = true_shad_xy_drawstakk(1, tsx)
            xya_plot_array_count = xya_plot_array_count + 1
        Next tsx
        ' A run with two or fewer points is skipped before any drawing.
        If xya_plot_array_count <= 2 Then Exit Sub

        ReDim gp_com(xya_plot_array_count - 1)
        For tp1 = 0 To xya_plot_array_count - 1
            xx1 = (xyz_array(0, vertex) - areas_centar(0, areas_current)) * map_units_factor_inverse
            yy1 = (xyz_array(1, vertex) - areas_centar(1, areas_current)) * map_units_factor_inverse
            xx1 = xya_plot_array(1, 0 + tp1) * map_units_factor_inverse + xx1
            yy1 = xya_plot_array(2, 0 + tp1) * map_units_factor_inverse + yy1
            xx1 = xx1 / 100
            yy1 = yy1 / 100
            gp_com(tp1).X = xx1 + (P_bit.Width / 2)
            gp_com(tp1).Y = yy1 + (P_bit.Height / 2)
        Next tp1
        P_gra.FillPolygon(Brushes.White, gp_com)
    End Sub
End Module
End Namespace
