' Reads ESRI shapefile headers and records through the shared reader br. Polyline and polygon
' records become two-point line entities with code 20, and point records become code 30 entities,
' appended to the form's parallel entity arrays (lipkode, liplayy, lipodixx, lipodizz, counted by
' lipoo_total). The other routines keep those arrays in shape: they grow them, drop emptied
' records before and after conversion, renumber the text stack that code-63 entities point into,
' and reorder entities by code with the longest segments first. All state lives in shared form
' fields, so read_shp_header has to consume the 100-byte file header before read_shp_recordd is
' called once per record. Byte-order helpers, a point-rotation helper and flag resets complete the
' set.
Imports System.IO
Imports System.Drawing.Drawing2D

Namespace allavex
Partial Public Class dxf_form
    Inherits Form


#Disable Warning IDE1006 ' Naming Styles
#Enable Warning IDE1006 ' Naming Styles


    ''' <summary>
    ''' Reads one record and returns False on a malformed count or any read error. Any exception,
    ''' including running past the end of the stream, jumps to gi, so the caller can treat False as
    ''' a stop signal. stor set to False only counts qualifying entities in shp_output_entity_countt
    ''' without storing them; targg must be 0 for anything to be stored.
    ''' </summary>
    Private Function read_shp_recordd(stor As Boolean, targg As Short) As Boolean

        On Error GoTo gi

        read_b1 = br.ReadByte
        read_b2 = br.ReadByte
        read_b3 = br.ReadByte
        read_b4 = br.ReadByte
        ' The record header's two integers are big-endian, so they are built byte by byte; the
        ' shape type that follows is read little-endian by BinaryReader.
        shp_rec_numb = get_integer_bigorder(read_b1, read_b2, read_b3, read_b4) & nl
        read_b1 = br.ReadByte
        read_b2 = br.ReadByte
        read_b3 = br.ReadByte
        read_b4 = br.ReadByte
        shp_rec_clen = get_integer_bigorder(read_b1, read_b2, read_b3, read_b4) & nl

        i32 = br.ReadInt32
        shp_rec_shptyp = i32

        ' Shape types 3 and 5 are the shapefile polyline and polygon. Both share one layout: a
        ' bounding box, part and point counts, the part start indices, then the x/y pairs.
        If shp_rec_shptyp = 5 Or shp_rec_shptyp = 3 Then

            d64 = br.ReadDouble
            shp_rec_bb_xmin = d64
            d64 = br.ReadDouble
            shp_rec_bb_ymin = d64
            d64 = br.ReadDouble
            shp_rec_bb_xmax = d64
            d64 = br.ReadDouble
            shp_rec_bb_ymax = d64

            i32 = br.ReadInt32
            shp_rec_numparts = i32
            i32 = br.ReadInt32
            shp_rec_numpoints = i32

            If shp_rec_numparts < 0 Or shp_rec_numpoints < 0 Then Return False
            ' Rejects counts the remaining bytes cannot hold before any array is sized from them.
            ' Each part index takes 4 bytes and each point 16, so 2 parts and 10 points need 168
            ' bytes.
            If br.BaseStream.CanSeek Then
                If CLng(shp_rec_numparts) * 4 + CLng(shp_rec_numpoints) * 16 > br.BaseStream.Length - br.BaseStream.Position Then Return False
            End If

            pti_arra_count = shp_rec_numparts
            ' Upper bounds equal the counts, so each array has one spare slot beyond the last used
            ' index.
            ReDim pti_arra(shp_rec_numparts)
            ReDim pti_arra_counts(shp_rec_numparts)
            For d = 0 To shp_rec_numparts - 1
                i32 = br.ReadInt32
                ' A part start may equal numpoints; that part then gets a count of 0 and is
                ' skipped below.
                If i32 < 0 Or i32 > shp_rec_numpoints Then Return False
                pti_arra(d) = i32
                pti_arra_counts(d) = 0
            Next
            pt_arra_count = shp_rec_numpoints
            ReDim pt_arra(1, shp_rec_numpoints)
            For d = 0 To shp_rec_numpoints - 1
                d64 = br.ReadDouble
                pt_arra(0, d) = d64
                d64 = br.ReadDouble
                pt_arra(1, d) = d64
            Next

            ' A part's point count is the gap to the next part's start, and the last part runs to
            ' the end. With starts 0 and 4 and 10 points, the counts are 4 and 6. Starts that are
            ' out of order give a count below 1, and the loop below skips that part.
            If shp_rec_numparts = 1 Then
                pti_arra_counts(0) = shp_rec_numpoints
            Else
                For d = 0 To shp_rec_numparts - 2
                    pti_arra_counts(d) = pti_arra(d + 1) - pti_arra(d)
                Next
                pti_arra_counts(shp_rec_numparts - 1) = shp_rec_numpoints - pti_arra(shp_rec_numparts - 1)
            End If


            For z = 0 To shp_rec_numparts - 1
                Dim m As Integer = pti_arra(z)
                Dim mcount As Integer = pti_arra_counts(z)
                If mcount < 1 Then Continue For

                ' Each pair of consecutive points in a part becomes one segment, so a part with n
                ' points yields n-1 segments.
                For d = 0 To mcount - 2

                    easting2 = pt_arra(0, m + d + 1)
                    northing2 = pt_arra(1, m + d + 1)
                    ' The converted coordinates are read back from easting/northing. So the second
                    ' point is converted and copied out first, before converting the first point
                    ' overwrites those fields.
                    If conversion_type = 1 Then
                        LLtoNE(0, easting2, northing2)
                        easting2 = easting
                        northing2 = northing
                    End If

                    easting = pt_arra(0, m + d)
                    northing = pt_arra(1, m + d)
                    If conversion_type = 1 Then LLtoNE(0, easting, northing)

                    ' Northing signs are inverted here, so the extract window is compared against
                    ' the negated values.
                    northing = northing * -1
                    northing2 = northing2 * -1

                    xx1 = get_distance_double(easting, northing, easting2, northing2)
                    ' Segments shorter than 0.01 units are counted in removed_small_length_lines
                    ' and dropped.
                    If xx1 < 0.01 Then removed_small_length_lines = removed_small_length_lines + 1 : GoTo jjkk2

                    Dim do_output As Boolean = True
                    ' A segment is dropped only when both endpoints lie beyond the same edge of
                    ' the window. A segment that crosses the window is kept whole, not clipped.
                    If extract_it = True Then
                        If easting < extract_x1 And easting2 < extract_x1 Then do_output = False
                        If easting > extract_x2 And easting2 > extract_x2 Then do_output = False
                        If northing < extract_y1 And northing2 < extract_y1 Then do_output = False
                        If northing > extract_y2 And northing2 > extract_y2 Then do_output = False
                    End If
                    If do_output = False Then GoTo jjkk2

                    shp_output_entity_countt = shp_output_entity_countt + 1

                    If stor = True Then
                        ' Thinning countdown, counted after the entity total was already
                        ' incremented. Starting from a reset value of 2, the counter goes 1
                        ' (skip), 0 (skip), then -1 (store and reset), so one segment in three is
                        ' kept.
                        If doing_shp_reduce = True Then
                            doing_shp_reduce_countt = doing_shp_reduce_countt - 1
                            ' A skipped segment moves on to the next segment of this record. The
                            ' stream stays aligned because every point was already read.
                            If doing_shp_reduce_countt >= 0 Then GoTo jjkk2
                            doing_shp_reduce_countt = doing_shp_reduce_count_reset
                        End If

                        If targg = 0 Then
                            chk_array("lipodk", 100, 1, False)
                            lipkode(lipoo_total) = 20
                            liplayy(lipoo_total) = current_nlayers

                            ' The first endpoint's stack index is kept and the second endpoint is
                            ' pushed straight after it. sort_post_conversion relies on that
                            ' pairing when it reads lipodixx and lipodixx+1 as the segment's two
                            ' ends.
                            lipodixx(lipoo_total) = send_xyz_ix(easting, northing)
                            send_xyz_ix(easting2, northing2)

                            lipodizz(lipoo_total) = -1
                            lipoo_total = lipoo_total + 1
                        End If
                    End If
jjkk2:
                Next
            Next

        End If

        ' Shape type 1 is a single point, made of two doubles.
        If shp_rec_shptyp = 1 Then

            d64 = br.ReadDouble
            xx1 = d64
            d64 = br.ReadDouble
            yy1 = d64
            easting = xx1
            northing = yy1
            ' The raw copies in easting/northing are overwritten by the conversion output when
            ' conversion_type is 1.
            If conversion_type = 1 Then LLtoNE(0, xx1, yy1)
            northing = northing * -1

            If extract_it = True Then
                ' A point outside the window still counts as a successful read; it is just not
                ' stored.
                If easting < extract_x1 Then Return True
                If easting > extract_x2 Then Return True
                If northing < extract_y1 Then Return True
                If northing > extract_y2 Then Return True
            End If

            shp_output_entity_countt = shp_output_entity_countt + 1

            If stor = True Then
                If doing_shp_reduce = True Then
                    doing_shp_reduce_countt = doing_shp_reduce_countt - 1
                    If doing_shp_reduce_countt >= 0 Then Return True
                    doing_shp_reduce_countt = doing_shp_reduce_count_reset
                End If

                If targg = 0 Then
                    chk_array("lipodk", 100, 1, False)
                    lipkode(lipoo_total) = 30
                    liplayy(lipoo_total) = current_nlayers
                    lipodixx(lipoo_total) = send_xyz_ix(easting, northing)
                    lipodizz(lipoo_total) = -1
                    lipoo_total = lipoo_total + 1
                End If
            End If

        End If

        Return True
gi:
        Return False

    End Function

    ''' <summary>
    ''' Appends one id/value pair to the two parallel stacks. When the upper bound reaches the
    ''' count, both arrays grow by 100 together, so they keep the same length.
    ''' </summary>
    Private Sub send_rsc_izz(idd As SByte, gi1 As Single)
        If lipod_rz_stak_data.GetUpperBound(0) <= lipod_rz_stak_total Then
            ReDim Preserve lipod_rz_stak_data(lipod_rz_stak_total + 100)
            ReDim Preserve lipod_rz_stak_idd(lipod_rz_stak_total + 100)
        End If
        lipod_rz_stak_idd(lipod_rz_stak_total) = idd
        lipod_rz_stak_data(lipod_rz_stak_total) = gi1
        lipod_rz_stak_total = lipod_rz_stak_total + 1
    End Sub


    ''' <summary>
    ''' Consumes the 100-byte main file header: 4 + 20 + 4 bytes of big-endian fields, 8 bytes of
    ''' little-endian version and type, then 64 bytes of bounding box. It returns False if the
    ''' stream ends early.
    ''' </summary>
    Private Function read_shp_header() As Boolean

        On Error GoTo gi

        read_b1 = br.ReadByte
        read_b2 = br.ReadByte
        read_b3 = br.ReadByte
        read_b4 = br.ReadByte
        shp_file_code = get_integer_bigorder(read_b1, read_b2, read_b3, read_b4)
        ' These five big-endian integers are read only to advance the stream. Each one overwrites
        ' the last, and only the sixth integer, the file length, is kept.
        read_b1 = br.ReadByte
        read_b2 = br.ReadByte
        read_b3 = br.ReadByte
        read_b4 = br.ReadByte
        read_b1 = br.ReadByte
        read_b2 = br.ReadByte
        read_b3 = br.ReadByte
        read_b4 = br.ReadByte
        read_b1 = br.ReadByte
        read_b2 = br.ReadByte
        read_b3 = br.ReadByte
        read_b4 = br.ReadByte
        read_b1 = br.ReadByte
        read_b2 = br.ReadByte
        read_b3 = br.ReadByte
        read_b4 = br.ReadByte
        read_b1 = br.ReadByte
        read_b2 = br.ReadByte
        read_b3 = br.ReadByte
        read_b4 = br.ReadByte
        read_b1 = br.ReadByte
        read_b2 = br.ReadByte
        read_b3 = br.ReadByte
        read_b4 = br.ReadByte
        ' Stored exactly as read. The shapefile standard counts this length in 16-bit words, and
        ' no conversion to bytes is done here.
        shp_file_size = get_integer_bigorder(read_b1, read_b2, read_b3, read_b4)

        i32 = br.ReadInt32
        shp_file_version = i32
        i32 = br.ReadInt32
        shp_file_type = i32

        d64 = br.ReadDouble
        shp_file_bb_xmin = d64
        d64 = br.ReadDouble
        shp_file_bb_ymin = d64
        d64 = br.ReadDouble
        shp_file_bb_xmax = d64
        d64 = br.ReadDouble
        shp_file_bb_ymax = d64
        d64 = br.ReadDouble
        shp_file_bb_zmin = d64
        d64 = br.ReadDouble
        shp_file_bb_zmax = d64
        d64 = br.ReadDouble
        shp_file_bb_mmin = d64
        d64 = br.ReadDouble
        shp_file_bb_mmax = d64

        Return True

gi:
        Return False

    End Function

    ''' <summary>
    ''' Builds an Integer with b1 as the most significant byte. Bytes 00 00 27 0A give 39 * 256 + 10
    ''' = 9994. When b1 is 128 or more, the shifts carry into the sign bit and the result is
    ''' negative in two's complement. No overflow is raised because the last addition only fills the
    ''' low byte.
    ''' </summary>
    Private Function get_integer_bigorder(ByVal b1 As Byte, _
                                      ByVal b2 As Byte, _
                                      ByVal b3 As Byte, _
                                      ByVal b4 As Byte) As Integer
        Return ((((((0 + b1) << 8) + b2) << 8) + b3) << 8) + b4
    End Function

    ''' <summary>
    ''' The same as get_integer_bigorder, but b1 is the least significant byte.
    ''' </summary>
    Private Function get_integer_littleorder(ByVal b1 As Byte, _
                              ByVal b2 As Byte, _
                              ByVal b3 As Byte, _
                              ByVal b4 As Byte) As Integer
        Return ((((((0 + b4) << 8) + b3) << 8) + b2) << 8) + b1
    End Function

    ''' <summary>
    ''' Places b1 in the lowest byte through b8 in the highest to form a 64-bit pattern, then
    ''' reinterprets those bits as an IEEE double rather than converting the value.
    ''' </summary>
    Private Function get_double_littleorder(ByVal b1 As Byte, _
                          ByVal b2 As Byte, _
                          ByVal b3 As Byte, _
                          ByVal b4 As Byte, _
                          ByVal b5 As Byte, _
                          ByVal b6 As Byte, _
                          ByVal b7 As Byte, _
                          ByVal b8 As Byte) As Double
        Return BitConverter.Int64BitsToDouble((CLng(b8) << 56) Or (CLng(b7) << 48) Or (CLng(b6) << 40) Or (CLng(b5) << 32) Or _
                                              (CLng(b4) << 24) Or (CLng(b3) << 16) Or (CLng(b2) << 8) Or CLng(b1))
    End Function



    Private Sub clr_flags()

        x1_textflag = False
        xti_flag = False
        bt_flag = False
        x1_flag = False : x2_flag = False
        y1_flag = False : y2_flag = False
        z1_flag = False : z2_flag = False
        az1_flag = False : az2_flaga = False : az3_flag = False : az4_flag = False

    End Sub


    ''' <summary>
    ''' A result of -2 is the only value treated as a refusal.
    ''' </summary>
    Private Function check_entity_processing_refused(hg As Short) As Boolean

        Return (hg = -2)

    End Function


    ''' <summary>
    ''' Rotates the 360 points in xya_plot_array about the origin by akle degrees. Each point is
    ''' turned into a bearing and distance from the origin, the angle is added, and the result is
    ''' projected back through get_xy_dub, which leaves it in pixel_x/pixel_y. Entries equal to
    ''' (-1,-1) act as markers and are left untouched.
    ''' </summary>
    Private Sub update_array(akle As Double)

        Dim gle, jll As Double
        Dim dc As Short = 0
        Do
            If xya_plot_array(0, dc) = -1 And xya_plot_array(1, dc) = -1 Then GoTo skk
            gle = get_bearingd(0, 0, xya_plot_array(0, dc), xya_plot_array(1, dc))
            If Double.IsNaN(gle) Then gle = 0
            jll = get_distance_double(0, 0, xya_plot_array(0, dc), xya_plot_array(1, dc))
            If Double.IsNaN(jll) Then jll = 0
            gle = gle + akle
            ' A single subtraction wraps sums below 720. A bearing of 350 plus 20 becomes 10.
            If gle >= 360 Then gle = gle - 360

            get_xy_dub(gle, jll, jll, jll, jll)
            ' NaN results become 0 so one bad point cannot spread NaN into later drawing.
            If Double.IsNaN(pixel_x) Then pixel_x = 0
            If Double.IsNaN(pixel_y) Then pixel_y = 0
            xya_plot_array(0, dc) = pixel_x
            xya_plot_array(1, dc) = pixel_y
skk:
            dc = dc + 1
        Loop Until dc > 359

    End Sub
    Private Sub clrr_map_xywh()
        dxf_map_x1 = 0
        dxf_map_x2 = 0
        dxf_map_y1 = 0
        dxf_map_y2 = 0
    End Sub

    ''' <summary>
    ''' Reorders entities into code groups: 15, 33, 10, 30, 5, 77, then code-20 segments, then 29,
    ''' 44, 63. Inside each group the original order is kept. Lists with fewer than 50 entities are
    ''' left as they are.
    ''' </summary>
    Private Sub sort_post_conversion()

        If lipoo_total = 0 Then Exit Sub
        If lipoo_total < 50 Then Exit Sub

        ' Temporary copies are used so that if the counts mismatch, the method can exit with the
        ' live arrays unchanged.
        Dim done_flag(lipoo_total) As Boolean
        Dim lipkode_temp(lipoo_total) As Byte
        Dim liplayy_temp(lipoo_total) As Byte
        Dim lipodixx_temp(lipoo_total) As Integer
        Dim lipodizz_temp(lipoo_total) As Integer

        Dim ct1 As Integer
        Dim stt As Integer

        For ct1 = 0 To lipoo_total - 1
            done_flag(ct1) = False
        Next

        stt = 0


        For ct1 = 0 To lipoo_total - 1
            If lipkode(ct1) = 15 Then
                lipkode_temp(stt) = lipkode(ct1)
                lipodixx_temp(stt) = lipodixx(ct1)
                lipodizz_temp(stt) = lipodizz(ct1)
                liplayy_temp(stt) = liplayy(ct1)
                stt = stt + 1
                done_flag(ct1) = True
            End If
        Next

        For ct1 = 0 To lipoo_total - 1
            If lipkode(ct1) = 33 Then
                lipkode_temp(stt) = lipkode(ct1)
                lipodixx_temp(stt) = lipodixx(ct1)
                lipodizz_temp(stt) = lipodizz(ct1)
                liplayy_temp(stt) = liplayy(ct1)
                stt = stt + 1
                done_flag(ct1) = True
            End If
        Next


        For ct1 = 0 To lipoo_total - 1
            If lipkode(ct1) = 10 Then
                lipkode_temp(stt) = lipkode(ct1)
                lipodixx_temp(stt) = lipodixx(ct1)
                lipodizz_temp(stt) = lipodizz(ct1)
                liplayy_temp(stt) = liplayy(ct1)
                stt = stt + 1
                done_flag(ct1) = True
            End If
        Next


        For ct1 = 0 To lipoo_total - 1
            If lipkode(ct1) = 30 Then
                lipkode_temp(stt) = lipkode(ct1)
                lipodixx_temp(stt) = lipodixx(ct1)
                lipodizz_temp(stt) = lipodizz(ct1)
                liplayy_temp(stt) = liplayy(ct1)
                stt = stt + 1
                done_flag(ct1) = True
            End If
        Next


        For ct1 = 0 To lipoo_total - 1
            If lipkode(ct1) = 5 Then
                lipkode_temp(stt) = lipkode(ct1)
                lipodixx_temp(stt) = lipodixx(ct1)
                lipodizz_temp(stt) = lipodizz(ct1)
                liplayy_temp(stt) = liplayy(ct1)
                stt = stt + 1
                done_flag(ct1) = True
            End If
        Next


        For ct1 = 0 To lipoo_total - 1
            If lipkode(ct1) = 77 Then
                lipkode_temp(stt) = lipkode(ct1)
                lipodixx_temp(stt) = lipodixx(ct1)
                lipodizz_temp(stt) = lipodizz(ct1)
                liplayy_temp(stt) = liplayy(ct1)
                stt = stt + 1
                done_flag(ct1) = True
            End If
        Next

        Dim gt As Integer

        ' Picks up to 1001 code-20 segments longest first, scanning every unpicked segment on each
        ' pass. Because dist starts at -1 and the test is >=, a zero-length segment still
        ' qualifies, and the last of equally long segments wins.
        For gt = 0 To 1000

            Dim dist As Single

            dist = -1
            Dim dist_idx As Integer = -1

            For ct1 = 0 To lipoo_total - 1

                If done_flag(ct1) = False Then
                    If lipkode(ct1) = 20 Then

                        ' A segment's ends are the stack points at lipodixx and lipodixx+1, as
                        ' stored by read_shp_recordd.
                        xx1 = Math.Abs(lipod_xy_stak(0, lipodixx(ct1) + 1) - lipod_xy_stak(0, lipodixx(ct1) + 0)) ^ 2
                        yy1 = Math.Abs(lipod_xy_stak(1, lipodixx(ct1) + 1) - lipod_xy_stak(1, lipodixx(ct1) + 0)) ^ 2

                        xx1 = (xx1 + yy1) ^ 0.5
                        If xx1 >= dist Then dist = xx1 : dist_idx = ct1
                    End If
                End If

            Next

            If dist_idx < 0 Then Exit For

            lipkode_temp(stt) = lipkode(dist_idx)
            lipodixx_temp(stt) = lipodixx(dist_idx)
            lipodizz_temp(stt) = lipodizz(dist_idx)
            liplayy_temp(stt) = liplayy(dist_idx)
            stt = stt + 1
            done_flag(dist_idx) = True

        Next

        ' Code-20 segments beyond the first 1001 picks follow in their original order.
        For ct1 = 0 To lipoo_total - 1
            If done_flag(ct1) = False Then
                If lipkode(ct1) = 20 Then
                    lipkode_temp(stt) = lipkode(ct1)
                    lipodixx_temp(stt) = lipodixx(ct1)
                    lipodizz_temp(stt) = lipodizz(ct1)
                    liplayy_temp(stt) = liplayy(ct1)
                    stt = stt + 1
                    done_flag(ct1) = True
                End If
            End If
        Next

        For ct1 = 0 To lipoo_total - 1
            If lipkode(ct1) = 29 Then
                lipkode_temp(stt) = lipkode(ct1)
                lipodixx_temp(stt) = lipodixx(ct1)
                lipodizz_temp(stt) = lipodizz(ct1)
                liplayy_temp(stt) = liplayy(ct1)
                stt = stt + 1
                done_flag(ct1) = True
            End If
        Next


        For ct1 = 0 To lipoo_total - 1
            If lipkode(ct1) = 44 Then
                lipkode_temp(stt) = lipkode(ct1)
                lipodixx_temp(stt) = lipodixx(ct1)
                lipodizz_temp(stt) = lipodizz(ct1)
                liplayy_temp(stt) = liplayy(ct1)
                stt = stt + 1
                done_flag(ct1) = True
            End If
        Next

        For ct1 = 0 To lipoo_total - 1
            If lipkode(ct1) = 63 Then
                lipkode_temp(stt) = lipkode(ct1)
                lipodixx_temp(stt) = lipodixx(ct1)
                lipodizz_temp(stt) = lipodizz(ct1)
                liplayy_temp(stt) = liplayy(ct1)
                stt = stt + 1
                done_flag(ct1) = True
            End If
        Next

        ' Records with any code outside the listed groups are never copied, so the count falls
        ' short. In that case the order is reported and left unchanged.
        If stt <> lipoo_total Then MsgBox("mizmatch:" & stt & nl & lipoo_total) : Exit Sub

        For ct1 = 0 To stt - 1
            lipkode(ct1) = lipkode_temp(ct1)
            lipodixx(ct1) = lipodixx_temp(ct1)
            lipodizz(ct1) = lipodizz_temp(ct1)
            liplayy(ct1) = liplayy_temp(ct1)
        Next
        lipoo_total = stt

    End Sub

    ''' <summary>
    ''' Only the "lip" group, matched case-insensitively, is handled. Without forceit, the arrays
    ''' grow when the upper bound is no more than lipoo_total + actual_needed; with 500 entities, 1
    ''' needed, an upper bound of 501 and an expand of 100, the new bound is 600. With forceit,
    ''' expand is used directly as the new upper bound. lipkode and liplayy are not resized here.
    ''' </summary>
    Private Sub chk_dxf_array(arak As String, expand As Integer, actual_needed As Integer, forceit As Boolean)

        If arak.ToLower = "lip" Then

            If forceit = False Then
                If lipodixx.GetUpperBound(0) <= lipoo_total + actual_needed Then
                    expand = lipoo_total + expand
                    forceit = True
                End If
            End If

            If forceit = True Then
                ReDim Preserve lipodixx(expand)
                ReDim Preserve lipodizz(expand)
                ReDim Preserve lipoka(2, expand)
            End If

        Else
            MsgBox("error chk_dxf_array" & nl & arak.ToLower)
        End If

    End Sub
    ''' <summary>
    ''' Writes the three lipoka fields of record mie, one per line, to sw.
    ''' </summary>
    Private Function dump_a_log(mie As Integer) As Boolean

        sw.WriteLine(lipoka(0, mie))
        sw.WriteLine(lipoka(1, mie))
        sw.WriteLine(lipoka(2, mie))
        Return True

    End Function

    ''' <summary>
    ''' Compacts out records whose first lipoka field is 0, keeping their order. lipoka, lipodixx
    ''' and lipodizz move together so their indices stay aligned, and the arrays are then trimmed to
    ''' one spare slot.
    ''' </summary>
    Private Sub remove_empty_pre_conversionn()

        Dim x As Integer = 0
        For ctr1 = 0 To lipoo_total - 1
            If lipoka(0, ctr1) = 0 Then
            Else
                lipoka(0, x) = lipoka(0, ctr1)
                lipoka(1, x) = lipoka(1, ctr1)
                lipoka(2, x) = lipoka(2, ctr1)
                lipodixx(x) = lipodixx(ctr1)
                lipodizz(x) = lipodizz(ctr1)
                x = x + 1
            End If
        Next

        lipoo_total = x
        ReDim Preserve lipoka(2, lipoo_total)
        ReDim Preserve lipodixx(lipoo_total)
        ReDim Preserve lipodizz(lipoo_total)

    End Sub

    ''' <summary>
    ''' Drops text entries that no code-63 entity references and renumbers the references that
    ''' remain. A code-63 entity holds its text index in the x of its second stack point. With texts
    ''' 0, 1 and 2, where only 0 and 2 are used, 2 becomes 1 and the total becomes 2.
    ''' </summary>
    Private Sub update_text_stack()

        If lipoo_text_total = 0 Then Exit Sub

        ' With no entities, no text can be referenced, so the stack is reset to a single empty
        ' slot.
        If lipoo_total = 0 Then
            ReDim lipod_texti(0)
            lipoo_text_total = 0
            Exit Sub
        End If

        Dim flg1 As Boolean
        Dim f1 As Integer
        Dim x As Integer = 0

        For ctr1 = 0 To lipoo_text_total - 1

            flg1 = False
            For f1 = 0 To lipoo_total - 1
                If lipkode(f1) <> 63 Then Continue For
                ' The new index x never exceeds ctr1, so a rewritten reference cannot match a
                ' later, larger ctr1. Copying lipod_texti downward also never overwrites an entry
                ' that has not been read yet.
                If lipod_xy_stak(0, lipodixx(f1) + 1) = ctr1 Then
                    lipod_xy_stak(0, lipodixx(f1) + 1) = x
                    flg1 = True
                End If
            Next

            If flg1 = True Then
                lipod_texti(x) = lipod_texti(ctr1)
                x = x + 1
            End If
        Next

        lipoo_text_total = x
        ReDim Preserve lipod_texti(lipoo_text_total)

    End Sub

    ''' <summary>
    ''' Removes records whose code is 0 or negative, keeping the order of the rest. The four
    ''' parallel arrays move together and are then trimmed to upper bound lipoo_total.
    ''' </summary>
    Private Sub remove_empty_post_conversion()

        Dim ctr1, x As Integer
        x = 0

        For ctr1 = 0 To lipoo_total - 1
            If lipkode(ctr1) <= 0 Then Continue For
            lipkode(x) = lipkode(ctr1)
            liplayy(x) = liplayy(ctr1)
            lipodixx(x) = lipodixx(ctr1)
            lipodizz(x) = lipodizz(ctr1)
            x = x + 1
        Next

        lipoo_total = x
        ReDim Preserve lipkode(lipoo_total)
        ReDim Preserve liplayy(lipoo_total)
        ReDim Preserve lipodixx(lipoo_total)
        ReDim Preserve lipodizz(lipoo_total)

    End Sub

End Class
End Namespace
