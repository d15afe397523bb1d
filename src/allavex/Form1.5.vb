' Loads two line-based text formats into the form's shared fields. A map file is parsed by
' two-character tag prefixes into layer and geometry arrays. A database file is read in two passes
' over the shared reader sr: first a field template, then the entries. The database loader may
' then call the map loader on a path collected during its second pass, and it installs a
' background image from the staged load_map_bitmap values. The map loader resets its layer and
' geometry arrays first, so calling it replaces any map already held.
Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns -1 when the file is missing, cannot be opened, or has an unknown header that the
    ''' older loader also rejects. Returns 0 when the older-format loader succeeds and 1 after a
    ''' full parse. Callers such as the database loader treat only negative results as failure.
    ''' </summary>
    Friend Function load_true_mapa(ByVal sus As String) As Short
        If Not System.IO.File.Exists(sus) Then Return -1
        If Not open_sr(sus, "System Map") Then Return -1
        ' On a header mismatch the reader is closed before the same path is handed to the
        ' older-format loader.
        If sr.ReadLine <> "AXdmp_901_Z012" Then 'file start must have this as first line
            sr.Close()
            If load_true_mapp_pre108(sus) Then Return 0
            MsgBox("Not a valid Map File", MsgBoxStyle.Critical)
            load_true_mapa = -1 : Exit Function
        End If

        ' Layer slot 0 starts as a default layer: empty name, visible, CAD colour 7. Later @O, @R
        ' and @S lines overwrite the slot that is currently open.
        total_nlayers = 0 : current_nlayers = -1
        ' The chk_array calls ending in True run before parsing and again with the final counts.
        ' The calls ending in False run before each write that extends an array.
        chk_array("dxf_layers", 5, -1, True)
        nlayers(total_nlayers) = ""
        nlayers_stata(total_nlayers) = True
        nlayers_cadcol(total_nlayers) = 7
        nlayers_prgcol(total_nlayers) = get_col_from_cad(7)

        map_dxf_statas = False
        list_select_stat = False
        reset_dxf_countz()

        chk_array("lipodk_text", 0, -1, True)
        chk_array("lipod_xy_stak", 0, -1, True)
        chk_array("lipod_rsc_stak", 0, -1, True)
        chk_array("lipodk", 0, -1, True)

        map_bitmap_status = False

        ' The two lines after the header are read and discarded.
        sr.ReadLine()
        sr.ReadLine()


        Try
        While sr.Peek >= 0
            tp = Trim(sr.ReadLine())
            ' Only lines that start with "@" and are longer than two characters are used. The
            ' payload is everything after the two-character tag, so "@5123.5" sets dxf_map_x1 to
            ' 123.5.
            If Len(tp) > 0 AndAlso Mid(tp, 1, 1) = "@" AndAlso Len(tp) > 2 Then


                If Mid(tp, 1, 2) = "@5" Then dxf_map_x1 = CDbl(Mid(tp, 3, Len(tp) - 2))
                If Mid(tp, 1, 2) = "@6" Then dxf_map_x2 = CDbl(Mid(tp, 3, Len(tp) - 2))
                If Mid(tp, 1, 2) = "@7" Then dxf_map_y1 = CDbl(Mid(tp, 3, Len(tp) - 2))
                If Mid(tp, 1, 2) = "@8" Then dxf_map_y2 = CDbl(Mid(tp, 3, Len(tp) - 2))
                If Mid(tp, 1, 2) = "@Q" Then map_units_factor = CInt(Mid(tp, 3, Len(tp) - 2))
                If Mid(tp, 1, 2) = "@O" Then nlayers(total_nlayers) = Mid(tp, 3, Len(tp) - 2)
                If Mid(tp, 1, 2) = "@R" Then nlayers_cadcol(total_nlayers) = CInt(Mid(tp, 3, Len(tp) - 2))
                If Mid(tp, 1, 2) = "@S" Then nlayers_prgcol(total_nlayers) = CInt(Mid(tp, 3, Len(tp) - 2))
                ' @P closes a layer record: it stores the visibility, advances total_nlayers and
                ' presets the next slot. A file with three @P lines therefore yields three counted
                ' layers plus one uncounted default slot.
                If Mid(tp, 1, 2) = "@P" Then
                    nlayers_stata(total_nlayers) = CBool(Mid(tp, 3, Len(tp) - 2))
                    total_nlayers += 1
                    chk_array("dxf_layers", 5, 1, False)
                    nlayers(total_nlayers) = ""
                    nlayers_stata(total_nlayers) = True
                    nlayers_cadcol(total_nlayers) = 7
                    nlayers_prgcol(total_nlayers) = get_col_from_cad(7)
                End If


                ' @A to @D fill the element at index lipoo_total, and @X commits it by advancing
                ' the count. Attributes written after the last @X remain in an uncommitted slot.
                If Mid(tp, 1, 2) = "@A" Then lipkode(lipoo_total) = CByte(Mid(tp, 3, Len(tp) - 2))
                If Mid(tp, 1, 2) = "@B" Then liplayy(lipoo_total) = CByte(Mid(tp, 3, Len(tp) - 2))
                If Mid(tp, 1, 2) = "@C" Then lipodixx(lipoo_total) = CInt(Mid(tp, 3, Len(tp) - 2))
                If Mid(tp, 1, 2) = "@D" Then lipodizz(lipoo_total) = CInt(Mid(tp, 3, Len(tp) - 2))

                If Mid(tp, 1, 2) = "@X" Then lipoo_total += 1 : chk_array("lipodk", 10000, 1, False)

                ' Each @E line stores one text entry, passed through conv_woop_into_1310 with "^"
                ' before the text counter advances.
                If Mid(tp, 1, 2) = "@E" Then chk_array("lipodk_text", 500, 1, False) : lipod_texti(lipoo_text_total) = Mid(tp, 3, Len(tp) - 2) : lipod_texti(lipoo_text_total) = conv_woop_into_1310(lipod_texti(lipoo_text_total), "^") : lipoo_text_total += 1
                If Mid(tp, 1, 2) = "@F" Then chk_array("lipod_xy_stak", 10000, 1, False) : lipod_xy_stak(0, lipod_xy_stak_totall) = CDbl(Mid(tp, 3, Len(tp) - 2))
                If Mid(tp, 1, 2) = "@G" Then lipod_xy_stak(1, lipod_xy_stak_totall) = CDbl(Mid(tp, 3, Len(tp) - 2)) : lipod_xy_stak_totall += 1
                If Mid(tp, 1, 2) = "@H" Then chk_array("lipod_rsc_stak", 500, 1, False) : lipod_rz_stak_idd(lipod_rz_stak_total) = CSByte(Mid(tp, 3, Len(tp) - 2))
                If Mid(tp, 1, 2) = "@I" Then lipod_rz_stak_data(lipod_rz_stak_total) = CSng(Mid(tp, 3, Len(tp) - 2)) : lipod_rz_stak_total += 1


            End If

        End While

        Finally
            ' The reader is closed even when a conversion such as CDbl throws. With no Catch, the
            ' exception still reaches the caller.
            sr.Close()
        End Try

        ' Each array is sized to its final count once parsing ends.
        chk_array("lipodk", lipoo_total, -1, True)
        chk_array("lipodk_text", lipoo_text_total, -1, True)
        chk_array("lipod_xy_stak", lipod_xy_stak_totall, -1, True)
        chk_array("lipod_rsc_stak", lipod_rz_stak_total, -1, True)

        ' The map counts as present only if at least one element was committed by @X.
        If lipoo_total > 0 Then map_dxf_statas = True

        ' Without any @P line, layer 0 is named "0" and counted, so at least one layer always
        ' exists afterwards.
        If total_nlayers = 0 Then
            nlayers(0) = "0"
            nlayers_stata(0) = True
            nlayers_cadcol(0) = 7
            nlayers_prgcol(0) = get_col_from_cad(7)
            total_nlayers = 1
        End If

        load_true_mapa = CShort(1)

    End Function
    ''' <summary>
    ''' Returns False for a missing file, a failed open, or a header that does not match the chosen
    ''' format. Otherwise it returns True, even if entry scanning stopped early.
    ''' </summary>
    Friend Function load_true_database(ByVal doing_importa_axciscape As Boolean, ByVal ignore_map As Boolean, ByVal fnama As String, ByVal load_ArbShad_format As Boolean, ByVal merge_database As Boolean, ByVal ignore_template As Boolean) As Boolean

        Dim tmzzp As String
        Dim trimed_ook As String

        If Not System.IO.File.Exists(fnama) Then Return False
        If Not open_sr(fnama, "Database") Then Return False


        tmzzp = sr.ReadLine
        If load_ArbShad_format Then
            If tmzzp <> "ASdbt_421_01" Then
                sr.Close()
                do_a_message(6, 0, "", True)
                Return False
            End If
        Else
            If tmzzp <> "AXdbt_901_01" Then
                sr.Close()
                do_a_message(6, 0, "", True)
                Return False
            End If
        End If

        ' First pass: template fields are staged after the existing fields_count entries. They are
        ' copied into slots 0 to 16 only when exactly 17 were found.
        If Not ignore_template Then

            tmzzp = sr.ReadLine
            tmzzp = sr.ReadLine

            temp_fields_base = fields_count
            temp_fields_count = 0
            chk_field_array(5, False, temp_fields_base + temp_fields_count)
            preset_blank_fields(temp_fields_base + temp_fields_count)

            While sr.Peek >= 0
                trimed_ook = Trim(sr.ReadLine())


                scan_for_template_entree(trimed_ook, True)

            End While

            'should now have a valid field base for import
            If temp_fields_count = 17 Then
                Dim bui As Integer
                'do transplant here
                For bui = 0 To 16
                    copy_f1(temp_fields_base + bui, bui)
                Next
            Else
                MsgBox("Loaded file has incorrect field count in template! So template settings have been ignored")
            End If

        End If

        ' The reader is closed and reopened so the second pass starts again from the top of the
        ' file.
        sr.Close()

        ensure_file_mandatory_correctorr()

        If Not open_sr(fnama, "Database") Then Return False

        ' The header and the two lines after it are skipped before the entries begin.
        tmzzp = sr.ReadLine
        tmzzp = sr.ReadLine

        tmzzp = sr.ReadLine

        ' When merging, existing records and counts are kept; otherwise everything is reset.
        If Not merge_database Then ReseTT()
        current_index = -1

        If Not merge_database Then data_count = 0

        list_select_stat = False
        unpack_data_count = 0

        temp_dxf_map_path = ""
        If Not merge_database Then
            areas_current = -1 : areas_vertice_current = -1 : areas_countt = 0
            pt_current = -1 : pt_count = 0
            houses_current = -1 : houses_vertice_current = -1 : houses_count = 0
        End If

        ' Staged image settings default to no image, zero offsets, unit scale and no rotation. The
        ' entry scanner may overwrite them.
        load_map_bitmap_statuss = False : load_map_bitmap_path = "" : load_map_bitmap_x = 0 : load_map_bitmap_y = 0
        load_map_bitmap_rot_x = 0 : load_map_bitmap_rot_y = 0
        load_map_bitmap_scale_x = 1 : load_map_bitmap_scale_y = 1
        load_map_bitmap_rotate = 0

        latlong_SETi = True

        While sr.Peek() >= 0


            trimed_ook = Trim(sr.ReadLine())

            ' The first failed entry stops reading the rest of the file, but the function still
            ' returns True.
            If Not scan_datebase_for_entryy(doing_importa_axciscape, ignore_map, trimed_ook) Then
                MsgBox("Scan database error 32 occurred, can not unpack file. Please contact vendor")
                Exit While
            End If
        End While


        sr.Close()

        ' ignore_map skips reloading both the map and the image.
        If Not ignore_map Then 'don't bother re-loading map
            If temp_dxf_map_path <> "" Then
                Dim pathx As String
                ' An empty result from the file check skips the map load.
                pathx = check_file_exits_else_do_choicebox(temp_dxf_map_path, fnama, "Map", "Database")
                If pathx <> "" Then
                    ' Both 0 (older format) and 1 count as success here.
                    If load_true_mapa(pathx) < 0 Then
                        MsgBox("Unknown File Open Error")
                    Else
                        dxf_map_pathh = pathx : update_work_spacee() : set_map_one_screen_but_no_refresh()
                    End If
                End If
            End If

            If load_map_bitmap_statuss Then
                Dim stringer As String = check_file_exits_else_do_choicebox(load_map_bitmap_path, fnama, "Image", "Database")
                If stringer = "" Then
                    load_map_bitmap_statuss = False
                ElseIf Not System.IO.File.Exists(stringer) Then
                    load_map_bitmap_statuss = False : MsgBox("Image file not found.")
                Else
                    load_map_bitmap_path = stringer
                    ' The staged values are copied into the live map_bitmap fields only after the
                    ' bitmap is created. set_bitmap_limits and update_work_spacee then run against
                    ' those values.
                    map_bitmap = New Bitmap(load_map_bitmap_path)

                    map_bitmap_status = True
                    hide_image = False
                    map_bitmap_path = load_map_bitmap_path
                    map_bitmap_x = load_map_bitmap_x
                    map_bitmap_y = load_map_bitmap_y
                    map_bitmap_scale_x = load_map_bitmap_scale_x
                    map_bitmap_scale_y = load_map_bitmap_scale_y
                    map_bitmap_rotate = load_map_bitmap_rotate
                    map_bitmap_rot_x = load_map_bitmap_rot_x
                    map_bitmap_rot_y = load_map_bitmap_rot_y
                    set_bitmap_limits()
                    update_work_spacee()

                End If


            End If

        End If

        load_true_database = True

    End Function


End Class
End Namespace
