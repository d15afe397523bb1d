' Two loaders fill shared form arrays from text files. scan_for_template_entree takes one template
' line at a time and writes the value after its tag letter into the field-definition slot at
' temp_fields_base + temp_fields_count. On a "~" line it closes that slot and prepares the next.
' load_true_mapp_pre108 checks a header, then clears the map, layer and entity tables. It then
' reads "@"-tagged lines whose values persist until an "@X" line turns them into one entity.
' Callers must set temp_fields_base and temp_fields_count before feeding template lines.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.IO
Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Callers feed the lines of one template in order. Every non-"~" line only fills the current
    ''' slot, so a record's tags may come in any order before its "~". The tag is the first
    ''' character and is case-sensitive, so "b", "d" and "e" are separate from "B", "D" and "E".
    ''' Unknown tags are ignored.
    ''' </summary>
    Friend Sub scan_for_template_entree(ByVal ipt As String, ByVal forcecheck_as_fields As Boolean)
        Dim slp As Short

        ' Empty lines do nothing. Mid(ipt, 2, Len(ipt) - 1) is everything after the tag, so "A120"
        ' sets the grid width to 120.
        If Len(ipt) Then
            If Mid(ipt, 1, 1) = "A" Then
                ' CInt, CShort and CBool convert the payload directly and throw on text that is
                ' not a valid value. This includes the empty payload of a one-character line such
                ' as "A".
                fields_grid_width(temp_fields_base + temp_fields_count) = CInt(Mid(ipt, 2, Len(ipt) - 1))
            End If
            If Mid(ipt, 1, 1) = "B" Then
                fields_gridtitle(temp_fields_base + temp_fields_count) = Mid(ipt, 2, Len(ipt) - 1)
            End If
            If Mid(ipt, 1, 1) = "C" Then
                fields_name(temp_fields_base + temp_fields_count) = Mid(ipt, 2, Len(ipt) - 1)
            End If
            If Mid(ipt, 1, 1) = "D" Then
                fields_typea(temp_fields_base + temp_fields_count) = CShort(Mid(ipt, 2, Len(ipt) - 1))
            End If
            If Mid(ipt, 1, 1) = "E" Then
                fields_status(temp_fields_base + temp_fields_count) = CShort(Mid(ipt, 2, Len(ipt) - 1))
            End If
            If Mid(ipt, 1, 1) = "F" Then
                ' Tags wrapped in Val tolerate extra text, because Val reads only the leading
                ' number: "F12abc" stores 12 and "Fabc" stores 0.
                fields_min_limitt(temp_fields_base + temp_fields_count) = CLng(Val(Mid(ipt, 2, Len(ipt) - 1)))
            End If
            If Mid(ipt, 1, 1) = "G" Then
                fields_max_limit(temp_fields_base + temp_fields_count) = CLng(Val(Mid(ipt, 2, Len(ipt) - 1)))
            End If
            If Mid(ipt, 1, 1) = "I" Then
                fields_controldata1(temp_fields_base + temp_fields_count) = Mid(ipt, 2, Len(ipt) - 1)
            End If
            If Mid(ipt, 1, 1) = "J" Then
                fields_controldata22(temp_fields_base + temp_fields_count) = Mid(ipt, 2, Len(ipt) - 1)
            End If
            If Mid(ipt, 1, 1) = "K" Then
                fields_limit(temp_fields_base + temp_fields_count) = CBool(Mid(ipt, 2, Len(ipt) - 1))
            End If
            If Mid(ipt, 1, 1) = "L" Then
                fields_controldata33(temp_fields_base + temp_fields_count) = Mid(ipt, 2, Len(ipt) - 1)
            End If
            If Mid(ipt, 1, 1) = "M" Then
                fields_aux_option_1(temp_fields_base + temp_fields_count) = CShort(Val(Mid(ipt, 2, Len(ipt) - 1)))
            End If
            If Mid(ipt, 1, 1) = "N" Then
                fields_aux_option_2(temp_fields_base + temp_fields_count) = CShort(Val(Mid(ipt, 2, Len(ipt) - 1)))
            End If
            If Mid(ipt, 1, 1) = "O" Then
                fields_controldata4(temp_fields_base + temp_fields_count) = Mid(ipt, 2, Len(ipt) - 1)
            End If
            If Mid(ipt, 1, 1) = "R" Then
                ' Rows 0 and 1 of fields_mandatory always start with the same value for a field.
                fields_mandatory(0, temp_fields_base + temp_fields_count) = CBool(Mid(ipt, 2, Len(ipt) - 1))
                fields_mandatory(1, temp_fields_base + temp_fields_count) = fields_mandatory(0, temp_fields_base + temp_fields_count)
            End If
            If Mid(ipt, 1, 1) = "S" Then
                fields_soptions(temp_fields_base + temp_fields_count) = CShort(Mid(ipt, 2, Len(ipt) - 1))
            End If
            If Mid(ipt, 1, 1) = "T" Then
                fields_aux_option_1_data(temp_fields_base + temp_fields_count) = Mid(ipt, 2, Len(ipt) - 1)
            End If
            If Mid(ipt, 1, 1) = "U" Then
                fields_aux_option_2_data(temp_fields_base + temp_fields_count) = Mid(ipt, 2, Len(ipt) - 1)
            End If
            If Mid(ipt, 1, 1) = "V" Then
                fields_unitz(temp_fields_base + temp_fields_count) = CSng(Val(Mid(ipt, 2, Len(ipt) - 1)))
            End If
            If Mid(ipt, 1, 1) = "W" Then
                fields_edittitle(temp_fields_base + temp_fields_count) = Mid(ipt, 2, Len(ipt) - 1)
            End If
            If Mid(ipt, 1, 1) = "b" Then
                fields_panel_line(temp_fields_base + temp_fields_count) = CBool(Mid(ipt, 2, Len(ipt) - 1))
            End If
            If Mid(ipt, 1, 1) = "d" Then
                fields_qpik_start(temp_fields_base + temp_fields_count) = CSng(Val(Mid(ipt, 2, Len(ipt) - 1)))
            End If
            If Mid(ipt, 1, 1) = "e" Then
                fields_qpik_inc(temp_fields_base + temp_fields_count) = CSng(Val(Mid(ipt, 2, Len(ipt) - 1)))
            End If
            ' The "~" line ends a field record.
            If Mid(ipt, 1, 1) = "~" Then
                If forcecheck_as_fields = True Then
                    slp = 0
                    ' With forcecheck_as_fields set, only a field whose name is one of the listed
                    ' names is kept. Each match adds one to slp, so slp is 1 for a listed name and
                    ' 0 otherwise.
                    Select Case fields_name(temp_fields_base + temp_fields_count)
                        Case "type"
                            slp = CShort(slp + 1)
                        Case "tag"
                            slp = CShort(slp + 1)
                        Case "ultimate_height"
                            slp = CShort(slp + 1)
                        Case "height"
                            slp = CShort(slp + 1)
                        Case "category"
                            slp = CShort(slp + 1)
                        Case "name"
                            slp = CShort(slp + 1)
                        Case "crown_height"
                            slp = CShort(slp + 1)
                        Case "north_canopy"
                            slp = CShort(slp + 1)
                        Case "east_canopy"
                            slp = CShort(slp + 1)
                        Case "south_canopy"
                            slp = CShort(slp + 1)
                        Case "west_canopy"
                            slp = CShort(slp + 1)
                        Case "ultimate_north"
                            slp = CShort(slp + 1)
                        Case "ultimate_east"
                            slp = CShort(slp + 1)
                        Case "ultimate_south"
                            slp = CShort(slp + 1)
                        Case "ultimate_west"
                            slp = CShort(slp + 1)
                        Case "mapxyz"
                            slp = CShort(slp + 1)
                        Case "uc_percent"
                            slp = CShort(slp + 1)
                    End Select

                    ' A name outside the list leaves the count unchanged, so the next record is
                    ' written over the same slot.
                    If slp Then
                        temp_fields_count = temp_fields_count + 1
                    End If
                Else
                    temp_fields_count = temp_fields_count + 1
                End If

                ' These run on the slot the next record will fill. That is the new slot after an
                ' advance, or the rejected one when the count did not move.
                chk_field_array(5, False, temp_fields_base + temp_fields_count)
                preset_blank_fields(temp_fields_base + temp_fields_count)

            End If
        End If
    End Sub




    ' SOO - we are loading the GIS maps here.
    ' we need to recover the numbers here.
    Friend Function load_true_mapp_pre108(ByVal sus As String) As Boolean

        ' Returns False without throwing for a missing file, a failed open_sr, or a wrong first
        ' line. In the last case the reader is closed first.
        If File.Exists(sus) = False Then load_true_mapp_pre108 = False : Exit Function
        If open_sr(sus, "System Map") = False Then load_true_mapp_pre108 = False : Exit Function


        If sr.ReadLine <> "AXdmp_901_01" Then sr.Close() : load_true_mapp_pre108 = False : Exit Function

        ' Nothing is cleared until the header matches, so a rejected file leaves the current map
        ' as it is.
        map_dxf_statas = False
        list_select_stat = False
        ''''''''''''''''''''''''''''''''''''''' RESET THINGS
        reset_dxf_countz()
        chk_array("lipodk_text", 0, -1, True)
        chk_array("lipod_xy_stak", 0, -1, True)
        chk_array("lipod_rsc_stak", 0, -1, True)
        chk_array("lipodk", 0, -1, True)
        ' The layer table is reduced to layer "0" with CAD colour 7, and every entity read below
        ' is placed on that layer.
        total_nlayers = 1 'core stuff
        current_nlayers = -1
        chk_array("dxf_layers", 1, -1, True)
        nlayers(0) = "0"
        nlayers_stata(0) = True
        nlayers_cadcol(0) = 7
        nlayers_prgcol(0) = get_col_from_cad(7)
        map_bitmap_status = False
        ' The two lines after the header are read and discarded.
        sr.ReadLine()
        sr.ReadLine()


        ' Finally closes the reader on every exit. There is no Catch, so a malformed number in a
        ' CDbl, CInt or CSng conversion reaches the caller after the map has already been cleared.
        Try
        Do While sr.Peek >= 0
            tp = Trim(sr.ReadLine)
            ' Lines are trimmed first, and only "@" lines of at least three characters count. A
            ' bare "@X" is therefore skipped; the marker needs at least one character after it.
            If Len(tp) Then
                If Mid(tp, 1, 1) = "@" Then
                    If Len(tp) > 2 Then

                        If Mid(tp, 1, 2) = "@5" Then dxf_map_x1 = CDbl(Mid(tp, 3, Len(tp) - 2))
                        If Mid(tp, 1, 2) = "@6" Then dxf_map_x2 = CDbl(Mid(tp, 3, Len(tp) - 2))
                        If Mid(tp, 1, 2) = "@7" Then dxf_map_y1 = CDbl(Mid(tp, 3, Len(tp) - 2))
                        If Mid(tp, 1, 2) = "@8" Then dxf_map_y2 = CDbl(Mid(tp, 3, Len(tp) - 2))

                        ' CInt rounds half to even, so "@Q2.5" gives 2 and "@Q3.5" gives 4.
                        If Mid(tp, 1, 2) = "@Q" Then map_units_factor = CInt(Mid(tp, 3, Len(tp) - 2))


                        ' expectiong Autocad DXF 14
                        ' buddee, lookout for 14 have added in new data type 21 '
                        If Mid(tp, 1, 2) = "@A" Then sx1 = CSng(Mid(tp, 3, Len(tp) - 2))
                        ' The @A kind and the @F to @K coordinates are never reset between
                        ' entities. A value not repeated for the next entity carries over from the
                        ' previous one.
                        If Mid(tp, 1, 2) = "@F" Then xx1 = CDbl(Mid(tp, 3, Len(tp) - 2))
                        If Mid(tp, 1, 2) = "@G" Then yy1 = CDbl(Mid(tp, 3, Len(tp) - 2))
                        If Mid(tp, 1, 2) = "@H" Then zz1 = CDbl(Mid(tp, 3, Len(tp) - 2))
                        If Mid(tp, 1, 2) = "@I" Then xx2 = CDbl(Mid(tp, 3, Len(tp) - 2))
                        If Mid(tp, 1, 2) = "@J" Then yy2 = CDbl(Mid(tp, 3, Len(tp) - 2))
                        If Mid(tp, 1, 2) = "@K" Then zz2 = CDbl(Mid(tp, 3, Len(tp) - 2))

                        ' make sure thingys are correct!!!!!!!!!!
                        '10 = straight '  20 = arc circle, for 2 vertices '  30 = caddie point '  32 = pixel bmp '  34 = text '  75 = for bitmaps '  77 = for closed polyline '  74 = for solid
                        '5 = boundary lines... new path command, asssume count is 0..each time
                        If Mid(tp, 1, 2) = "@X" Then
                            ' Only kinds 10, 20, 30, 5 and 77 make an entity; an @X with any other
                            ' kind in sx1 adds nothing. For example, "@A30", "@F1.5", "@G2.5",
                            ' "@X1" adds one kind-30 entity holding the pair (1.5, 2.5) and raises
                            ' lipoo_total by 1.
                            If sx1 = 10 Or sx1 = 20 Or sx1 = 30 Or sx1 = 5 Or sx1 = 77 Then
                                chk_array("lipodk", 100, 1, False)
                                ' Each entity is put on layer 0 with lipodizz set to -1, and
                                ' lipkode keeps its kind.
                                liplayy(lipoo_total) = 0
                                lipodizz(lipoo_total) = -1
                                lipkode(lipoo_total) = CByte(sx1)
                                If sx1 = 20 Then
                                    ' Each send_xyz_ix call takes one pair of values, and only the
                                    ' index returned by the first call is stored in lipodixx. An
                                    ' arc sends (xx1, yy1), then (zz1, xx2).
                                    lipodixx(lipoo_total) = send_xyz_ix(xx1, yy1)
                                    send_xyz_ix(zz1, xx2)
                                    lipoo_total = lipoo_total + 1
                                End If
                                If sx1 = 10 Then
                                    ' A kind-10 line sends zz1 paired with 0 first, then (xx1,
                                    ' yy1).
                                    lipodixx(lipoo_total) = send_xyz_ix(zz1, 0)
                                    send_xyz_ix(xx1, yy1)
                                    lipoo_total = lipoo_total + 1
                                End If
                                If sx1 = 30 Or sx1 = 5 Then
                                    lipodixx(lipoo_total) = send_xyz_ix(xx1, yy1)
                                    lipoo_total = lipoo_total + 1
                                End If
                                If sx1 = 77 Then
                                    ' A kind-77 entity sends three pairs: (xx2, 0), (yy2, zz2) and
                                    ' (xx1, yy1).
                                    lipodixx(lipoo_total) = send_xyz_ix(xx2, 0)
                                    send_xyz_ix(yy2, zz2)
                                    send_xyz_ix(xx1, yy1)
                                    lipoo_total = lipoo_total + 1
                                End If
                            End If
                        End If

                    End If
                End If
            End If
        Loop
        Finally
            sr.Close()
        End Try

        ' The function returns True for any file that passed the header check and was read to the
        ' end, even one with no entities. map_dxf_statas is set only when lipoo_total is above
        ' zero.
        If lipoo_total > 0 Then map_dxf_statas = True
        load_true_mapp_pre108 = True
        Exit Function


    End Function






End Class
End Namespace
