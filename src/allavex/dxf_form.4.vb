' Reads a DXF text file as pairs of lines (a group code, then its value), gathers the pairs of
' each entity until the next code-0 pair, and then turns the finished entity into records in the
' shared lipoka, lipodixx and lipodizz tables. Points for these records go through send_xyz_ix and
' colour or height attributes go through send_rsc_izz. Layers from the TABLES section and BLOCK
' definitions must come before the entities that use them, because layer names and block names are
' matched only against entries already read. Reading stops at the end of the ENTITIES section.
' Then each top-level insert is exploded through process_explode_iten, entries owned by blocks are
' blanked, empty entries are removed, and unused layers are dropped and renumbered.
Namespace allavex
    Partial Public Class dxf_form
        Inherits Form

        ''' <summary>
        ''' cux is the path that is opened and measured. The result is 0 on success, -1 when open_sr
        ''' fails, -11 when the pair after $ACADVER has a group code other than 1 or when an
        ''' ENTITIES section appears before that pair, -10 for the four listed version strings, -15
        ''' when an abort is requested, and -13 when any runtime error reaches the kill_me handler.
        ''' </summary>
        Private Function convert_dxf(ByVal cux As String) As Short

            ' Any runtime error in this function jumps to kill_me, which closes the reader and
            ' returns -13. Nothing that was already written to the tables is rolled back.
            On Error GoTo kill_me

            ' Cleared at the start so that an abort request left over from an earlier run cannot
            ' stop this one. It is polled only after Application.DoEvents in the progress block,
            ' which gives other handlers a chance to set it while this loop runs.
            abort_dxf_conv = False

            ' These tallies are bumped by the ARC, ELLIPSE and SOLID branches and are reported
            ' after block processing. Only the ones that are nonzero produce a message.
            arc_explode_scale_mismatch_count = 0
            arc_extrusion_reject_count = 0
            arc_extrusion_convert_count = 0
            ellipse_extrusion_reject_count = 0
            ellipse_extrusion_convert_count = 0
            solid_extrusion_reject_count = 0
            solid_extrusion_convert_count = 0

            ' Each flag makes its progress message print at most once. All three are cleared again
            ' before the block pass, so that pass can reuse them.
            Dim l_25 As Boolean = False
            Dim l_50 As Boolean = False
            Dim l_75 As Boolean = False
            Dim f, vvv As Short
            Dim ix As Integer
            Dim idx, xx2 As Short
            ' Holds the uppercase names of the accepted blocks, in the order they were read. A
            ' name's position is the block id that is stored in lipoka row 2 of the block's
            ' contents and in the first point of every INSERT record that refers to it.
            Dim cur_block(9) As String
            Dim cur_block_count As Short = 0
            load_map_stata = False
            Dim li_data, l_num As String
            ' Running estimate of the bytes consumed, counting each line's length plus 2 for its
            ' line ending. It is compared only against FileLen for the progress messages, so a
            ' file with one-character line endings makes the percentages print early.
            Dim l_byte As Long = 0
            total_nlayers = 0
            reset_dxf_countz()
            ' Set only when a code 8 (layer) pair is read and not cleared with the rest of the
            ' per-entity state. An entity with no layer pair therefore inherits the result from
            ' the previous layer pair.
            Dim local_skip_layer As Boolean
            Dim ii, r1, r2, arc_at, v As Short
            Dim c1 As Single
            Dim c2, c3 As Double
            Dim block_no, keep_count As Integer
            Dim iii As Integer = 0
            Dim br As Integer = 0
            Dim this_flag As Boolean = False
            clr_flags()
            local_skip_layer = False
            Dim skip_this_layer, circle_done As Boolean
            ' Gate for collecting pairs. It becomes 1 only after a recognised code 100 subclass
            ' marker, and it goes back to 0 at every code-0 pair. Pairs that come before the
            ' marker, such as handles, are never stored.
            Dim cur_code As Byte = 0
            Dim cs As Integer
            Dim spline_fit_count As Integer = 0
            Dim this_place As Boolean = False
            Dim poly_type As Short = 0
            Dim local_vertex_count As Integer = 0
            ' The five stacks are kept in parallel, one slot per vertex. xy_stak holds x, xy_stakz
            ' holds y (already sign-flipped for polylines), xy_dah_stak holds the code 42 bulge,
            ' xy_bulge_stak holds the last code 43 value, and xyb holds the keep flag.
            Dim xy_stak(20) As Double
            Dim xy_stakz(20) As Double
            Dim xy_dah_stak(20) As Double
            Dim xyb(20) As Boolean
            Dim xy_bulge_stak(20) As Double
            Dim text_idx As Integer
            ' Section state: doing_entities, done_blocks and done_tables are each set by a code 2
            ' section name. The tables and blocks flags are cleared at the matching ENDSEC, and
            ' the ENDSEC of ENTITIES ends the read loop.
            Dim doing_entities As Boolean = False
            Dim done_blocks As Boolean = False
            Dim done_tables As Boolean = False
            Dim entity_ready As Boolean
            ' The internal type number is chosen when the code-0 pair that names an entity is
            ' read. It is acted on only at the following code-0 pair, once all of that entity's
            ' pairs have been collected.
            Dim entity_base_code As Short
            ' itot_2 keeps the last code 43 value and dah_cir_edge_circum the last code 42 value
            ' seen while walking a polyline's pairs.
            Dim itot_2 As Double = 0
            Dim dah_cir_edge_circum As Double = 0
            ' Stays -2 until the ENTITIES section starts or a BLOCK entity is accepted. It then
            ' holds the block's index, becomes -1 after ENDBLK, and is -1 throughout ENTITIES. The
            ' block pass treats only -1 entries as top-level drawing.
            block_idd = -2

            ' ReDim without Preserve gives fresh empty tables for this run. Row 0 of lipoka is the
            ' record kind, row 1 the layer index and row 2 the owning block id. lipodixx holds the
            ' index of a record's first point, and lipodizz holds the index of its first attribute
            ' or -1.
            ReDim lipodixx(100)
            ReDim lipodizz(100)
            ReDim lipod_xy_stak(1, 10)
            ReDim lipod_texti(0)

            ReDim lipoka(2, 100)

            Dim skipbit As Boolean = False
            ' open_sr is expected to leave sr open on success. On failure nothing has been read
            ' and -1 is returned.
            If open_sr(cux, "DXF File") = False Then convert_dxf = -1 : Exit Function
            ' The file length is used only for the progress thresholds.
            Dim filesize As Long = FileLen(cux)
            entity_base_code = 0
            ' Per-entity state starts with the same values that the reset after each code-0 pair
            ' restores: no type, no collected pairs, no layer, a colour of -1, and target 0.
            doing_codes_count = 0
            cur_code = 0
            cur_layerr = -1
            cur_colour = -1
            cur_linetype = ""
            cur_linetypescalee = 1
            cur_target = 0
            ' The header gate. No entity parsing happens until a $ACADVER variable has been seen
            ' and the pair right after it has passed the version checks.
            Dim first_header_line As Boolean = False
            Dim second_header_line As Boolean = False

            ' Each pass consumes two lines: li_data holds the group code and l_num holds the
            ' value.
            While sr.Peek() >= 0

                li_data = sr.ReadLine
                l_byte = l_byte + Len(li_data) + 2

                ' A group code line with no value line after it ends reading.
                If sr.Peek() < 0 Then Exit While
                ' Only the value is trimmed. Val skips the leading spaces that group code lines
                ' often carry, so " 10" and "10" compare the same.
                l_num = Trim(sr.ReadLine)
                l_byte = l_byte + Len(l_num) + 2
                If first_header_line = False Then
                    If second_header_line Then
                        If Val(li_data) <> 1 Then
                            sr.Close()
                            Return -11
                        End If
                        If l_num.ToUpper = "AC1006" Then sr.Close() : Return -10
                        If l_num.ToUpper = "AC1009" Then sr.Close() : Return -10
                        If l_num.ToUpper = "AC1012" Then sr.Close() : Return -10
                        If l_num.ToUpper = "AC1014" Then sr.Close() : Return -10
                        first_header_line = True
                    End If
                    If Val(li_data) = 9 And l_num.ToUpper = "$ACADVER" Then
                        second_header_line = True
                    End If
                    ' An ENTITIES section that starts before the version pair has been accepted
                    ' makes the file invalid.
                    If Val(li_data) = 2 And l_num.ToUpper = "ENTITIES" Then
                        ' Invalid at this stage
                        sr.Close()
                        Return -11
                    End If
                Else

                    ' A VERTEX pair is given the code 999999 so that it is not treated as the end
                    ' of an entity. Because the reset block never runs, cur_code stays 1, and the
                    ' vertex pairs join the parent POLYLINE's list. The (999999, VERTEX) pair
                    ' itself may be stored too, but no branch reads that code. skipbit makes later
                    ' code 70 pairs be stored as 707.
                    If Val(li_data) = 0 And l_num.ToUpper = "VERTEX" Then
                        li_data = "999999"
                        skipbit = True
                    End If

                    ' A code-0 pair ends whatever entity was being collected, so the branches
                    ' below emit the previous entity. After that, the value of this pair picks the
                    ' type of the next entity.
                    If Val(li_data) = 0 Then
                        ' We have reached the end of a code ordered entity
                        entity_ready = True
                        ' An entity is skipped when its type was not recognised, when no pairs
                        ' were collected, when its layer is not among the loaded layers, or when a
                        ' code 67 pair set the target to 1.
                        If entity_base_code = 0 Then entity_ready = False
                        If doing_codes_count = 0 Then entity_ready = False
                        If local_skip_layer = True Then entity_ready = False
                        If cur_target = 1 Then entity_ready = False

                        ' If not correct layer skip it, but we do still have to read 
                        ' the whole entity ready for the next one to start cleanly.
                        ' This section deals with which entity type we have ending just now
                        If entity_ready = True Then

                            ' A LEADER is turned into separate straight segments, each written as
                            ' a kind 20 record in the same way as a LINE.
                            If entity_base_code = 50 Then
                                ' Ending a LEADER
                                this_flag = False
                                local_vertex_count = 0

                                ' The stacks are shrunk to slots 0 to 5. The loop stops before
                                ' storing a sixth vertex, so at most five points are used.
                                ReDim xy_stak(5)
                                ReDim xy_stakz(5)
                                ReDim xyb(5)
                                ' Each x and y pair completes a vertex. clr_flags then clears both
                                ' flags, so the next vertex needs a fresh 10 and 20.
                                For doing_count = 0 To doing_codes_count - 1
                                    If doing_codes(0, doing_count) = 10 Then
                                        x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 20 Then
                                        y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y1_flag = True
                                    End If
                                    If x1_flag = True And y1_flag = True Then
                                        If local_vertex_count > 4 Then Exit For
                                        xyb(local_vertex_count) = True
                                        xy_stak(local_vertex_count) = x1
                                        xy_stakz(local_vertex_count) = y1
                                        local_vertex_count = local_vertex_count + 1
                                        clr_flags()
                                    End If
                                Next
                                ' At least two points are needed to form a segment.
                                If local_vertex_count > 1 Then this_flag = True
                                clr_flags()
                                If this_flag = True Then
                                    If check_entity_processing_refused(block_idd) = False Then
                                        ' Consecutive points become one record each. For example,
                                        ' three vertices give two records: point 0 to point 1, and
                                        ' point 1 to point 2.
                                        For doing_count = 0 To local_vertex_count - 2

                                            x1 = xy_stak(doing_count)
                                            y1 = xy_stakz(doing_count)
                                            x2 = xy_stak(doing_count + 1)
                                            y2 = xy_stakz(doing_count + 1)

                                            ' chk_dxf_array is called before each new record is
                                            ' written at index lipoo_total.
                                            chk_dxf_array("lip", 1000, 1, False)
                                            lipoka(0, lipoo_total) = 20
                                            lipoka(1, lipoo_total) = cur_layerr
                                            lipoka(2, lipoo_total) = block_idd
                                            ' send_xyz_ix returns the index of the point it
                                            ' stores, which is kept in lipodixx. The second call
                                            ' stores the end point straight after it, and the
                                            ' block pass relies on this when it reads the points
                                            ' at drop_ix + 1 and drop_ix + 2. The y value is
                                            ' negated here, as it is for every stored point.
                                            lipodixx(lipoo_total) = send_xyz_ix(x1, y1 * -1)
                                            Call send_xyz_ix(x2, y2 * -1)
                                            lipodizz(lipoo_total) = -1
                                            ' resource_index records the attribute total before
                                            ' any attribute is added. If the calls below change
                                            ' lipod_rz_stak_total, the record's lipodizz is
                                            ' pointed at the captured index and a (-1, 0) record
                                            ' follows. Otherwise lipodizz stays -1.
                                            resource_index = lipod_rz_stak_total
                                            If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                            If resource_index <> lipod_rz_stak_total Then
                                                lipodizz(lipoo_total) = resource_index
                                                Call send_rsc_izz(-1, 0)
                                            End If
                                            lipoo_total = lipoo_total + 1
                                        Next
                                    End If
                                End If
                            End If

                            ' A LINE needs all six coordinates, 10/20/30 for the start and
                            ' 11/21/31 for the end. Each one has the block base point offset
                            ' subtracted.
                            If entity_base_code = 1 Then
                                ' Ending a LINE
                                this_flag = False
                                ' resolve xy values
                                For doing_count = 0 To doing_codes_count - 1
                                    If doing_codes(0, doing_count) = 10 Then
                                        x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 20 Then
                                        y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 30 Then
                                        z1 = Val(doing_codes(1, doing_count)) - block_id_z_dps
                                        z1_flag = True
                                    End If

                                    If doing_codes(0, doing_count) = 11 Then
                                        x2 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 21 Then
                                        y2 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 31 Then
                                        z2 = Val(doing_codes(1, doing_count)) - block_id_z_dps
                                        z2_flag = True
                                    End If
                                    ' The first pass through the loop that completes all six flags
                                    ' stops the scan, so any later coordinate pairs are ignored.
                                    If x1_flag = True And x2_flag = True And y1_flag And y2_flag And z1_flag And z2_flag Then
                                        this_flag = True
                                        Exit For
                                    End If
                                Next
                                clr_flags()
                                ' Zero-length lines are dropped after rounding to three decimals.
                                ' For example, x values of 1.0001 and 1.0004 both round to 1.000,
                                ' so with matching y and z the line is discarded.
                                If Math.Round(x1, 3) = Math.Round(x2, 3) And Math.Round(y1, 3) = Math.Round(y2, 3) And Math.Round(z1, 3) = Math.Round(z2, 3) Then this_flag = False
                                If this_flag = True Then
                                    If check_entity_processing_refused(block_idd) = False Then

                                        chk_dxf_array("lip", 1000, 1, False)
                                        lipoka(0, lipoo_total) = 20
                                        lipoka(1, lipoo_total) = cur_layerr
                                        lipoka(2, lipoo_total) = block_idd
                                        lipodixx(lipoo_total) = send_xyz_ix(x1, y1 * -1)
                                        Call send_xyz_ix(x2, y2 * -1)
                                        lipodizz(lipoo_total) = -1
                                        resource_index = lipod_rz_stak_total
                                        ' Heights are stored as attribute 0 for the start and
                                        ' attribute 1 for the end, and only when either height is
                                        ' nonzero. A flat line carries no height record.
                                        If z1 <> 0 Or z2 <> 0 Then
                                            Call send_rsc_izz(0, z1)
                                            Call send_rsc_izz(1, z2)
                                        End If
                                        If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                        If resource_index <> lipod_rz_stak_total Then
                                            lipodizz(lipoo_total) = resource_index
                                            Call send_rsc_izz(-1, 0)
                                        End If
                                        lipoo_total = lipoo_total + 1

                                    End If
                                End If
                            End If ' End of converting instance of 'end line'

                            ' poly_type is 1 for POLYLINE, 0 for LWPOLYLINE and -1 for anything
                            ' else, in which case the polyline branch is skipped.
                            poly_type = -1
                            If entity_base_code = 8 Then ' Ending a polyline
                                poly_type = 1
                            End If
                            If entity_base_code = 3 Then ' Ending a lw polyline
                                poly_type = 0
                            End If
                            If poly_type >= 0 Then
                                local_vertex_count = 0
                                itot_2 = 0
                                dah_cir_edge_circum = 0
                                cs = -1
                                this_place = False

                                ' A vertex needs at least one pair, so doing_codes_count + 50
                                ' slots always hold every vertex. The arrays are redimensioned
                                ' without Preserve because they are refilled from slot 0. They
                                ' only grow here.
                                If xy_stak.GetUpperBound(0) <= doing_codes_count Then
                                    ReDim xy_stak(doing_codes_count + 50)
                                    ReDim xy_stakz(doing_codes_count + 50)
                                    ReDim xyb(doing_codes_count + 50)
                                    ReDim xy_dah_stak(doing_codes_count + 50)
                                    ReDim xy_bulge_stak(doing_codes_count + 50)
                                End If

                                For doing_count = 0 To doing_codes_count - 1

                                    ' Read one vertex at a time
                                    If doing_codes(0, doing_count) = 10 Then
                                        ' The bulge and width codes of a vertex come after its
                                        ' 10/20 pair. The next code 10 therefore commits the
                                        ' pending values into the slot of the previous vertex, cs.
                                        ' The bulge is reset after each commit. The width is not
                                        ' reset, so the last code 43 applies to every later
                                        ' vertex.
                                        If cs >= 0 Then
                                            xy_dah_stak(cs) = dah_cir_edge_circum
                                            xy_bulge_stak(cs) = itot_2
                                            dah_cir_edge_circum = 0
                                        End If
                                        x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 20 Then
                                        y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y1_flag = True
                                    End If

                                    ' Any extrusion code (210/220/230) marks the most recently
                                    ' stored vertex as not kept.
                                    If doing_codes(0, doing_count) = 210 Or doing_codes(0, doing_count) = 220 Or doing_codes(0, doing_count) = 230 Then
                                        If cs >= 0 Then
                                            xyb(cs) = False
                                        End If
                                    End If

                                    If doing_codes(0, doing_count) = 42 Then
                                        dah_cir_edge_circum = Val(doing_codes(1, doing_count))
                                    End If
                                    If doing_codes(0, doing_count) = 43 Then
                                        itot_2 = Val(doing_codes(1, doing_count))
                                    End If
                                    If doing_codes(0, doing_count) = 70 Then
                                        ' Bit 1 of the code 70 flags marks a closed outline. For
                                        ' POLYLINE, only the header's own flags arrive as 70,
                                        ' because vertex flags are stored as 707.
                                        If (CInt(Val(doing_codes(1, doing_count))) And 1) = 1 Then this_place = True ' Its a closed boundary
                                    End If
                                    ' Vertex flags with bit 16 set drop that vertex from the
                                    ' outline.
                                    If doing_codes(0, doing_count) = 707 Then
                                        If (CInt(Val(doing_codes(1, doing_count))) And 16) = 16 Then
                                            If cs >= 0 Then
                                                xyb(cs) = False
                                            End If
                                        End If
                                    End If

                                    ' The vertex is stored with y negated, and cs remembers its
                                    ' slot so that the bulge and width read after it can be
                                    ' committed there.
                                    If x1_flag = True And y1_flag = True Then
                                        cs = local_vertex_count
                                        xyb(local_vertex_count) = True
                                        xy_stak(local_vertex_count) = x1
                                        xy_stakz(local_vertex_count) = y1 * -1
                                        local_vertex_count = local_vertex_count + 1
                                        clr_flags()
                                    End If
                                Next
                                ' The last vertex has no following code 10, so its pending bulge
                                ' and width are committed here.
                                If cs >= 0 Then
                                    xy_dah_stak(cs) = dah_cir_edge_circum
                                    xy_bulge_stak(cs) = itot_2
                                End If
                                If local_vertex_count > 1 Then
                                    If poly_type = 1 Then
                                        ' The POLYLINE header carries its own 10/20 pair before
                                        ' any VERTEX, and that pair became slot 0. Clearing its
                                        ' keep flag drops it.
                                        xyb(0) = False
                                    End If
                                    ' Kept vertices are packed to the front in their original
                                    ' order, carrying their bulge and width with them.
                                    keep_count = 0
                                    For doing_count = 0 To local_vertex_count - 1
                                        If xyb(doing_count) = True Then
                                            xy_stak(keep_count) = xy_stak(doing_count)
                                            xy_stakz(keep_count) = xy_stakz(doing_count)
                                            xy_dah_stak(keep_count) = xy_dah_stak(doing_count)
                                            xy_bulge_stak(keep_count) = xy_bulge_stak(doing_count)
                                            keep_count = keep_count + 1
                                        End If
                                    Next
                                    local_vertex_count = keep_count
                                    If local_vertex_count > 1 Then
                                        If check_entity_processing_refused(block_idd) = False Then

                                            ' will mutate into an arc
                                            If local_vertex_count = 2 And xy_dah_stak(0) = 1 And xy_dah_stak(1) = 1 And this_place = True Then
                                                x2 = get_distance_double(xy_stak(0), xy_stakz(0), xy_stak(1), xy_stakz(1))
                                                x2 = (x2 + xy_bulge_stak(0)) / 2
                                                x1 = xy_stak(0) + ((xy_stak(1) - xy_stak(0)) / 2)
                                                y1 = xy_stakz(0) + ((xy_stakz(1) - xy_stakz(0)) / 2)
                                                chk_dxf_array("lip", 1000, 1, False)
                                                lipoka(0, lipoo_total) = 15
                                                lipoka(1, lipoo_total) = cur_layerr
                                                lipoka(2, lipoo_total) = block_idd
                                                z2 = get_distance_double(xy_stak(0), xy_stakz(0), xy_stak(1), xy_stakz(1))
                                                z2 = (z2 - xy_bulge_stak(0)) / 2
                                                ' The first point holds the two radii and the second
                                                ' holds the centre. The stack's y is already
                                                ' negated, so it is not negated again.
                                                lipodixx(lipoo_total) = send_xyz_ix(x2, z2)
                                                Call send_xyz_ix(x1, y1)
                                                lipodizz(lipoo_total) = -1
                                                resource_index = lipod_rz_stak_total
                                                If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                                If resource_index <> lipod_rz_stak_total Then
                                                    lipodizz(lipoo_total) = resource_index
                                                    Call send_rsc_izz(-1, 0)
                                                End If
                                                lipoo_total = lipoo_total + 1
                                            Else
                                                ' Write out the stack values now.
                                                Dim issetx1 As Boolean = False
                                                Dim bul As Short = 0
                                                Dim lmc As Short
                                                Dim ixxx As Integer = 0
                                                Dim lmc2 As Integer = 0
                                                ixxx = 0
