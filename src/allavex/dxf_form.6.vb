' Converts input geometry into the form's shared entity tables and copies stored entities with a
' transform. Arcs are stepped into polylines, shape files are read in a counting pass and then a
' writing pass, and stored entities are exploded with scale, rotation and offset. Each entity
' takes a slot at lipoo_total. lipoka holds its type code, layer and block, lipodixx its first
' index into lipod_xy_stak, and lipodizz its resource index or -1. Every writer calls
' chk_dxf_array before filling the slot and increments lipoo_total afterwards. Intermediate values
' pass through shared fields such as px1, py1, pixel_x and pixel_y, so those are overwritten by
' each call.
Namespace allavex
Partial Public Class dxf_form
    Inherits System.Windows.Forms.Form

#Region "DXF Stuff"

    ''' <summary>
    ''' Has an empty body, so calling it changes no state.
    ''' </summary>
    Private Sub convert_dxf_end()
    End Sub
    ''' <summary>
    ''' The angle is in degrees and one_degree is pi/180. An angle of 90 with length 2 gives
    ''' px1 = 2 and py1 ≈ 0.
    ''' </summary>
    Private Sub get_xy_pos(angle As Double, length As Double)
        ' The result goes into the shared fields px1 and py1 rather than a return value, so
        ' callers must copy them before the next call overwrites them.
        px1 = Math.Sin(angle * one_degree) * length
        py1 = Math.Cos(angle * one_degree) * length
    End Sub
    ''' <summary>
    ''' Appends the arc as a type 29 entity: one header slot holding the point count, then one point
    ''' every 5 degrees from cstart to cend around (cx, -cy). Nothing is added when the block is
    ''' refused or fewer than two points result.
    ''' </summary>
    Private Sub convert_arc_into_polyline(ByVal cx As Double, ByVal cy As Double, ByVal crad As Double, ByVal cstart As Double, ByVal cend As Double)

        Dim inc As Single = 5

        ' For a refused block the method returns before touching the coordinate stack, so nothing
        ' needs rolling back.
        If check_entity_processing_refused(block_idd) Then Exit Sub


        ' Reserves the header slot first so the points follow it contiguously; its real contents
        ' (point count, 0) are written once the count is known.
        Dim lll As Integer = send_xyz_ix(0, 0)
        Dim cnt As Integer = 0

        ' The centre's Y is negated, so all generated points lie in the flipped Y space.
        cy = cy * -1
        ' Makes the sweep run forward across 0 degrees. For example, start 350 and end 10 becomes
        ' end 370, giving points at 350, 355, 360, 365 and 370.
        If cstart > cend Then cend += 360

        ' Adding 90 turns get_xy_pos into px1 = crad*cos(cstart) and py1 = -crad*sin(cstart). With
        ' crad 5 and cstart 350, the angle 440 gives px1 ≈ 4.92 and py1 ≈ 0.87.
        get_xy_pos(cstart + 90, crad)
        xx1 = cx + px1
        yy1 = cy + py1
        send_xyz_ix(xx1, yy1)
        cnt += 1

        ' The last step is clamped to cend, so the loop always ends on exact equality. For
        ' example, 0 to 12 emits points at 0, 5, 10 and 12, giving a count of 4.
        While cstart <> cend
            If cstart + inc > cend Then
                cstart = cend
            Else
                cstart = cstart + inc
            End If

            get_xy_pos(cstart + 90, crad)
            xx1 = cx + px1
            yy1 = cy + py1
            send_xyz_ix(xx1, yy1)
            cnt += 1
        End While

        ' Equal start and end angles produce a single point. Resetting the stack total to lll
        ' discards both that point and the reserved header.
        If cnt < 2 Then
            lipod_xy_stak_totall = lll
            Exit Sub
        End If

        chk_dxf_array("lip", 1000, 1, False)
        ' Slot layout: row 0 is the type code, row 1 the current layer, row 2 the owning block id.
        lipoka(0, lipoo_total) = 29
        lipoka(1, lipoo_total) = cur_layerr
        lipoka(2, lipoo_total) = block_idd

        lipodixx(lipoo_total) = lll
        ' The header's first field is the point count; process_explode_iten reads it back to know
        ' how many points follow.
        lipod_xy_stak(0, lll) = cnt
        lipod_xy_stak(1, lll) = 0
        lipodizz(lipoo_total) = -1
        ' The resource stack total is recorded so the code can tell whether send_rsc_izz grew it.
        resource_index = lipod_rz_stak_total
        If cur_colour >= 0 Then
            send_rsc_izz(5, cur_colour)
        End If
        ' Only if the stack grew does the entity point at its new resource entries, followed by a
        ' send_rsc_izz(-1, 0) call; otherwise lipodizz stays -1.
        If resource_index <> lipod_rz_stak_total Then
            lipodizz(lipoo_total) = resource_index
            send_rsc_izz(-1, 0)
        End If
        lipoo_total += 1
    End Sub
    ''' <summary>
    ''' Returns 0 on success, -1 on a header, record or runtime error, -9 for an unaccepted shape
    ''' type, and -15 when mag is 1 and the file yields more than 400000 entities.
    ''' </summary>
    Private Function convert_shpp(ByVal mag As Byte, ByVal cux As String, ByVal targy As Short) As Short
        On Error GoTo L0
        removed_small_length_lines = 0
        ' When mag is 0, counters and text and lipodk arrays are reset first; other values of mag
        ' keep the existing data.
        If mag = 0 Then
            reset_dxf_countz()

            ReDim lipod_texti(lipoo_text_total)

            chk_array("lipodk", 0, -1, True)
        End If


        extract_it = False
        ' With a bounding box active, its corners are copied into the extract limits for the
        ' record reader.
        If boun_box Then
            extract_it = True
            extract_x1 = boun_box_x1
            extract_x2 = boun_box_x2
            extract_y1 = boun_box_y1
            extract_y2 = boun_box_y2
        End If

        tp = ""


        doing_shp_reduce = False
        shp_output_entity_countt = 0

        br = New System.IO.BinaryReader(System.IO.File.Open( _
           cux, IO.FileMode.Open))

        ' The reader is closed on every early return, because each pass opens its own reader on
        ' the file.
        If read_shp_header() = False Then
            br.Close()
            Return -1
        End If

        ' Only shape types 1, 3 and 5 are accepted.
        If (shp_file_type = 5 Or shp_file_type = 1 Or shp_file_type = 3) = False Then
            br.Close()
            Return -9
        End If

        conversion_type = 0
        ' The coordinate system is guessed from the file's bounding box. X in -10..4 with Y in
        ' 50..62 gives type 1; other boxes inside ±180 by ±90 give type 2; anything else stays 0,
        ' as cartesian.
        If shp_file_bb_xmin >= -10 And shp_file_bb_xmax <= 4 Then
            If shp_file_bb_ymin >= 50 And shp_file_bb_ymax <= 62 Then
                do_message("Assuming UK based GPS coordinates." & nl)
                conversion_type = 1
            End If
        End If

        If conversion_type = 0 Then
            If shp_file_bb_xmin >= -180 And shp_file_bb_xmax <= 180 Then
                If shp_file_bb_ymin >= -90 And shp_file_bb_ymax <= 90 Then
                    conversion_type = 2
                    do_message("Assuming Global based GPS coordinates." & nl)
                End If
            End If
        End If

        If conversion_type = 0 Then
            do_message("Assuming non-GPS coordinates so treating as cartesian XY values." & nl)
        End If


        ' In the first pass read_shp_recordd is called with False, and the pass runs until
        ' PeekChar reports end of stream (-1). shp_output_entity_countt is then tested against the
        ' 400000 limit.
        While br.PeekChar >= 0

            If read_shp_recordd(False, targy) = False Then
                br.Close()
                Return -1
            End If
        End While
        br.Close()

        If shp_output_entity_countt > 400000 Then

            ' A caller passing mag 1 gets -15 instead of the reduction mode.
            If mag = 1 Then
                Return -15
            End If

            conversion_overflow = shp_output_entity_countt
            doing_shp_reduce = True
            ' The reduction ratio is the entity count over 400000. For example, 1000000 entities
            ' give 2.5 before it is stored.
            doing_shp_reduce_count_reset = shp_output_entity_countt / 400000
            doing_shp_reduce_countt = 0

        End If

        ' The count is cleared so the second pass starts from zero.
        shp_output_entity_countt = 0

        ' The file is reopened for the second pass, which reads from the start of the file with
        ' True.
        br = New System.IO.BinaryReader(System.IO.File.Open( _
           cux, IO.FileMode.Open))

        If read_shp_header() = False Then
            br.Close()
            Return -1
        End If
        While br.PeekChar >= 0

            If read_shp_recordd(True, targy) = False Then
                br.Close()
                Return -1
            End If
        End While

        br.Close()

        Return 0
