' Reads one tagged line of a saved record per call and stores its value in form-level state,
' branching on the line's first character. Single-field tags overwrite map, note, location and
' time settings. "!" carries the map-bitmap tags one character later. The "#", "$", "&" and "£"
' tags build lists across successive calls, so their lines must arrive in order: "k" opens an
' entry, "n" and "o" give coordinates, and "z" closes it. The result is False only when a step
' throws.
Option Explicit On


Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty ipt changes nothing and returns True. doing_axciscape_import skips the location and
    ''' time tags. ig_map_load only matters for the "x" tag.
    ''' </summary>
    Private Function scan_datebase_for_entryy(ByVal doing_axciscape_import As Boolean, ByVal ig_map_load As Boolean, ByVal ipt As String) As Boolean
        Try
            '' Note]     X2 = index    ]
            '' Note] doing_axciscape_import ['g' etc will all be ignored]

            If Len(ipt) > 0 Then

                ' Mid(ipt, 2) is everything after the tag character, so "2abc" sets current_index
                ' to "abc".
                If Mid(ipt, 1, 1) = "2" Then current_index = Mid(ipt, 2)
                If Mid(ipt, 1, 1) = "3" Then temp_dxf_map_path = Mid(ipt, 2)
                If Mid(ipt, 1, 1) = "4" Then mapsett_rot_angla = Mid(ipt, 2)
                If Mid(ipt, 1, 1) = "5" Then mapsett_rot_flag = Mid(ipt, 2)

                If Mid(ipt, 1, 1) = "r" Then notes_user_dispp = Mid(ipt, 2)
                If Mid(ipt, 1, 1) = "s" Then notes_user_notes = Mid(ipt, 2)

                ' During an import these location and time tags are read but their values are
                ' discarded.
                If doing_axciscape_import = False Then
                    If Mid(ipt, 1, 1) = "g" Then placee = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "h" Then lat_in_rad = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "i" Then long_in_rad = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "j" Then def_zonee = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "k" Then def_hour = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "l" Then cyeara = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "t" Then latlong_SETi = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "o" Then cmin = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "p" Then cday = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "q" Then cmonth = Mid(ipt, 2)
                End If

                ' Here the tag is the second character and the value starts at the third. The
                ' length check drops a bare "!1" that has no value. For example, "!7120" sets
                ' load_map_bitmap_x to "120".
                If Mid(ipt, 1, 1) = "!" Then
                    If Len(ipt) > 2 Then
                        tp = Mid(ipt, 2, 1)
                        If tp = "1" Then load_map_bitmap_statuss = Mid(ipt, 3)
                        If tp = "6" Then load_map_bitmap_path = Mid(ipt, 3)
                        If tp = "7" Then load_map_bitmap_x = Mid(ipt, 3)
                        If tp = "8" Then load_map_bitmap_y = Mid(ipt, 3)
                        If tp = "0" Then load_map_bitmap_rotate = Mid(ipt, 3)
                        If tp = "z" Then load_map_bitmap_rot_x = Mid(ipt, 3)
                        If tp = "y" Then load_map_bitmap_rot_y = Mid(ipt, 3)
                        ' The units factor is kept unchanged only when ig_map_load and
                        ' map_dxf_statas are both True.
                        If tp = "x" Then If Not (ig_map_load = True And map_dxf_statas = True) Then map_units_factor = Mid(ipt, 3)
                        If tp = "u" Then load_map_bitmap_scale_x = Mid(ipt, 3)
                        If tp = "v" Then load_map_bitmap_scale_y = Mid(ipt, 3)
                    End If
                Else
                    ' These are the same tags as the "!" form, read one character earlier.
                    If Mid(ipt, 1, 1) = "1" Then load_map_bitmap_statuss = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "6" Then load_map_bitmap_path = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "7" Then load_map_bitmap_x = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "8" Then load_map_bitmap_y = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "0" Then load_map_bitmap_rotate = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "z" Then load_map_bitmap_rot_x = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "y" Then load_map_bitmap_rot_y = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "x" Then If Not (ig_map_load = True And map_dxf_statas = True) Then map_units_factor = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "u" Then load_map_bitmap_scale_x = Mid(ipt, 2)
                    If Mid(ipt, 1, 1) = "v" Then load_map_bitmap_scale_y = Mid(ipt, 2)
                End If

                ' Each "#" line appends its text at data_count and then advances the count.
                ' chk_array is called with "data" before the write.
                If Mid(ipt, 1, 1) = "#" Then
                    chk_array("data", 50, 1, False)
                    data(data_count) = Mid(ipt, 2)
                    data_count = data_count + 1
                End If

                If Mid(ipt, 1, 1) = "$" Then
                    If Len(ipt) > 1 Then
                        ' An area is built from lines such as "$kA", "$n1", "$o2", "$n3", "$o4",
                        ' "$z1". This gives area A the points (1,2) and (3,4), then stores status
                        ' "1" and moves areas_countt on to the next area. "n" must come before "o"
                        ' because only "o" advances the point index. Val turns text with no
                        ' leading number into 0.
                        If Mid(ipt, 2, 1) = "z" Then areas_statt(areas_countt) = Mid(ipt, 3)
                        If Mid(ipt, 2, 1) = "z" Then areas_countt = areas_countt + 1
                        If Mid(ipt, 2, 1) = "k" Then chk_array("area", 1, 1, False)
                        If Mid(ipt, 2, 1) = "k" Then areas_namea(areas_countt) = Mid(ipt, 3)
                        If Mid(ipt, 2, 1) = "k" Then areas_pozz_count(areas_countt) = 0
                        ' The x value goes into the slot for the area's current point count, which
                        ' the following "o" line completes.
                        If Mid(ipt, 2, 1) = "n" Then areas_pozz(areas_pozz_count(areas_countt), 0, areas_countt) = Val(Mid(ipt, 3))
                        If Mid(ipt, 2, 1) = "o" Then areas_pozz(areas_pozz_count(areas_countt), 1, areas_countt) = Val(Mid(ipt, 3))
                        If Mid(ipt, 2, 1) = "o" Then areas_pozz_count(areas_countt) = areas_pozz_count(areas_countt) + 1 'naughty but fun... av 2 +1 before 'o'...
                        If Mid(ipt, 2, 1) = "m" Then areas_heightt(areas_countt) = Val(Mid(ipt, 3))
                    End If
                End If

                If Mid(ipt, 1, 1) = "&" Then
                    If Len(ipt) > 1 Then
                        ' Each point holds one position, which "n" and "o" overwrite. Its "z" line
                        ' stores the height and advances pt_count, so "z" must come last for each
                        ' point.
                        If Mid(ipt, 2, 1) = "z" Then pt_heighttt(pt_count) = Mid(ipt, 3)
                        If Mid(ipt, 2, 1) = "z" Then pt_count = pt_count + 1
                        If Mid(ipt, 2, 1) = "k" Then chk_array("pt", 1, 1, False)
                        If Mid(ipt, 2, 1) = "k" Then pt_namea(pt_count) = Mid(ipt, 3)
                        If Mid(ipt, 2, 1) = "n" Then pt_pozz(0, pt_count) = Val(Mid(ipt, 3))
                        If Mid(ipt, 2, 1) = "o" Then pt_pozz(1, pt_count) = Val(Mid(ipt, 3))
                    End If
                End If

                If Mid(ipt, 1, 1) = "£" Then
                    If Len(ipt) > 1 Then
                        ' Houses use the same k, n, o, m, z sequence as areas, under the "£"
                        ' prefix.
                        If Mid(ipt, 2, 1) = "z" Then houses_stat(houses_count) = Mid(ipt, 3)
                        If Mid(ipt, 2, 1) = "z" Then houses_count = houses_count + 1
                        If Mid(ipt, 2, 1) = "k" Then chk_array("house", 1, 1, False)
                        If Mid(ipt, 2, 1) = "k" Then houses_namea(houses_count) = Mid(ipt, 3)
                        If Mid(ipt, 2, 1) = "k" Then houses_pozz_count(houses_count) = 0
                        If Mid(ipt, 2, 1) = "n" Then houses_pozz(houses_pozz_count(houses_count), 0, houses_count) = Val(Mid(ipt, 3))
                        If Mid(ipt, 2, 1) = "o" Then houses_pozz(houses_pozz_count(houses_count), 1, houses_count) = Val(Mid(ipt, 3))
                        If Mid(ipt, 2, 1) = "o" Then houses_pozz_count(houses_count) = houses_pozz_count(houses_count) + 1 'naughty but fun... av 2 +1 before 'o'...
                        If Mid(ipt, 2, 1) = "m" Then houses_heightt(houses_count) = Val(Mid(ipt, 3))
                    End If
                End If

            End If
            Return True
        Catch
            ' Any exception from an assignment, an array index or chk_array lands here. Fields
            ' assigned before the error keep their new values.
            Return False
        End Try

    End Function

End Class
End Namespace