' Each pass starts at vertex ixxx. iii counts the unbulged vertices before the first bulged one,
' and lmc records the outcome: 0 means no bulge up to the end, 1 means a bulge on an inner vertex,
' and 2 means a bulge on the last vertex.
magictag1:
                                                iii = 0
                                                lmc = -1
                                                If ixxx >= local_vertex_count Then GoTo allwritten
                                                ' The scan stops at the first vertex with a nonzero
                                                ' bulge. x1, y1 and az1 capture that vertex and its
                                                ' bulge, and for lmc 1, x2 and y2 capture the
                                                ' following vertex, where the arc ends.
                                                For doing_count = ixxx To local_vertex_count - 1
                                                    If xy_dah_stak(doing_count) <> 0 Then
                                                        x1 = xy_stak(doing_count)
                                                        y1 = xy_stakz(doing_count)
                                                        az1 = xy_dah_stak(doing_count)
                                                        If doing_count >= local_vertex_count - 1 Then
                                                            lmc = 2
                                                            Exit For
                                                        End If
                                                        lmc = 1
                                                        x2 = xy_stak(doing_count + 1)
                                                        y2 = xy_stakz(doing_count + 1)
                                                        lmc2 = doing_count + 1
                                                        Exit For
                                                    End If
                                                    lmc = 0
                                                    iii = iii + 1
                                                Next
                                                If lmc < 0 Then GoTo allwritten
                                                ' The bulge is on the last vertex. The run of iii +
                                                ' 1 points from ixxx, ending at that vertex, is
                                                ' written only when at least one plain vertex comes
                                                ' before it.
                                                If lmc = 2 Then
                                                    If iii > 0 Then
                                                        chk_dxf_array("lip", 1000, 1, False)
                                                        lipoka(0, lipoo_total) = 29
                                                        lipoka(1, lipoo_total) = cur_layerr
                                                        lipoka(2, lipoo_total) = block_idd
                                                        iii = iii + 1
                                                        lipodixx(lipoo_total) = send_xyz_ix(iii, 0)
                                                        lipodizz(lipoo_total) = -1
                                                        resource_index = lipod_rz_stak_total
                                                        If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                                        If resource_index <> lipod_rz_stak_total Then
                                                            lipodizz(lipoo_total) = resource_index
                                                            Call send_rsc_izz(-1, 0)
                                                        End If
                                                        lipoo_total = lipoo_total + 1
                                                        For doing_count = 0 To iii - 1
                                                            send_xyz_ix(xy_stak(ixxx + doing_count), xy_stakz(ixxx + doing_count))
                                                        Next
                                                    End If

                                                    ' A closing arc from the last vertex back to vertex
                                                    ' 0 is added only for a closed outline. On an open
                                                    ' one the last bulge is not used.
                                                    If this_place = True Then
                                                        If check_entity_processing_refused(block_idd) = False Then
                                                            x2 = xy_stak(0)
                                                            y2 = xy_stakz(0)
                                                            ' The stack's y is negated again, so addanarc
                                                            ' receives y values with the same sign the file
                                                            ' gave.
                                                            addanarc(x1, y1 * -1, x2, y2 * -1, az1)
                                                            bul = bul + 1
                                                        End If
                                                    End If
                                                    GoTo allwritten
                                                End If
                                                ' The run from ixxx up to and including the bulged
                                                ' vertex is written as iii + 1 points, and then the
                                                ' arc to the next vertex follows.
                                                If lmc = 1 Then
                                                    If iii <> 0 Then
                                                        If check_entity_processing_refused(block_idd) = False Then
                                                            iii = iii + 1
                                                            chk_dxf_array("lip", 1000, 1, False)
                                                            lipoka(0, lipoo_total) = 29
                                                            lipoka(1, lipoo_total) = cur_layerr
                                                            lipoka(2, lipoo_total) = block_idd
                                                            lipodixx(lipoo_total) = send_xyz_ix(iii, 0) ' Number of segment points to follow.
                                                            lipodizz(lipoo_total) = -1
                                                            resource_index = lipod_rz_stak_total
                                                            If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                                            If resource_index <> lipod_rz_stak_total Then
                                                                lipodizz(lipoo_total) = resource_index
                                                                Call send_rsc_izz(-1, 0)
                                                            End If
                                                            lipoo_total = lipoo_total + 1
                                                            For doing_count = 0 To iii - 1
                                                                send_xyz_ix(xy_stak(ixxx + doing_count), xy_stakz(ixxx + doing_count))
                                                            Next
                                                        End If
                                                    End If

                                                    If check_entity_processing_refused(block_idd) = False Then
                                                        addanarc(x1, y1 * -1, x2, y2 * -1, az1)
                                                        bul = bul + 1
                                                    End If
                                                    ' The next pass starts at the arc's end vertex, so
                                                    ' the next run begins exactly where the arc
                                                    ' finished.
                                                    ixxx = lmc2
                                                    GoTo magictag1
                                                End If

                                                ' Tail run from ixxx to the last vertex, written
                                                ' only when it has two or more points, or one point
                                                ' closing back to the first vertex after an arc.
                                                If iii > 1 Or (iii = 1 And this_place = True And bul <> 0) Then
                                                    chk_dxf_array("lip", 1000, 1, False)
                                                    lipoka(0, lipoo_total) = 29
                                                    lipoka(1, lipoo_total) = cur_layerr
                                                    lipoka(2, lipoo_total) = block_idd

                                                    ' For a closed outline that produced arcs, the
                                                    ' header counts one extra point and vertex 0 is
                                                    ' appended after the run, which closes the shape.
                                                    ' For a closed outline without arcs, the count is
                                                    ' exact and the flag 1 is stored instead. For
                                                    ' example, a closed square with no bulges is written
                                                    ' as (4, 1) followed by four points.
                                                    issetx1 = False
                                                    If this_place = True Then
                                                        If bul <> 0 Then
                                                            lipodixx(lipoo_total) = send_xyz_ix(iii + 1, 0) ' Number of segment points to follow.
                                                            lipodizz(lipoo_total) = -1
                                                            issetx1 = True
                                                        Else
                                                            lipodixx(lipoo_total) = send_xyz_ix(iii, 1)
                                                            lipodizz(lipoo_total) = -1
                                                        End If
                                                    Else
                                                        lipodixx(lipoo_total) = send_xyz_ix(iii, 0) ' Number of segment points to follow.
                                                        lipodizz(lipoo_total) = -1
                                                    End If

                                                    resource_index = lipod_rz_stak_total
                                                    If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                                    If resource_index <> lipod_rz_stak_total Then
                                                        lipodizz(lipoo_total) = resource_index
                                                        Call send_rsc_izz(-1, 0)
                                                    End If
                                                    lipoo_total = lipoo_total + 1
                                                    For doing_count = 0 To iii - 1
                                                        send_xyz_ix(xy_stak(ixxx + doing_count), xy_stakz(ixxx + doing_count))
                                                    Next

                                                    If issetx1 Then
                                                        send_xyz_ix(xy_stak(0), xy_stakz(0))
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
' Reached once every run and arc has been written or the outline was rejected. The vertex flags
' are cleared for the next entity.
allwritten:
                                clr_flags()
                            End If

                            ' A SPLINE is written as one kind 44 record with a (count, closed
                            ' flag) header followed by its points.
                            If entity_base_code = 17 Then ' Ending a SPLINE
                                local_vertex_count = 0
                                this_place = False
                                spline_fit_count = -1

                                For doing_count = 0 To doing_codes_count - 1

                                    ' Read one vertex at a time
                                    If spline_fit_count <= 0 Then
                                        If doing_codes(0, doing_count) = 10 Then
                                            x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                            x1_flag = True
                                        End If
                                        If doing_codes(0, doing_count) = 20 Then
                                            y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                            y1_flag = True
                                        End If
                                    End If
                                    If doing_codes(0, doing_count) = 11 Then
                                        x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 21 Then
                                        y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 74 Then
                                        spline_fit_count = CInt(Val(doing_codes(1, doing_count)))
                                    End If
                                    If doing_codes(0, doing_count) = 70 Then
                                        If (CInt(Val(doing_codes(1, doing_count))) And 1) = 1 Then this_place = True
                                    End If
                                    If x1_flag = True And y1_flag = True Then
                                        ' The vertex count here is not bounded by an earlier
                                        ' resize, so the arrays grow by 50 slots with Preserve
                                        ' while they fill.
                                        If xy_stak.GetUpperBound(0) <= local_vertex_count Then
                                            ReDim Preserve xy_stak(local_vertex_count + 50)
                                            ReDim Preserve xy_stakz(local_vertex_count + 50)
                                            ReDim Preserve xyb(local_vertex_count + 50)
                                            ReDim Preserve xy_dah_stak(local_vertex_count + 50)
                                            ReDim Preserve xy_bulge_stak(local_vertex_count + 50)
                                        End If
                                        xyb(local_vertex_count) = True
                                        xy_stak(local_vertex_count) = x1
                                        xy_stakz(local_vertex_count) = y1
                                        local_vertex_count = local_vertex_count + 1
                                        clr_flags()
                                    End If
                                Next
                                ' Fewer than two points give no record. The header's second value
                                ' is 1 when bit 1 of code 70 marked the spline closed.
                                If local_vertex_count >= 2 Then
                                    If check_entity_processing_refused(block_idd) = False Then

                                        chk_dxf_array("lip", 1000, 1, False)
                                        lipoka(0, lipoo_total) = 44
                                        lipoka(1, lipoo_total) = cur_layerr
                                        lipoka(2, lipoo_total) = block_idd
                                        If this_place = True Then
                                            lipodixx(lipoo_total) = send_xyz_ix(local_vertex_count, 1)
                                            lipodizz(lipoo_total) = -1
                                        Else
                                            lipodixx(lipoo_total) = send_xyz_ix(local_vertex_count, 0)
                                            lipodizz(lipoo_total) = -1
                                        End If

                                        resource_index = lipod_rz_stak_total
                                        If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                        If resource_index <> lipod_rz_stak_total Then
                                            lipodizz(lipoo_total) = resource_index
                                            Call send_rsc_izz(-1, 0)
                                        End If
                                        lipoo_total = lipoo_total + 1

                                        For doing_count = 0 To local_vertex_count - 1
                                            ' Spline points are stored without the sign flip, so y
                                            ' is negated here as the points are sent.
                                            send_xyz_ix(xy_stak(doing_count), xy_stakz(doing_count) * -1)
                                        Next
                                    End If
                                End If
                            End If

                            ' The variables are reused for the four corners: x1,y1 is corner 1,
                            ' x2,y2 is corner 2, z1,z2 is corner 3 and az1,az2 is corner 4. The
                            ' face is written as its edges, using kind 20 records.
                            If entity_base_code = 16 Then ' Ending a 3DFACE, 4 vertex stak
                                this_flag = False
                                For doing_count = 0 To doing_codes_count - 1
                                    If doing_codes(0, doing_count) = 10 Then
                                        x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 20 Then
                                        y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 11 Then
                                        x2 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 21 Then
                                        y2 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 12 Then
                                        z1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        z1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 22 Then
                                        z2 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        z2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 13 Then
                                        az1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        az1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 23 Then
                                        az2 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        az2_flaga = True
                                    End If
                                Next

                                ' All eight values are needed. chk_210_220_230_codes then decides:
                                ' a negative result rejects the face, and a positive result
                                ' mirrors it by negating every corner's x.
                                If x1_flag = True And x2_flag = True And y1_flag And y2_flag And z1_flag And z2_flag And az1_flag And az2_flaga Then
                                    this_flag = True
                                    idx = chk_210_220_230_codes()
                                    If idx < 0 Then
                                        this_flag = False
                                    End If
                                    If idx > 0 Then
                                        x1 *= -1
                                        x2 *= -1
                                        z1 *= -1
                                        az1 *= -1
                                    End If
                                End If
                                clr_flags()
                                If x1 = x2 And y1 = y2 And z1 = z2 Then this_flag = False
                                If this_flag = True Then
                                    ' this_flag now means "third and fourth corners are equal".
                                    ' When they are, the face is a triangle with three edges.
                                    ' Otherwise it gets four edges, closing back to corner 1.
                                    If Not (z1 = az1 And z2 = az2) Then this_flag = False

                                    ' The edge records of a face get no colour or height
                                    ' attributes, so lipodizz stays -1.
                                    If check_entity_processing_refused(block_idd) = False Then
                                        chk_dxf_array("lip", 1000, 1, False)
                                        lipoka(0, lipoo_total) = 20
                                        lipoka(1, lipoo_total) = cur_layerr
                                        lipoka(2, lipoo_total) = block_idd
                                        lipodizz(lipoo_total) = -1
                                        lipodixx(lipoo_total) = send_xyz_ix(x1, y1 * -1)
                                        Call send_xyz_ix(x2, y2 * -1)
                                        lipoo_total = lipoo_total + 1

                                        chk_dxf_array("lip", 1000, 1, False)
                                        lipoka(0, lipoo_total) = 20
                                        lipoka(1, lipoo_total) = cur_layerr
                                        lipoka(2, lipoo_total) = block_idd
                                        lipodizz(lipoo_total) = -1
                                        lipodixx(lipoo_total) = send_xyz_ix(x2, y2 * -1)
                                        Call send_xyz_ix(z1, z2 * -1)
                                        lipoo_total = lipoo_total + 1

                                        If this_flag = True Then
                                            chk_dxf_array("lip", 1000, 1, False)
                                            lipoka(0, lipoo_total) = 20
                                            lipoka(1, lipoo_total) = cur_layerr
                                            lipoka(2, lipoo_total) = block_idd
                                            lipodizz(lipoo_total) = -1
                                            lipodixx(lipoo_total) = send_xyz_ix(z1, z2 * -1)
                                            Call send_xyz_ix(x1, y1 * -1)
                                            lipoo_total = lipoo_total + 1
                                        Else
                                            chk_dxf_array("lip", 1000, 1, False)
                                            lipoka(0, lipoo_total) = 20
                                            lipoka(1, lipoo_total) = cur_layerr
                                            lipoka(2, lipoo_total) = block_idd
                                            lipodizz(lipoo_total) = -1
                                            lipodixx(lipoo_total) = send_xyz_ix(z1, z2 * -1)
                                            Call send_xyz_ix(az1, az2 * -1)
                                            lipoo_total = lipoo_total + 1

                                            chk_dxf_array("lip", 1000, 1, False)
                                            lipoka(0, lipoo_total) = 20
                                            lipoka(1, lipoo_total) = cur_layerr
                                            lipoka(2, lipoo_total) = block_idd
                                            lipodizz(lipoo_total) = -1
                                            lipodixx(lipoo_total) = send_xyz_ix(az1, az2 * -1)
                                            Call send_xyz_ix(x1, y1 * -1)
                                            lipoo_total = lipoo_total + 1
                                        End If
                                    End If
                                End If
                            End If

                            ' A SOLID is read with the same corner layout and extrusion handling
                            ' as a 3DFACE. Rejected and mirrored solids are counted for the
                            ' closing report.
                            If entity_base_code = 15 Then ' Ending a SOLID, 4 vertex stak
                                this_flag = False
                                For doing_count = 0 To doing_codes_count - 1
                                    If doing_codes(0, doing_count) = 10 Then
                                        x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 20 Then
                                        y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 11 Then
                                        x2 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 21 Then
                                        y2 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 12 Then
                                        z1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        z1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 22 Then
                                        z2 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        z2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 13 Then
                                        az1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        az1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 23 Then
                                        az2 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        az2_flaga = True
                                    End If
                                Next

                                If x1_flag = True And x2_flag = True And y1_flag And y2_flag And z1_flag And z2_flag And az1_flag And az2_flaga Then
                                    this_flag = True
                                    idx = chk_210_220_230_codes()
                                    If idx < 0 Then
                                        solid_extrusion_reject_count = solid_extrusion_reject_count + 1
                                        this_flag = False
                                    End If
                                    If idx > 0 Then
                                        x1 *= -1
                                        x2 *= -1
                                        z1 *= -1
                                        az1 *= -1
                                        solid_extrusion_convert_count = solid_extrusion_convert_count + 1
                                    End If
                                End If
                                clr_flags()
                                If x1 = x2 And y1 = y2 And z1 = z2 Then this_flag = False
                                If this_flag = True Then
                                    ' As with 3DFACE, this_flag becomes true when corners 3 and 4
                                    ' coincide, and in that case one triangle is enough.
                                    If Not (z1 = az1 And z2 = az2) Then this_flag = False

                                    ' The first kind 33 triangle uses corners 1, 2 and 3. When
                                    ' corner 4 differs, a second triangle with corners 2, 3 and 4
                                    ' covers the rest of the quadrilateral. Both triangles carry
                                    ' the colour attribute.
                                    If check_entity_processing_refused(block_idd) = False Then
                                        chk_dxf_array("lip", 1000, 1, False)
                                        lipoka(0, lipoo_total) = 33
                                        lipoka(1, lipoo_total) = cur_layerr
                                        lipoka(2, lipoo_total) = block_idd
                                        lipodizz(lipoo_total) = -1
                                        lipodixx(lipoo_total) = send_xyz_ix(x1, y1 * -1)
                                        Call send_xyz_ix(x2, y2 * -1)
                                        Call send_xyz_ix(z1, z2 * -1)
                                        resource_index = lipod_rz_stak_total
                                        If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                        If resource_index <> lipod_rz_stak_total Then
                                            lipodizz(lipoo_total) = resource_index
                                            Call send_rsc_izz(-1, 0)
                                        End If
                                        lipoo_total = lipoo_total + 1
                                        If this_flag = False Then
                                            chk_dxf_array("lip", 1000, 1, False)
                                            lipoka(0, lipoo_total) = 33
                                            lipoka(1, lipoo_total) = cur_layerr
                                            lipoka(2, lipoo_total) = block_idd
                                            lipodizz(lipoo_total) = -1
                                            lipodixx(lipoo_total) = send_xyz_ix(x2, y2 * -1)
                                            Call send_xyz_ix(z1, z2 * -1)
                                            Call send_xyz_ix(az1, az2 * -1)
                                            resource_index = lipod_rz_stak_total
                                            If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                            If resource_index <> lipod_rz_stak_total Then
                                                lipodizz(lipoo_total) = resource_index
                                                Call send_rsc_izz(-1, 0)
                                            End If
                                            lipoo_total = lipoo_total + 1
                                        End If
                                    End If
                                End If
                            End If

                            ' An ELLIPSE uses 10/20/30 for the centre, 11/21 for the major-axis
                            ' vector, 40 for the minor-to-major ratio, and 41/42 for the start and
                            ' end parameters.
                            If entity_base_code = 20 Then ' Ending an ELLIPSE
                                this_flag = False
                                For doing_count = 0 To doing_codes_count - 1
                                    If doing_codes(0, doing_count) = 10 Then
                                        x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 20 Then
                                        y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 30 Then
                                        z1 = Val(doing_codes(1, doing_count)) - block_id_z_dps
                                        z1_flag = True
                                    End If
                                    ' The axis vector is relative to the centre, so no block
                                    ' offset is subtracted from it.
                                    If doing_codes(0, doing_count) = 11 Then
                                        x2 = Val(doing_codes(1, doing_count))
                                        x2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 21 Then
                                        y2 = Val(doing_codes(1, doing_count))
                                        y2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 40 Then
                                        az1 = Val(doing_codes(1, doing_count))
                                        az1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 41 Then
                                        az2 = Val(doing_codes(1, doing_count))
                                        az2_flaga = True
                                    End If
                                    If doing_codes(0, doing_count) = 42 Then
                                        az3 = Val(doing_codes(1, doing_count))
                                        az3_flag = True
                                    End If
                                Next
                                If x1_flag = True And x2_flag = True And y1_flag And z1_flag And y2_flag And az1_flag And az2_flaga And az3_flag Then
                                    this_flag = True
                                    ' We need to resolve any extrusions
                                    idx = chk_210_220_230_codes()
                                    If idx < 0 Then
                                        ellipse_extrusion_reject_count = ellipse_extrusion_reject_count + 1
                                        this_flag = False
                                    End If
                                    If idx > 0 Then
                                        ellipse_extrusion_reject_count = ellipse_extrusion_reject_count + 1
                                        this_flag = False
                                    End If
                                End If
                                clr_flags()
                                If this_flag = True Then
                                    y1 *= -1

                                    ' az3 becomes the sweep, end minus start. Both the start and
                                    ' the sweep are divided by one_degree, and the tests that
                                    ' follow compare them in degrees, with negative values wrapped
                                    ' up by 360.
                                    az3 = az3 - az2 ' Generate included angle
                                    az2 = az2 / one_degree
                                    az3 = az3 / one_degree

                                    If az2 < 0 Then az2 = az2 + 360
                                    If az3 < 0 Then az3 = az3 + 360

                                    ' Assigning to Short rounds the start and the sweep to whole
                                    ' numbers (Visual Basic rounds halves to even), and the
                                    ' sampling loop steps through these whole values.
                                    r1 = az2
                                    r2 = az3

                                    ' c1 is the bearing of the major-axis vector from the origin,
                                    ' c2 is its length (the major radius), and c3 is the minor
                                    ' radius, c2 times the ratio.
                                    c1 = get_bearingd(0, 0, x2, y2)
                                    c2 = get_dist(x2, y2)
                                    ' c3 is the minor radius, c2 the major radius
                                    c3 = c2 * az1

                                    ' The ratio is kept as whole thousandths, truncated. A ratio
                                    ' of 0.9905 becomes 990 and counts as round; 0.9899 becomes
                                    ' 989 and does not.
                                    az1 = Int(az1 * 1000)
                                    circle_done = False
                                    ' A nearly round ellipse that sweeps more than 355 degrees is
                                    ' written as a kind 10 circle with the major radius. For
                                    ' example, a ratio of 0.995 with parameters 0 to one full turn
                                    ' gives a sweep of 360, so a circle is written.
                                    If az1 >= 990 Then
                                        If az3 > 355 Then
                                            ' skip writing an ellipse and write a circle instead.
                                            If check_entity_processing_refused(block_idd) = False Then

                                                chk_dxf_array("lip", 1000, 1, False)
                                                lipoka(0, lipoo_total) = 10
                                                lipoka(1, lipoo_total) = cur_layerr
                                                lipoka(2, lipoo_total) = block_idd
                                                lipodixx(lipoo_total) = send_xyz_ix(get_dist(x2, y2), 0)
                                                Call send_xyz_ix(x1, y1)
                                                lipodizz(lipoo_total) = -1
                                                resource_index = lipod_rz_stak_total
                                                If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                                If resource_index <> lipod_rz_stak_total Then
                                                    lipodizz(lipoo_total) = resource_index
                                                    Call send_rsc_izz(-1, 0)
                                                End If
                                                lipoo_total = lipoo_total + 1
                                            End If
                                            circle_done = True
                                        End If
                                    End If

                                    If circle_done = False Then
                                        ' All 360 slots of xya_plot_array are reset to -1 before
                                        ' they are filled.
                                        chk_array("xya_redim", 359, -1, True)
                                        For idx = 0 To 359
                                            xya_plot_array(0, idx) = -1
                                            xya_plot_array(1, idx) = -1
                                        Next
                                        xx2 = 0
                                        arc_at = r1
                                        ii = r2
                                        ' Points are sampled every 10 degrees from the start
                                        ' angle. ii counts the sweep that remains. For a 95-degree
                                        ' sweep, points fall at 0, 10, …, 90, and then one extra
                                        ' point at exactly 95, 11 points in all. A 90-degree sweep
                                        ' stops cleanly at 90 with 10 points.
                                        For idx = r1 To r1 + 359

                                            ' The sample angle is converted with v = 450 − angle,
                                            ' wrapped below 360, so 0 maps to 90 and 90 maps to 0.
                                            ' get_xy_dub is then given the minor and major radii
                                            ' and sets pixel_x and pixel_y.
                                            v = 360 - arc_at + 90
                                            If v >= 360 Then v = v - 360
                                            get_xy_dub(v, c3, c3, c2, c2)
                                            xya_plot_array(0, xx2) = pixel_x
                                            xya_plot_array(1, xx2) = pixel_y * -1
                                            xx2 = xx2 + 1
                                            ii = ii - 10
                                            arc_at = arc_at + 10
                                            ' An overshoot of 10 or more means the previous sample
                                            ' already landed on the end angle. A smaller overshoot
                                            ' adds one last point at start + sweep.
                                            If ii < 0 Then
                                                If ii <= -10 Then
                                                    Exit For
                                                End If
                                                ' last point goes exactly on the end angle
                                                arc_at = r1 + r2
                                                v = 360 - arc_at + 90
                                                If v >= 360 Then v = v - 360
                                                get_xy_dub(v, c3, c3, c2, c2)
                                                xya_plot_array(0, xx2) = pixel_x
                                                xya_plot_array(1, xx2) = pixel_y * -1
                                                xx2 = xx2 + 1
                                                Exit For
                                            End If
                                        Next

                                        ' pixel_x is reused to pass the major-axis bearing,
                                        ' converted the same way as the sample angles, to
                                        ' update_array. This happens before the stored samples are
                                        ' read back.
                                        pixel_x = 360 - c1 + 90
                                        If pixel_x < 0 Then pixel_x = pixel_x + 360
                                        If pixel_x >= 360 Then pixel_x = pixel_x - 360
                                        update_array(pixel_x)
                                        ' A single sample, as from a sweep that rounds to 0, gives
                                        ' no record.
                                        If xx2 > 1 Then

                                            iii = 0
                                            ' A placeholder header point is stored first, the
                                            ' samples follow, and the header is then overwritten
                                            ' with (count, 0). This gives the same layout as an
                                            ' open kind 29 run.
                                            lipodixx(lipoo_total) = send_xyz_ix(0, 0)

                                            For idx = 0 To xx2 - 1
                                                ' The samples are offsets from the centre, whose y
                                                ' was already negated above.
                                                Call send_xyz_ix((x1 + xya_plot_array(0, idx)), (y1 + xya_plot_array(1, idx)))
                                                iii = iii + 1
                                            Next

                                            chk_dxf_array("lip", 1000, 1, False)
                                            lipoka(0, lipoo_total) = 29
                                            lipoka(1, lipoo_total) = cur_layerr
                                            lipoka(2, lipoo_total) = block_idd

                                            lipod_xy_stak(0, lipodixx(lipoo_total)) = iii
                                            lipod_xy_stak(1, lipodixx(lipoo_total)) = 0
                                            lipodizz(lipoo_total) = -1

                                            resource_index = lipod_rz_stak_total
                                            If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                            If resource_index <> lipod_rz_stak_total Then
                                                lipodizz(lipoo_total) = resource_index
                                                Call send_rsc_izz(-1, 0)
                                            End If
                                            lipoo_total = lipoo_total + 1
                                        End If
                                    End If
                                End If
                            End If

                            ' TEXT, MTEXT and ATTRIB share one reader: 10/20/30 give the insertion
                            ' point, 40 the height, 50 the rotation, 1 the string, and, for ATTRIB
                            ' only, 70 the flags.
                            If entity_base_code = 40 Or entity_base_code = 41 Or entity_base_code = 42 Then
                                this_flag = False
                                For doing_count = 0 To doing_codes_count - 1
                                    If doing_codes(0, doing_count) = 10 Then
                                        x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 20 Then
                                        y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 30 Then
                                        z1 = Val(doing_codes(1, doing_count)) - block_id_z_dps
                                        z1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 40 Then
                                        x2 = Val(doing_codes(1, doing_count))
                                        x2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 50 Then
                                        y2 = Val(doing_codes(1, doing_count))
                                        y2_flag = True
                                    End If
                                    If entity_base_code = 42 Then
                                        If doing_codes(0, doing_count) = 70 Then
                                            z2 = Val(doing_codes(1, doing_count))
                                            z2_flag = True
                                        End If
                                    End If
                                    ' An empty code 1 string stops the scan. No text flag is set,
                                    ' so the entity is dropped.
                                    If doing_codes(0, doing_count) = 1 Then
                                        If Trim(doing_codes(1, doing_count)) = "" Then
                                            Exit For
                                        Else
                                            x1_textflag = True
                                            x1_text = Trim(doing_codes(1, doing_count))
                                        End If
                                    End If
                                Next
                                ' We have collected x1 and y1 and the text, so send it to the stak.
                                If x1_flag And x1_textflag And z1_flag And x2_flag And y1_flag Then this_flag = True
                                If this_flag = False Then
                                    clr_flags()
                                Else
                                    If check_entity_processing_refused(block_idd) = False Then
                                        ' strip_mtext is applied first, and then every "^" is
                                        ' replaced by "/\".
                                        x1_text = Trim(strip_mtext(x1_text))
                                        x1_text = replace_char_with_string(x1_text, "^", "/\")
                                        If entity_base_code = 42 Then
                                            If z2_flag = True Then
                                                ' Bit 1 of an ATTRIB's flags empties the string, so
                                                ' the attribute is not written.
                                                If ((z2 And 1) = 1) Then
                                                    ' 70 is type flag, 1 = invisible attribute
                                                    x1_text = ""
                                                End If
                                            End If
                                        End If

                                        If x1_text <> "" Then
                                            chk_dxf_array("lip", 1000, 1, False)
                                            lipoka(0, lipoo_total) = 63
                                            lipoka(1, lipoo_total) = cur_layerr
                                            lipoka(2, lipoo_total) = block_idd

                                            ' z2 is reused as the index into the shared text
                                            ' table. A linear search reuses an existing slot, so
                                            ' identical strings are stored only once.
                                            z2 = -1
                                            If lipoo_text_total <> 0 Then
                                                For text_idx = 0 To lipoo_text_total - 1
                                                    If lipod_texti(text_idx) = x1_text Then
                                                        z2 = text_idx
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            If z2 < 0 Then
                                                chk_array("lipodk_text", 50, 1, False)
                                                lipod_texti(lipoo_text_total) = x1_text
                                                z2 = lipoo_text_total
                                                lipoo_text_total = lipoo_text_total + 1
                                            End If
                                            ' The rotation defaults to 0 when no code 50 pair was
                                            ' read.
                                            If y2_flag = False Then y2 = 0
                                            lipodizz(lipoo_total) = -1
                                            resource_index = lipod_rz_stak_total
                                            If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                            If resource_index <> lipod_rz_stak_total Then
                                                lipodizz(lipoo_total) = resource_index
                                                Call send_rsc_izz(-1, 0)
                                            End If

                                            ' The kind 63 record holds three points in turn:
                                            ' (height, rotation), then (text index, 0), then the
                                            ' insertion point with y negated.
                                            lipodixx(lipoo_total) = send_xyz_ix(x2, y2)
                                            Call send_xyz_ix(z2, 0)
                                            Call send_xyz_ix(x1, y1 * -1)

                                            lipoo_total = lipoo_total + 1
                                        End If
                                    End If
                                End If
                                clr_flags()
                            End If

                            ' A HATCH is reduced to a single seed point. The scan needs a nonzero
                            ' 10/20 pair, a code 93 pair equal to 1 and a code 72 pair equal to 2,
                            ' and it stops once all four have been seen.
                            If entity_base_code = 77 Then ' Ending an Hatch
                                this_flag = False
                                For doing_count = 0 To doing_codes_count - 1
                                    If doing_codes(0, doing_count) = 10 Then
                                        x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x1_flag = True
                                    End If

                                    If doing_codes(0, doing_count) = 20 Then
                                        y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y1_flag = True
                                    End If

                                    If doing_codes(0, doing_count) = 93 Then
                                        If Val(doing_codes(1, doing_count)) = 1 Then
                                            y2_flag = True
                                        End If
                                    End If
                                    If doing_codes(0, doing_count) = 72 Then
                                        If Val(doing_codes(1, doing_count)) = 2 Then
                                            x2_flag = True
                                        End If
                                    End If

                                    ' A (0, 0) point pair is discarded through clr_flags, so a
                                    ' later pair must supply the seed point.
                                    If x1_flag = True And y1_flag = True Then
                                        If x1 = 0 And y1 = 0 Then
                                            clr_flags()
                                        End If
                                    End If

                                    If x1_flag = True And y1_flag = True And x2_flag = True And y2_flag = True Then
                                        this_flag = True
                                        Exit For
                                    End If
                                Next
                                clr_flags()
                                If this_flag = True Then
                                    If check_entity_processing_refused(block_idd) = False Then
                                        chk_dxf_array("lip", 1000, 1, False)

                                        lipodizz(lipoo_total) = -1
                                        resource_index = lipod_rz_stak_total
                                        If z1 <> 0 Then
                                            Call send_rsc_izz(0, z1)
                                        End If
                                        If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                        If resource_index <> lipod_rz_stak_total Then
                                            lipodizz(lipoo_total) = resource_index
                                            Call send_rsc_izz(-1, 0)
                                        End If

                                        lipodixx(lipoo_total) = send_xyz_ix(x1, y1 * -1)

                                        lipoka(0, lipoo_total) = 30 ' Only send the fill point
                                        lipoka(1, lipoo_total) = cur_layerr
                                        lipoka(2, lipoo_total) = block_idd
                                        lipoo_total = lipoo_total + 1
                                    End If
                                End If
                            End If

                            ' A CIRCLE needs its centre (10/20/30) and its radius (40). The scan
                            ' stops as soon as these are complete.
                            If entity_base_code = 2 Then ' Ending a CIRCLE
                                this_flag = False
                                For doing_count = 0 To doing_codes_count - 1
                                    If doing_codes(0, doing_count) = 10 Then
                                        x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 20 Then
                                        y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 30 Then
                                        z1 = Val(doing_codes(1, doing_count)) - block_id_z_dps
                                        z1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 40 Then
                                        x2 = Val(doing_codes(1, doing_count))
                                        x2_flag = True
                                    End If
                                    If x1_flag = True And x2_flag = True And z1_flag And y1_flag Then
                                        this_flag = True
                                        Exit For
                                    End If
                                Next
                                ' A zero radius drops the circle.
                                If x2 = 0 Then this_flag = False
                                clr_flags()
                                If this_flag = True Then
                                    If check_entity_processing_refused(block_idd) = False Then
                                        chk_dxf_array("lip", 1000, 1, False)
                                        lipoka(0, lipoo_total) = 10
                                        lipoka(1, lipoo_total) = cur_layerr
                                        lipoka(2, lipoo_total) = block_idd
                                        ' The first point is (radius, 0) and the second is the
                                        ' centre with y negated. The height is added as attribute
                                        ' 0 only when it is nonzero.
                                        lipodixx(lipoo_total) = send_xyz_ix(x2, 0)
                                        Call send_xyz_ix(x1, y1 * -1)
                                        lipodizz(lipoo_total) = -1
                                        resource_index = lipod_rz_stak_total
                                        If z1 <> 0 Then
                                            Call send_rsc_izz(0, z1) ' Z height 
                                        End If
                                        If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                        If resource_index <> lipod_rz_stak_total Then
                                            lipodizz(lipoo_total) = resource_index
                                            Call send_rsc_izz(-1, 0)
                                        End If
                                        lipoo_total = lipoo_total + 1
                                    End If
                                End If
                            End If

                            ' A LAYER table record is read for its flags (70) and its name (2).
                            ' Its colour has already gone to cur_colour through the code 62 path.
                            If entity_base_code = 7 Then ' Ending a LAYER
                                For doing_count = 0 To doing_codes_count - 1
                                    If doing_codes(0, doing_count) = 70 Then
                                        x1 = Val(doing_codes(1, doing_count))
                                        x1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 2 Then
                                        xti = doing_codes(1, doing_count)
                                        xti_flag = True
                                    End If

                                    If x1_flag = True And xti_flag = True Then
                                        this_flag = True
                                        Exit For
                                    End If
                                Next
                                clr_flags()
                                If this_flag = True Then
                                    ' Load layer if it is on.
                                    x2 = cur_colour
                                    skip_this_layer = False
                                    ' A negative colour skips the layer, and so does a colour of
                                    ' 0, because code 0 was mapped to -1 when it was read. Bit 1
                                    ' of the flags skips it as well. Entities on a skipped layer
                                    ' are later dropped, because their code 8 name finds no match.
                                    If x2 < 0 Then skip_this_layer = True
                                    If x1 And 1 Then skip_this_layer = True ' layer is turned off!
                                    If skip_this_layer = False Then
                                        ' Names are stored in uppercase and code 8 values are
                                        ' uppercased before comparison, so layer matching ignores
                                        ' case. The CAD colour and the colour from
                                        ' get_col_from_cad are kept side by side.
                                        chk_array("dxf_layers", 5, 1, False)
                                        nlayers_stata(total_nlayers) = True
                                        nlayers(total_nlayers) = xti.ToUpper
                                        nlayers_cadcol(total_nlayers) = x2
                                        nlayers_prgcol(total_nlayers) = get_col_from_cad(x2)
                                        total_nlayers = total_nlayers + 1
                                    End If
                                End If
                            End If

                            ' An INSERT uses 10/20/30 for the insertion point, 41 and 42 for the x
                            ' and y scale, 43 for the z scale, 50 for the rotation, and 2 for the
                            ' block name.
                            If entity_base_code = 25 Then ' Ending an INSERT
                                this_flag = False
                                For doing_count = 0 To doing_codes_count - 1
                                    If doing_codes(0, doing_count) = 10 Then
                                        x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 20 Then
                                        y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 30 Then
                                        z1 = Val(doing_codes(1, doing_count)) - block_id_z_dps
                                        z1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 41 Then
                                        x2 = Val(doing_codes(1, doing_count))
                                        x2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 50 Then
                                        az1 = Val(doing_codes(1, doing_count))
                                        az1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 42 Then
                                        y2 = Val(doing_codes(1, doing_count))
                                        y2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 43 Then
                                        z2 = Val(doing_codes(1, doing_count))
                                        z2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 2 Then
                                        bti = doing_codes(1, doing_count).ToUpper
                                        bt_flag = True
                                    End If
                                Next

                                If x1_flag = True And y1_flag = True And z1_flag And bt_flag Then
                                    this_flag = True
                                End If
                                If this_flag = True Then
                                    ' When az3_flag is set, the reference is not written.
                                    If az3_flag Then
                                        clr_flags()
                                    Else
                                        If cur_block_count = 0 Then
                                        Else
                                            For block_no = 0 To cur_block_count - 1
                                                ' Only blocks that were already read and accepted
                                                ' can be matched. Inserts that name a block starting
                                                ' with "*", or an unknown block, are dropped. The
                                                ' matching block's position in cur_block becomes the
                                                ' reference's block id.
                                                If bti = cur_block(block_no) Then

                                                    If check_entity_processing_refused(block_idd) = False Then

                                                        chk_dxf_array("lip", 1000, 1, False)
                                                        lipoka(0, lipoo_total) = 5
                                                        lipoka(1, lipoo_total) = cur_layerr
                                                        lipoka(2, lipoo_total) = block_idd
                                                        ' Missing scales default to 1 and a missing rotation
                                                        ' defaults to 0.
                                                        If x2_flag = False Then x2 = 1
                                                        If y2_flag = False Then y2 = 1
                                                        If z2_flag = False Then z2 = 1
                                                        If az1_flag = False Then az1 = 0

                                                        lipodizz(lipoo_total) = -1

                                                        resource_index = lipod_rz_stak_total
                                                        If z1 <> 0 Then
                                                            Call send_rsc_izz(0, z1)
                                                        End If
                                                        If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                                        If resource_index <> lipod_rz_stak_total Then
                                                            lipodizz(lipoo_total) = resource_index
                                                            Call send_rsc_izz(-1, 0)
                                                        End If

                                                        ' The kind 5 record holds (block id, rotation), then
                                                        ' (x scale, y scale), then the insertion point with
                                                        ' y negated. The block pass reads these back in the
                                                        ' same order.
                                                        lipodixx(lipoo_total) = send_xyz_ix(block_no, az1)
                                                        Call send_xyz_ix(x2, y2)
                                                        Call send_xyz_ix(x1, y1 * -1)
                                                        lipoo_total = lipoo_total + 1
                                                    End If
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                End If

                                clr_flags()
                            End If

                            ' A BLOCK's name and base point are read raw, without any offset,
                            ' because the offsets were zeroed when the BLOCK pair was seen.
                            If entity_base_code = 9 Then
                                ' its begining a block.
                                this_flag = False
                                For doing_count = 0 To doing_codes_count - 1

                                    If doing_codes(0, doing_count) = 2 Then
                                        bti = doing_codes(1, doing_count).ToUpper
                                        bt_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 10 Then
                                        x1 = Val(doing_codes(1, doing_count))
                                        x1_flag = True 'base point for now
                                    End If
                                    If doing_codes(0, doing_count) = 20 Then
                                        y1 = Val(doing_codes(1, doing_count))
                                        y1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 30 Then
                                        z1 = Val(doing_codes(1, doing_count))
                                        z1_flag = True
                                    End If

                                    If x1_flag = True And y1_flag = True And z1_flag = True And bt_flag Then
                                        this_flag = True
                                        Exit For
                                    End If
                                Next
                                clr_flags()
                                If this_flag = True Then
                                    ' Names starting with "*" and empty names are refused.
                                    ' block_idd then stays -2, so the block's contents are tagged
                                    ' -2, no insert can reach them, and they are blanked after the
                                    ' read.
                                    If Mid(bti, 1, 1) = "*" Then this_flag = False
                                    If bti = "" Then this_flag = False
                                End If
                                If this_flag = True Then
                                    ' add block here
                                    block_id_xx_dps = x1
                                    block_id_y_dps = y1
                                    block_id_z_dps = z1
                                    block_idd = cur_block_count

                                    ' The name list grows by 10 once it has fewer than two spare
                                    ' slots. With 10 slots (0 to 9) and 8 names stored, it grows
                                    ' to slots 0 to 18.
                                    If cur_block.GetUpperBound(0) - 1 <= cur_block_count Then
                                        ReDim Preserve cur_block(cur_block_count + 10)
                                    End If

                                    cur_block(cur_block_count) = bti
                                    cur_block_count = cur_block_count + 1
                                End If
                            End If

                            ' A POINT becomes a kind 30 record at (x, −y). Its height is stored as
                            ' attribute 0 when nonzero.
                            If entity_base_code = 5 Then ' point drop in 3d
                                this_flag = False

                                For doing_count = 0 To doing_codes_count - 1
                                    If doing_codes(0, doing_count) = 10 Then
                                        x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 20 Then
                                        y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 30 Then
                                        z1 = Val(doing_codes(1, doing_count)) - block_id_z_dps
                                        z1_flag = True
                                    End If

                                    If x1_flag = True And y1_flag = True And z1_flag = True Then
                                        this_flag = True
                                        Exit For
                                    End If
                                Next
                                clr_flags()
                                If this_flag = True Then
                                    If check_entity_processing_refused(block_idd) = False Then

                                        chk_dxf_array("lip", 1000, 1, False)
                                        lipodizz(lipoo_total) = -1
                                        resource_index = lipod_rz_stak_total
                                        If z1 <> 0 Then
                                            Call send_rsc_izz(0, z1)
                                        End If
                                        If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                        If resource_index <> lipod_rz_stak_total Then
                                            lipodizz(lipoo_total) = resource_index
                                            Call send_rsc_izz(-1, 0)
                                        End If
                                        lipodixx(lipoo_total) = send_xyz_ix(x1, y1 * -1)
                                        lipoka(0, lipoo_total) = 30
                                        lipoka(1, lipoo_total) = cur_layerr
                                        lipoka(2, lipoo_total) = block_idd
                                        lipoo_total = lipoo_total + 1
                                    End If
                                End If
                            End If

                            ' An ARC uses 10/20/30 for the centre, 40 for the radius, and 50 and
                            ' 51 for the start and end angles in degrees.
                            If entity_base_code = 4 Then
                                ' Arc drop in 3d
                                this_flag = False

                                For doing_count = 0 To doing_codes_count - 1
                                    If doing_codes(0, doing_count) = 10 Then
                                        x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                        x1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 20 Then
                                        y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                        y1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 30 Then
                                        z1 = Val(doing_codes(1, doing_count)) - block_id_z_dps
                                        z1_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 40 Then
                                        x2 = Val(doing_codes(1, doing_count))
                                        x2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 50 Then
                                        y2 = Val(doing_codes(1, doing_count))
                                        y2_flag = True
                                    End If
                                    If doing_codes(0, doing_count) = 51 Then
                                        az1 = Val(doing_codes(1, doing_count))
                                        az1_flag = True
                                    End If
                                Next

                                If x1_flag = True And x2_flag = True And y1_flag And z1_flag And y2_flag And az1_flag Then
                                    this_flag = True
                                    idx = chk_210_220_230_codes()
                                    If idx < 0 Then
                                        arc_extrusion_reject_count = arc_extrusion_reject_count + 1
                                        this_flag = False
                                    End If
                                    ' Mirroring x turns each angle a into 180 − a, wrapped into 0
                                    ' to 360. It also reverses the direction of travel, so the
                                    ' start and end are swapped. For example, 30 to 90 becomes 150
                                    ' and 90, which is stored as start 90 and end 150.
                                    If idx > 0 Then
                                        x1 *= -1
                                        arc_extrusion_convert_count = arc_extrusion_convert_count + 1
                                        y2 = 180 - y2 ' invert with the y
                                        az1 = 180 - az1
                                        If y2 < 0 Then y2 = y2 + 360
                                        If az1 < 0 Then az1 = az1 + 360
                                        xx1 = y2
                                        y2 = az1
                                        az1 = xx1
                                    End If
                                End If
                                clr_flags()
                                If this_flag = True Then
                                    If check_entity_processing_refused(block_idd) = False Then

                                        chk_dxf_array("lip", 1000, 1, False)
                                        ' The record holds (radius, 0), then (start, end), then
                                        ' the centre with y negated.
                                        lipoka(0, lipoo_total) = 77 'arc
                                        lipoka(1, lipoo_total) = cur_layerr
                                        lipoka(2, lipoo_total) = block_idd
                                        lipodizz(lipoo_total) = -1
                                        lipodixx(lipoo_total) = send_xyz_ix(x2, 0)
                                        Call send_xyz_ix(y2, az1)
                                        Call send_xyz_ix(x1, y1 * -1)

                                        resource_index = lipod_rz_stak_total
                                        If z1 <> 0 Then
                                            Call send_rsc_izz(0, z1)
                                        End If
                                        If cur_colour >= 0 Then Call send_rsc_izz(5, cur_colour)
                                        If resource_index <> lipod_rz_stak_total Then
                                            lipodizz(lipoo_total) = resource_index
                                            Call send_rsc_izz(-1, 0)
                                        End If
                                        lipoo_total = lipoo_total + 1
                                    End If
                                End If
                            End If
                        End If

                        ' Reset the entity state ready for the next one
                        entity_base_code = 0
                        ' This reset runs at every code-0 pair, whether or not the previous entity
                        ' was written, so one entity's colour, layer or target never carries into
                        ' the next.
                        doing_codes_count = 0
                        cur_code = 0
                        cur_layerr = -1
                        cur_colour = -1 ' By Layer
                        cur_linetype = ""
                        cur_linetypescalee = 1 ' by layer
                        cur_target = 0 ' Default is modelspace

                        ' The closing pair of ENTITIES has already emitted the last entity above,
                        ' so reading can stop here. Anything after the ENTITIES section is never
                        ' read.
                        If doing_entities = True And l_num.ToUpper = "ENDSEC" Then Exit While

                        If done_tables = True And l_num.ToUpper = "ENDSEC" Then
                            done_tables = False
                            skipbit = False
                        End If

                        ' Leaving BLOCKS clears the base-point offsets, so the coordinates of
                        ' later entities are not shifted.
                        If done_blocks = True And l_num.ToUpper = "ENDSEC" Then
                            done_blocks = False
                            skipbit = False
                            block_id_xx_dps = 0
                            block_id_y_dps = 0
                            block_id_z_dps = 0
                        End If

                        ' Inside TABLES only LAYER records get a type. All other table records are
                        ' collected and then discarded.
                        If done_tables = True Then
                            If l_num.ToUpper = "LAYER" Then
                                entity_base_code = 7
                            End If
                        End If

                        If done_blocks = True Then
                            ' While a new block is being read, its block_idd is -2. It becomes the
                            ' block's index only when the BLOCK entity itself closes, which is
                            ' before any of its contents are emitted.
                            If l_num.ToUpper = "BLOCK" Then
                                block_idd = -2 ' Multi phase flag
                                entity_base_code = 9
                                blocki_active = True
                                skipbit = False
                                block_id_xx_dps = 0
                                block_id_y_dps = 0
                                block_id_z_dps = 0
                            End If

                            ' The last entity inside the block was already emitted with the
                            ' block's id by the code-0 pair that carries ENDBLK. Only after that
                            ' do the offsets and the id reset.
                            If l_num.ToUpper = "ENDBLK" Then
                                block_id_xx_dps = 0
                                block_id_y_dps = 0
                                block_id_z_dps = 0
                                blocki_active = False
                                block_idd = -1
                                skipbit = False
                            End If
                        End If

                        ' Entity names are recognised both in ENTITIES and inside block
                        ' definitions. Any other name leaves the type at 0, so its pairs are
                        ' collected and then discarded.
                        If doing_entities = True Or done_blocks = True Then
                            If l_num.ToUpper = "INSERT" Then
                                entity_base_code = 25
                                skipbit = False
                            End If
                            If l_num.ToUpper = "CIRCLE" Then
                                entity_base_code = 2
                                skipbit = False
                            End If
                            If l_num.ToUpper = "ELLIPSE" Then
                                entity_base_code = 20
                                skipbit = False
                            End If
                            If l_num.ToUpper = "ARC" Then
                                entity_base_code = 4
                                skipbit = False
                            End If
                            If l_num.ToUpper = "LINE" Then
                                entity_base_code = 1
                                skipbit = False
                            End If
                            If l_num.ToUpper = "SPLINE" Then
                                entity_base_code = 17
                                skipbit = False
                            End If
                            If l_num.ToUpper = "SOLID" Then
                                entity_base_code = 15
                                skipbit = False
                            End If
                            If l_num.ToUpper = "3DFACE" Then
                                entity_base_code = 16
                                skipbit = False
                            End If
                            If l_num.ToUpper = "LWPOLYLINE" Then
                                entity_base_code = 3
                                skipbit = False
                            End If
                            If l_num.ToUpper = "POLYLINE" Then
                                entity_base_code = 8
                                skipbit = False
                            End If
                            If l_num.ToUpper = "POINT" Then
                                entity_base_code = 5
                                skipbit = False
                            End If
                            If l_num.ToUpper = "TEXT" Then
                                entity_base_code = 40
                                skipbit = False
                            End If
                            If l_num.ToUpper = "MTEXT" Then
                                entity_base_code = 41
                                skipbit = False
                            End If
                            If l_num.ToUpper = "ATTRIB" Then
                                entity_base_code = 42
                                skipbit = False
                            End If
                            If l_num.ToUpper = "LEADER" Then
                                entity_base_code = 50
                                skipbit = False
                            End If
                            If l_num.ToUpper = "HATCH" Then
                                entity_base_code = 77
                                skipbit = False
                            End If
                        End If
                    End If

                    ' Section names arrive as code 2 values and are checked on every pair.
                    If Val(li_data) = 2 Then
                        If l_num.ToUpper = "ENTITIES" Then
                            doing_entities = True
                            ' Everything read from ENTITIES onward is top-level, marked -1.
                            block_idd = -1 ' Multi phase flag
                        End If

                        If l_num.ToUpper = "TABLES" Then
                            done_tables = True
                        End If

                        If l_num.ToUpper = "BLOCKS" Then
                            done_blocks = True
                        End If
                    End If

                    ' Pairs are kept only after a recognised subclass marker and only inside a
                    ' tracked section.
                    If cur_code = 1 Then
                        If doing_entities = True Or done_tables = True Or done_blocks = True Then

                            ' Code 67 is the paper-space flag. Only the value 1 is kept, and it
                            ' causes the entity to be skipped when it ends.
                            If Val(li_data) = 67 Then
                                cur_target = Val(l_num)
                                If cur_target <> 1 Then cur_target = 0
                            ElseIf Val(li_data) = 8 Then
                                local_skip_layer = False
                                cur_layerr = -1
                                If total_nlayers > 0 Then
                                    For vvv = 0 To total_nlayers - 1
                                        If l_num.ToUpper = nlayers(vvv) Then
                                            cur_layerr = vvv
                                            Exit For
                                        End If
                                    Next
                                End If
                                If cur_layerr = -1 Then local_skip_layer = True
                            Else
                                ' Once a VERTEX has been seen, a code 70 pair is renamed 707. This
                                ' keeps vertex flags apart from the POLYLINE's own flags, which
                                ' arrived before any VERTEX.
                                If Val(li_data) = 70 And skipbit Then
                                    li_data = "707"
                                End If

                                ' Colour 0 is treated the same as "by layer".
                                If Val(li_data) = 62 Then
                                    cur_colour = Val(l_num)
                                    If cur_colour = 0 Then cur_colour = -1
                                ElseIf Val(li_data) = 6 Then
                                    cur_linetype = Trim(l_num)
                                ElseIf Val(li_data) = 48 Then
                                    cur_linetypescalee = Trim(l_num)
                                ElseIf Val(li_data) <> 100 Then
                                    If doing_codes.GetUpperBound(1) - 1 <= doing_codes_count Then
                                        ReDim Preserve doing_codes(1, doing_codes_count + 25)
                                    End If
                                    doing_codes(0, doing_codes_count) = li_data
                                    doing_codes(1, doing_codes_count) = l_num
                                    doing_codes_count = doing_codes_count + 1
                                End If
                            End If
                        End If
                    End If

                    ' The marker pair turns collection on for the pairs that follow it. The gate
                    ' above already ran for this pair.
                    If Val(li_data) = 100 Then
                        If l_num.ToUpper = "ACDBBLOCKREFERENCE" Then cur_code = 1
                        If l_num.ToUpper = "ACDBBLOCKBEGIN" Then cur_code = 1
                        If l_num.ToUpper = "ACDBCIRCLE" Then cur_code = 1
                        If l_num.ToUpper = "ACDBLAYERTABLERECORD" Then cur_code = 1
                        If l_num.ToUpper = "ACDBARC" Then cur_code = 1
                        If l_num.ToUpper = "ACDBLINE" Then cur_code = 1
                        If l_num.ToUpper = "ACDBTRACE" Then cur_code = 1
                        If l_num.ToUpper = "ACDBFACE" Then cur_code = 1
                        If l_num.ToUpper = "ACDBPOINT" Then cur_code = 1
                        If l_num.ToUpper = "ACDBSPLINE" Then cur_code = 1
                        If l_num.ToUpper = "ACDBPOLYLINE" Then cur_code = 1
                        If l_num.ToUpper = "ACDB2DPOLYLINE" Then cur_code = 1
                        If l_num.ToUpper = "ACDB3DPOLYLINE" Then cur_code = 1
                        If l_num.ToUpper = "ACDBENTITY" Then cur_code = 1
                        If l_num.ToUpper = "ACDBVERTEX" Then cur_code = 1
                        If l_num.ToUpper = "ACDB3DPOLYLINEVERTEX" Then cur_code = 1
                        If l_num.ToUpper = "ACDB2DVERTEX" Then cur_code = 1
                        If l_num.ToUpper = "ACDBELLIPSE" Then cur_code = 1
                        If l_num.ToUpper = "ACDBTEXT" Then cur_code = 1
                        If l_num.ToUpper = "ACDBMTEXT" Then cur_code = 1
                        If l_num.ToUpper = "ACDBATTRIBUTE" Then cur_code = 1
                        If l_num.ToUpper = "ACDBLEADER" Then cur_code = 1
                        If l_num.ToUpper = "ACDBHATCH" Then cur_code = 1
                    End If

                    ' Every 1001 pairs the UI is pumped, an abort request is checked, and a
                    ' progress message may be printed.
                    br = br + 1
                    If br > 1000 Then
                        br = 0
                        Application.DoEvents()

                        If abort_dxf_conv = True Then
                            sr.Close()
                            Return -15
                        End If

                        ' Each band prints once. For a file of 4000 bytes, 1200 bytes read falls
                        ' between 1000 and 2000, so "25%" is printed. A band that is skipped
                        ' entirely between two checks never prints.
                        If l_byte > filesize / 4 And l_byte < filesize / 2 And Not l_25 Then
                            l_25 = True
                            do_message("... 25%")
                        End If

                        If l_byte > filesize / 2 And l_byte < filesize / 1.33 And Not l_50 Then
                            l_50 = True
                            do_message("... 50%")
                        End If

                        If l_byte > filesize / 1.33 And l_byte < filesize And Not l_75 Then
                            l_75 = True
                            do_message("... 75%")
                        End If
                    End If
                End If
            End While

            ' The reader is closed, and the working stacks and the pair list are cut to a single
            ' slot to release their memory.
            sr.Close()
            ReDim xy_stak(0)
            ReDim xy_stakz(0)
            ReDim xy_dah_stak(0)
            ReDim xyb(0)
            ReDim xy_bulge_stak(0)
            ReDim doing_codes(1, 0)
            do_message("... 100%")
            do_message("Processing Blocks")
            l_25 = False
            l_50 = False
            l_75 = False
            ' The outer insert's scale (xcx1, xcx2) and offset (xcy1, xcy2) are held here, with
            ' their nested counterparts in the x-suffixed variables. The third-axis scale stays 1
            ' and the third-axis offset stays 0 throughout.
            Dim xcx1 As Double = 1
            Dim xcx2 As Double = 1
            Dim xcx3 As Double = 1
            Dim xcy1 As Double = 0
            Dim xcy2 As Double = 0
            Dim xcy3 As Double = 0
            Dim minscale As Single = 0
            Dim ent, drop_ix, yy2, yy1 As Integer
            Dim xcx1x As Double = 1
            Dim xcx2x As Double = 1
            Dim xcx3x As Double = 1
            Dim xcy1x As Double = 0
            Dim xcy2x As Double = 0
            Dim xcy3x As Double = 0
            Dim minscalex As Single = 0
            Dim xx3 As Integer

            Dim local_doing_block, local_doing_block_skip, local_doing_block_point As Boolean
            ' Block pass. Each top-level kind 5 record is expanded by running process_explode_iten
            ' on every record that belongs to the block it names.
            For ent = 0 To lipoo_total - 1
                If lipoka(2, ent) = -1 Then
                    If lipoka(0, ent) = 5 Then ' drop point
                        drop_ix = lipodixx(ent)
                        local_doing_block_point = False
                        local_doing_block = False
                        ' The rotation is taken from the first stored point and negated. The scale
                        ' and insertion point come from the two points after it.
                        minscale = lipod_xy_stak(1, drop_ix) ' Angle of the block place instruction
                        minscale = minscale * -1

                        xcx1 = lipod_xy_stak(0, drop_ix + 1)
                        xcx2 = lipod_xy_stak(1, drop_ix + 1)
                        xcy1 = lipod_xy_stak(0, drop_ix + 2)
                        xcy2 = lipod_xy_stak(1, drop_ix + 2)
                        For yy1 = 0 To lipoo_total - 1
                            If ent <> yy1 Then
                                If lipoka(2, yy1) <> -1 Then
                                    ' A record belongs to this insert when its owner id equals the
                                    ' block id stored in the insert's first point.
                                    If lipoka(2, yy1) = lipod_xy_stak(0, drop_ix) Then
                                        local_doing_block = True
                                        ' A nested insert is composed with the outer one: its
                                        ' position is rotated by the outer angle, then scaled and
                                        ' offset, its scales are multiplied, and its angles are
                                        ' added.
                                        If lipoka(0, yy1) = 5 Then
                                            local_doing_block_skip = False
                                            xx3 = lipodixx(yy1)
                                            xcy1x = lipod_xy_stak(0, xx3 + 2)
                                            xcy2x = lipod_xy_stak(1, xx3 + 2)
                                            ' The nested position is rotated about the block
                                            ' origin by converting it to a distance and bearing,
                                            ' adding the outer angle, and converting back. A NaN
                                            ' from a point at the origin is treated as 0.
                                            If minscale <> 0 Then
                                                px1 = xcy1x
                                                py1 = xcy2x
                                                x1 = get_distance_double(0, 0, px1, py1)
                                                If Double.IsNaN(x1) Then x1 = 0
                                                y1 = get_bearingd(0, 0, px1, py1 * -1)
                                                If Double.IsNaN(y1) Then y1 = 0
                                                y1 = y1 + minscale
                                                If y1 >= 360 Then y1 = y1 - 360
                                                If y1 < 0 Then y1 = y1 + 360
                                                get_xy_dub(y1, x1, x1, x1, x1)
                                                If Double.IsNaN(pixel_x) Then pixel_x = 0
                                                If Double.IsNaN(pixel_y) Then pixel_y = 0
                                                px1 = pixel_x
                                                py1 = pixel_y * -1
                                                xcy1x = px1
                                                xcy2x = py1
                                            End If
                                            ' For example, an outer insert at (100, −50) with
                                            ' scale 2 and a nested insert at (10, −5) with scale 1
                                            ' give a combined offset of (120, −60) and a scale of
                                            ' 2.
                                            xcx1x = lipod_xy_stak(0, xx3 + 1)
                                            xcx2x = lipod_xy_stak(1, xx3 + 1)
                                            xcx1x = xcx1x * xcx1
                                            xcx2x = xcx2x * xcx2
                                            xcy1x = xcy1x * xcx1
                                            xcy2x = xcy2x * xcx2
                                            xcy1x = xcy1x + xcy1
                                            xcy2x = xcy2x + xcy2
                                            minscalex = lipod_xy_stak(1, xx3)
                                            minscalex = minscalex * -1 ' minscalex is the angle of the 
                                            ' block reference that is held in the codes scale and rotation instruction.
                                            minscalex = minscalex + minscale
                                            ' The records of the nested block are exploded with
                                            ' the combined transform and the nested insert's
                                            ' layer. Inserts one level deeper are blanked instead
                                            ' of being expanded.
                                            For yy2 = 0 To lipoo_total - 1 ' Do this for every entity in this block
                                                If ent <> yy2 And yy1 <> yy2 Then
                                                    If lipoka(2, yy2) <> -1 Then
                                                        If lipoka(2, yy2) = lipod_xy_stak(0, xx3) Then
                                                            If lipoka(0, yy2) = 5 Then
                                                                lipoka(0, yy2) = 0
                                                            Else
                                                                local_doing_block_skip = True
                                                                process_explode_iten(yy2, xcx1x, xcx2x, xcx3x, minscalex, xcy1x, xcy2x, xcy3x, lipoka(1, yy1))
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                            ' If nothing was exploded from the nested block, the
                                            ' nested insert record is blanked.
                                            If local_doing_block_skip = False Then
                                                lipoka(0, yy1) = 0
                                            End If
                                        Else
                                            ' Direct members are exploded with the outer transform
                                            ' and the layer of the top-level insert.
                                            If process_explode_iten(yy1, xcx1, xcx2, xcx3, minscale, xcy1, xcy2, xcy3, lipoka(1, ent)) = True Then
                                                local_doing_block_point = True
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' The insert record itself is blanked when any explode call reported True,
                        ' or when its block had no members at all.
                        If local_doing_block_point = True Then lipoka(0, ent) = 0
                        If local_doing_block = False Then lipoka(0, ent) = 0
                    End If
                End If
                ' Progress here is measured by record index against lipoo_total, using the same
                ' once-only bands as the read loop.
                If ent > lipoo_total / 4 And ent < lipoo_total / 2 And Not l_25 Then
                    l_25 = True
                    do_message("... 25%")
                End If
                If ent > lipoo_total / 2 And ent < lipoo_total / 1.33 And Not l_50 Then
                    l_50 = True
                    do_message("... 50%")
                End If
                If ent > lipoo_total / 1.33 And ent < lipoo_total And Not l_75 Then
                    l_75 = True
                    do_message("... 75%")
                End If
            Next
            do_message("... 100%")

            ' Every record that belongs to a block definition, including those with owner -2, is
            ' marked kind 0 before remove_empty_pre_conversionn runs. Only the top-level records
            ' and what the explode calls produced are left.
            For ix = 0 To lipoo_total - 1
                If lipoka(2, ix) <> -1 Then
                    lipoka(0, ix) = 0
                End If
            Next
            remove_empty_pre_conversionn()
            do_message(nl & "Checking for Conflicts..." & nl)
            If ellipse_extrusion_reject_count <> 0 Then
                do_message(ellipse_extrusion_reject_count & " Ellipses rejected - bad extrusion values.")
            End If
            If ellipse_extrusion_convert_count <> 0 Then
                do_message(ellipse_extrusion_convert_count & " Ellipses converted - bad extrusion values.")
            End If
            If arc_extrusion_reject_count <> 0 Then
                do_message(arc_extrusion_reject_count & " Arcs rejected - bad extrusion values.")
            End If
            If arc_extrusion_convert_count <> 0 Then
                do_message(arc_extrusion_convert_count & " Arcs converted - bad extrusion values.")
            End If
            If arc_explode_scale_mismatch_count <> 0 Then
                do_message(arc_explode_scale_mismatch_count & " Arcs rejected - XY scale mismatch.")
            End If
            If solid_extrusion_reject_count <> 0 Then
                do_message(solid_extrusion_reject_count & " Solids rejected - bad extrusion values.")
            End If
            If solid_extrusion_convert_count <> 0 Then
                do_message(solid_extrusion_convert_count & " Solids converted - bad extrusion values.")
            End If
            do_message("Processing Layers...")
            ' Layers that no record uses are dropped and the rest are renumbered in their original
            ' order. For example, if layers 0, 1 and 2 exist and only 0 and 2 are used, layer 2
            ' becomes 1 and the total becomes 2. Records that were blanked still count as users.
            ' Because the new index fk never exceeds f, a rewritten index is never matched again
            ' by a later f.
            If total_nlayers > 1 Then
                Dim uk As Integer
                ' Visual Basic array bounds are upper indexes, so these temporary arrays have
                ' total_nlayers + 1 slots.
                Dim tmp_lx(total_nlayers) As Integer
                Dim tmp_ly(total_nlayers) As Integer
                Dim tmp_layrst(total_nlayers) As Boolean
                Dim tmp_layr(total_nlayers) As String
                Dim fk As Short = 0
                For f = 0 To total_nlayers - 1
                    uk = 0
                    For ix = 0 To lipoo_total - 1
                        If lipoka(1, ix) = f Then
                            lipoka(1, ix) = fk
                            uk = uk + 1
                        End If
                    Next
                    If uk <> 0 Then
                        tmp_layrst(fk) = nlayers_stata(f)
                        tmp_layr(fk) = nlayers(f)
                        tmp_lx(fk) = nlayers_cadcol(f)
                        tmp_ly(fk) = nlayers_prgcol(f)
                        fk = fk + 1
                    End If
                Next
                total_nlayers = fk
                For f = 0 To total_nlayers - 1
                    nlayers(f) = tmp_layr(f)
                    nlayers_stata(f) = tmp_layrst(f)
                    nlayers_cadcol(f) = tmp_lx(f)
                    nlayers_prgcol(f) = tmp_ly(f)
                Next
            End If

            ' Success, reached after the tables, the blocks and the layers have all been
            ' processed.
            Return 0
' The error target: the reader is closed if it exists, and -13 is returned whatever stage the
' conversion had reached.
kill_me:
            If sr IsNot Nothing Then sr.Close()
            Return -13

        End Function

    End Class
End Namespace