' The On Error target closes the reader and reports -1, so any runtime failure in either pass ends
' here.
L0:
        br.Close()
        Return -1

    End Function
    ''' <summary>
    ''' A layer whose name is "0" is replaced by the insert's layer; any other layer is kept.
    ''' </summary>
    Private Function get_a_laya_code(layj As Short, inslaya As Short) As Short
        If nlayers(layj) = "0" Then
            layj = inslaya
        End If
        Return layj
    End Function

#End Region

#Region "Explode bit"
    ''' <summary>
    ''' Copies the entity at icode_index as a new entity, applying scale (skx, sky), then rotation
    ''' rotak in degrees about the origin, then the offset (bsx, bsy). The copy gets block -1, a
    ''' layer from get_a_laya_code, and the source's resource index, which is reused rather than
    ''' duplicated. Returns True when type 30, 15 or 10 has its key point at (0, 0) after scaling.
    ''' </summary>
    Private Function process_explode_iten(icode_index As Integer, skx As Double, sky As Double, skz As Double, rotak As Double, bsx As Double, bsy As Double, bsz As Double, insert_layer As Short) As Boolean

        Dim cok As Short = lipoka(0, icode_index)
        Dim icode_tot As Integer = lipodixx(icode_index)
        Dim illegal_mode As Boolean = False

        ' Type 29 is a header (count, second field) followed by that many points at icode_tot+1
        ' onward. The header is copied unchanged and each point is transformed in turn.
        If cok = 29 Then
            chk_dxf_array("lip", 1000, 1, False)
            lipoka(0, lipoo_total) = 29
            lipoka(1, lipoo_total) = get_a_laya_code(lipoka(1, icode_index), insert_layer)
            lipoka(2, lipoo_total) = -1
            lipodixx(lipoo_total) = send_xyz_ix(lipod_xy_stak(0, icode_tot), lipod_xy_stak(1, icode_tot))
            lipodizz(lipoo_total) = lipodizz(icode_index)
            lipoo_total += 1

            ' With rotak 0, point (2, 3), skx 2, sky -1 and offset (10, 5) become (14, 2).
            For ppp As Integer = 0 To lipod_xy_stak(0, icode_tot) - 1
                px1 = lipod_xy_stak(0, (icode_tot + ppp + 1)) * skx
                py1 = lipod_xy_stak(1, (icode_tot + ppp + 1)) * sky

                ' Rotation converts the point to a distance and bearing, using negated Y, and adds
                ' rotak. It wraps the bearing into 0..360 and rebuilds the point through
                ' get_xy_dub, then negates pixel_y back. Each NaN result is forced to 0.
                If rotak <> 0 Then
                    x1 = get_distance_double(0, 0, px1, py1)
                    If Double.IsNaN(x1) Then x1 = 0
                    y1 = get_bearingd(0, 0, px1, py1 * -1)
                    If Double.IsNaN(y1) Then y1 = 0
                    y1 = y1 + rotak
                    If y1 >= 360 Then y1 = y1 - 360
                    If y1 < 0 Then y1 = y1 + 360
                    get_xy_dub(y1, x1, x1, x1, x1)
                    If Double.IsNaN(pixel_x) Then pixel_x = 0
                    If Double.IsNaN(pixel_y) Then pixel_y = 0
                    px1 = pixel_x
                    py1 = pixel_y * -1
                End If


                px1 = px1 + bsx
                py1 = py1 + bsy
                send_xyz_ix(px1, py1)

            Next
        End If
        ' Type 20 holds two points, and both get the same scale, rotation and offset.
        If cok = 20 Then
            px1 = lipod_xy_stak(0, icode_tot) * skx
            py1 = lipod_xy_stak(1, icode_tot) * sky
            px2 = lipod_xy_stak(0, (icode_tot + 1)) * skx
            py2 = lipod_xy_stak(1, (icode_tot + 1)) * sky

            If rotak <> 0 Then
                x1 = get_distance_double(0, 0, px1, py1)
                If Double.IsNaN(x1) Then x1 = 0
                y1 = get_bearingd(0, 0, px1, py1 * -1)
                If Double.IsNaN(y1) Then y1 = 0
                y1 = y1 + rotak
                If y1 >= 360 Then y1 = y1 - 360
                If y1 < 0 Then y1 = y1 + 360
                get_xy_dub(y1, x1, x1, x1, x1)
                If Double.IsNaN(pixel_x) Then pixel_x = 0
                If Double.IsNaN(pixel_y) Then pixel_y = 0
                px1 = pixel_x
                py1 = pixel_y * -1

                x1 = get_distance_double(0, 0, px2, py2)
                If Double.IsNaN(x1) Then x1 = 0
                y1 = get_bearingd(0, 0, px2, py2 * -1)
                If Double.IsNaN(y1) Then y1 = 0
                y1 = y1 + rotak
                If y1 >= 360 Then y1 = y1 - 360
                If y1 < 0 Then y1 = y1 + 360
                get_xy_dub(y1, x1, x1, x1, x1)
                If Double.IsNaN(pixel_x) Then pixel_x = 0
                If Double.IsNaN(pixel_y) Then pixel_y = 0
                px2 = pixel_x
                py2 = pixel_y * -1
            End If


            px1 = px1 + bsx
            py1 = py1 + bsy
            px2 = px2 + bsx
            py2 = py2 + bsy
            chk_dxf_array("lip", 1000, 1, False)
            lipoka(0, lipoo_total) = 20
            lipoka(1, lipoo_total) = get_a_laya_code(lipoka(1, icode_index), insert_layer)
            lipoka(2, lipoo_total) = -1
            lipodizz(lipoo_total) = lipodizz(icode_index)
            lipodixx(lipoo_total) = send_xyz_ix(px1, py1)
            send_xyz_ix(px2, py2)
            lipoo_total += 1
        End If

        If cok = 33 Then
            px1 = lipod_xy_stak(0, icode_tot) * skx
            py1 = lipod_xy_stak(1, icode_tot) * sky
            px2 = lipod_xy_stak(0, (icode_tot + 1)) * skx
            py2 = lipod_xy_stak(1, (icode_tot + 1)) * sky
            ' The third point of type 33 is held in pz1 as X and pz2 as Y, not as Z values.
            pz1 = lipod_xy_stak(0, (icode_tot + 2)) * skx
            pz2 = lipod_xy_stak(1, (icode_tot + 2)) * sky

            If rotak <> 0 Then

                x1 = get_distance_double(0, 0, px1, py1)
                If Double.IsNaN(x1) Then x1 = 0
                y1 = get_bearingd(0, 0, px1, py1 * -1)
                If Double.IsNaN(y1) Then y1 = 0
                y1 = y1 + rotak
                If y1 >= 360 Then y1 = y1 - 360
                If y1 < 0 Then y1 = y1 + 360
                get_xy_dub(y1, x1, x1, x1, x1)
                If Double.IsNaN(pixel_x) Then pixel_x = 0
                If Double.IsNaN(pixel_y) Then pixel_y = 0
                px1 = pixel_x
                py1 = pixel_y * -1

                x1 = get_distance_double(0, 0, px2, py2)
                If Double.IsNaN(x1) Then x1 = 0
                y1 = get_bearingd(0, 0, px2, py2 * -1)
                If Double.IsNaN(y1) Then y1 = 0
                y1 = y1 + rotak
                If y1 >= 360 Then y1 = y1 - 360
                If y1 < 0 Then y1 = y1 + 360
                get_xy_dub(y1, x1, x1, x1, x1)
                If Double.IsNaN(pixel_x) Then pixel_x = 0
                If Double.IsNaN(pixel_y) Then pixel_y = 0
                px2 = pixel_x
                py2 = pixel_y * -1

                x1 = get_distance_double(0, 0, pz1, pz2)
                If Double.IsNaN(x1) Then x1 = 0
                y1 = get_bearingd(0, 0, pz1, pz2 * -1)
                If Double.IsNaN(y1) Then y1 = 0
                y1 = y1 + rotak
                If y1 >= 360 Then y1 = y1 - 360
                If y1 < 0 Then y1 = y1 + 360
                get_xy_dub(y1, x1, x1, x1, x1)
                If Double.IsNaN(pixel_x) Then pixel_x = 0
                If Double.IsNaN(pixel_y) Then pixel_y = 0
                pz1 = pixel_x
                pz2 = pixel_y * -1
            End If

            px1 = px1 + bsx
            py1 = py1 + bsy
            px2 = px2 + bsx
            py2 = py2 + bsy
            pz1 = pz1 + bsx
            pz2 = pz2 + bsy
            chk_dxf_array("lip", 1000, 1, False)
            lipoka(0, lipoo_total) = 33
            lipoka(1, lipoo_total) = get_a_laya_code(lipoka(1, icode_index), insert_layer)
            lipoka(2, lipoo_total) = -1
            lipodizz(lipoo_total) = lipodizz(icode_index)
            lipodixx(lipoo_total) = send_xyz_ix(px1, py1)
            send_xyz_ix(px2, py2)
            send_xyz_ix(pz1, pz2)
            lipoo_total += 1
        End If

        If cok = 30 Then
            px1 = lipod_xy_stak(0, icode_tot) * skx
            py1 = lipod_xy_stak(1, icode_tot) * sky
            ' For type 30 the flag is tested on the scaled point before rotation and offset.
            If px1 = 0 And py1 = 0 Then
                illegal_mode = True
            End If

            If rotak <> 0 Then
                x1 = get_distance_double(0, 0, px1, py1)
                If Double.IsNaN(x1) Then x1 = 0
                y1 = get_bearingd(0, 0, px1, py1 * -1)
                If Double.IsNaN(y1) Then y1 = 0
                y1 = y1 + rotak
                If y1 >= 360 Then y1 = y1 - 360
                If y1 < 0 Then y1 = y1 + 360
                get_xy_dub(y1, x1, x1, x1, x1)
                If Double.IsNaN(pixel_x) Then pixel_x = 0
                If Double.IsNaN(pixel_y) Then pixel_y = 0
                px1 = pixel_x
                py1 = pixel_y * -1
            End If

            px1 = px1 + bsx
            py1 = py1 + bsy

            chk_dxf_array("lip", 1000, 1, False)
            lipoka(0, lipoo_total) = 30
            lipoka(1, lipoo_total) = get_a_laya_code(lipoka(1, icode_index), insert_layer)
            lipoka(2, lipoo_total) = -1
            lipodizz(lipoo_total) = lipodizz(icode_index)
            lipodixx(lipoo_total) = send_xyz_ix(px1, py1)
            lipoo_total += 1
        End If

        ' Type 77 slots are read as: slot 0 X as a length, slot 1 as two angles, slot 2 as a
        ' point.
        If cok = 77 Then
            skx = Math.Round(skx, 3)
            sky = Math.Round(sky, 3)
            ' Scales are compared after rounding to 3 decimals, so 1.0004 and 1.0001 count as
            ' equal. A real mismatch only increments the counter and no entity is written.
            If skx <> sky Then 'maintain ellipse/squash effect
                arc_explode_scale_mismatch_count += 1
            Else
                px1 = lipod_xy_stak(0, (icode_tot + 2)) * skx

                py1 = lipod_xy_stak(1, (icode_tot + 2)) * sky
                pz1 = lipod_xy_stak(0, icode_tot) * skx
                ' The two angles are not scaled; under rotation rotak is subtracted from each and
                ' the result wrapped into 0..360.
                py2 = lipod_xy_stak(0, (icode_tot + 1)) 'send as vector/bearing
                pz2 = lipod_xy_stak(1, (icode_tot + 1))

                If rotak <> 0 Then

                    x1 = get_distance_double(0, 0, px1, py1)
                    If Double.IsNaN(x1) Then x1 = 0
                    y1 = get_bearingd(0, 0, px1, py1 * -1)
                    If Double.IsNaN(y1) Then y1 = 0
                    y1 = y1 + rotak
                    If y1 >= 360 Then y1 = y1 - 360
                    If y1 < 0 Then y1 = y1 + 360
                    get_xy_dub(y1, x1, x1, x1, x1)
                    If Double.IsNaN(pixel_x) Then pixel_x = 0
                    If Double.IsNaN(pixel_y) Then pixel_y = 0
                    px1 = pixel_x
                    py1 = pixel_y * -1
                    py2 = py2 - rotak
                    If py2 >= 360 Then py2 = py2 - 360
                    If py2 < 0 Then py2 = py2 + 360

                    pz2 = pz2 - rotak
                    If pz2 >= 360 Then pz2 = pz2 - 360
                    If pz2 < 0 Then pz2 = pz2 + 360

                End If
                px1 = px1 + bsx
                py1 = py1 + bsy

                chk_dxf_array("lip", 1000, 1, False)
                lipoka(0, lipoo_total) = 77
                lipoka(1, lipoo_total) = get_a_laya_code(lipoka(1, icode_index), insert_layer)
                lipoka(2, lipoo_total) = -1
                lipodizz(lipoo_total) = lipodizz(icode_index)
                ' Slot 0 is written with Y 0, so any Y value the source held in slot 0 is dropped.
                lipodixx(lipoo_total) = send_xyz_ix(pz1, 0)
                send_xyz_ix(py2, pz2)
                send_xyz_ix(px1, py1)
                lipoo_total += 1
            End If
        End If

        ' Type 15 slot 1 is a point that is fully transformed. Slot 0 is scaled by |skx| in both
        ' components but is neither rotated nor offset.
        If cok = 15 Then
            px1 = lipod_xy_stak(0, (icode_tot + 1)) * skx
            py1 = lipod_xy_stak(1, (icode_tot + 1)) * sky
            If px1 = 0 And py1 = 0 Then
                illegal_mode = True
            End If
            ' Both components use Math.Abs(skx), so the Y scale and mirroring do not affect this
            ' pair.
            px2 = lipod_xy_stak(0, icode_tot) * Math.Abs(skx)
            py2 = lipod_xy_stak(1, icode_tot) * Math.Abs(skx)

            If px1 = 0 And py1 = 0 Then
                illegal_mode = True
            End If

            If rotak <> 0 Then

                x1 = get_distance_double(0, 0, px1, py1)
                If Double.IsNaN(x1) Then x1 = 0
                y1 = get_bearingd(0, 0, px1, py1 * -1)
                If Double.IsNaN(y1) Then y1 = 0
                y1 = y1 + rotak
                If y1 >= 360 Then y1 = y1 - 360
                If y1 < 0 Then y1 = y1 + 360
                get_xy_dub(y1, x1, x1, x1, x1)
                If Double.IsNaN(pixel_x) Then pixel_x = 0
                If Double.IsNaN(pixel_y) Then pixel_y = 0
                px1 = pixel_x
                py1 = pixel_y * -1
            End If


            px1 = px1 + bsx
            py1 = py1 + bsy
            chk_dxf_array("lip", 1000, 1, False)
            lipoka(0, lipoo_total) = 15
            lipoka(1, lipoo_total) = get_a_laya_code(lipoka(1, icode_index), insert_layer)
            lipoka(2, lipoo_total) = -1
            lipodizz(lipoo_total) = lipodizz(icode_index)
            lipodixx(lipoo_total) = send_xyz_ix(px2, py2)
            send_xyz_ix(px1, py1)
            lipoo_total += 1
        End If

        ' Type 10 slot 1 is a point that is fully transformed. Slot 0 keeps only its X, scaled by
        ' |skx|, and is written back with Y 0.
        If cok = 10 Then
            px1 = lipod_xy_stak(0, (icode_tot + 1)) * skx
            py1 = lipod_xy_stak(1, (icode_tot + 1)) * sky
            If px1 = 0 And py1 = 0 Then
                illegal_mode = True
            End If
            px2 = lipod_xy_stak(0, icode_tot) * Math.Abs(skx)

            If rotak <> 0 Then

                x1 = get_distance_double(0, 0, px1, py1)
                If Double.IsNaN(x1) Then x1 = 0
                y1 = get_bearingd(0, 0, px1, py1 * -1)
                If Double.IsNaN(y1) Then y1 = 0
                y1 = y1 + rotak
                If y1 >= 360 Then y1 = y1 - 360
                If y1 < 0 Then y1 = y1 + 360
                get_xy_dub(y1, x1, x1, x1, x1)
                If Double.IsNaN(pixel_x) Then pixel_x = 0
                If Double.IsNaN(pixel_y) Then pixel_y = 0
                px1 = pixel_x
                py1 = pixel_y * -1
            End If


            px1 = px1 + bsx
            py1 = py1 + bsy
            chk_dxf_array("lip", 1000, 1, False)
            lipoka(0, lipoo_total) = 10
            lipoka(1, lipoo_total) = get_a_laya_code(lipoka(1, icode_index), insert_layer)
            lipoka(2, lipoo_total) = -1
            lipodizz(lipoo_total) = lipodizz(icode_index)
            lipodixx(lipoo_total) = send_xyz_ix(px2, 0)
            send_xyz_ix(px1, py1)
            lipoo_total += 1
        End If

        ' A True result leaves the new entity in place; it only reports the zero key point.
        Return illegal_mode
    End Function

#End Region
End Class
End Namespace
