' Reads a DXF text file as code/value line pairs and turns its layers, block definitions and
' entities into rows of the form's shared tables: lipoka holds each row's tag, layer and owning
' block, lipodixx the coordinate index returned by send_xyz_ix, and lipodizz the start of any
' send_rsc_izz entries. Nothing is parsed until the header's $ACADVER value has passed a check.
' After that, each entity name picks a handler number, the entity's codes are buffered in
' doing_codes, and the next code 0 runs that handler on the buffer. Once the file is read,
' top-level INSERT rows expand their blocks through process_explode_iten, block-owned rows are
' retired and unused layers are dropped.
Namespace allavex
Partial Public Class dxf_form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' cux is the file path. Returns -1 if the file cannot be opened, and -11 when ENTITIES appears
    ''' before $ACADVER or the pair after $ACADVER is not code 1. Returns -10 for any of the four
    ''' refused version values, -15 when abort_dxf_conv is raised during a progress pause, and 0
    ''' after a full pass. Layer names are taken only from this file's own TABLES section, so
    ''' entities in a file without one find no layer and are skipped.
    ''' </summary>
    Private Function convert_dxfxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx(ByVal cux As String) As Short

        ' abort_dxf_conv is read only after the Application.DoEvents call in the progress step at
        ' the bottom of the loop. Clearing it here keeps a cancel from an earlier run from ending
        ' this one at once.
        abort_dxf_conv = False
        ' These counters feed the summary messages after the block pass. Arcs, ellipses and solids
        ' bump them when chk_210_220_230_codes rejects their extrusion or forces a mirror. A
        ' message is printed only for a counter that is still nonzero at the end.
        arc_explode_scale_mismatch_count = 0
        arc_extrusion_reject_count = 0
        arc_extrusion_convert_count = 0
        ellipse_extrusion_reject_count = 0
        ellipse_extrusion_convert_count = 0
        solid_extrusion_reject_count = 0
        solid_extrusion_convert_count = 0

        ' Each latch makes one progress percentage print only once. They are cleared again before
        ' the block pass reuses them for its own percentages.
        Dim msg1_flaga As Boolean = False
        Dim msg1_flagb As Boolean = False
        Dim msg1_flagc As Boolean = False

        Dim old_layer As Short
        Dim layer_index As Short
        Dim item_index As Integer
        Dim rstax As Short
        Dim arc_y_index As Short

        ' tex_codes lists block names in the order their BLOCK records were accepted. A name's
        ' index becomes the block_idd stamped on its member rows and the block number stored in
        ' each matching INSERT row. The array grows by ten when nearly full.
        Dim tex_codes(9) As String
        Dim total_tex_codes As Short = 0


        load_map_stata = False

        Dim file_linea As String
        Dim file_lineb As String

        Dim count_bytes As Int64 = 0

        total_nlayers = 0
        reset_dxf_countz()
        ' True while the current entity's last code 8 named a layer that is not among the kept
        ' layers. While it is set, the handler is not run at the next code 0.
        Dim object_dispatch As Boolean
        Dim sweep_left As Short
        Dim strt_ang As Short
        Dim end_ang As Short
        Dim cur_ang As Short
        Dim xxxa As Short

        Dim rad1 As Single
        Dim rad2 As Double
        Dim rad3 As Double

        Dim tex_index As Integer
        Dim lc_as_block As Integer

        ' for_check counts the points of a straight run in the polyline splitter, and the emitted
        ' samples in the ellipse handler.
        Dim for_check As Integer = 0
        Dim line_count As Integer = 0
        Dim point_text As Boolean = False

        clr_flags()
        object_dispatch = False

        Dim no_layer_qualifies As Boolean
        Dim flata As Boolean

        ' lc_string becomes 1 once a recognised subclass marker (code 100) has been seen for the
        ' current entity. Codes are buffered only after that point. It returns to 0 at every code
        ' 0, so codes placed before an entity's first recognised marker are never buffered.
        Dim lc_string As Byte = 0
        Dim wv_type As Integer
        Dim closed_flag As Boolean = False
        ' -1 means no polyline handler runs. 1 selects the POLYLINE variant, which drops the
        ' record's own point. 0 selects the LWPOLYLINE variant.
        Dim code_62_control As Short = 0
        Dim lc_wv_count As Integer = 0
        ' Working vertex buffers for the polyline and leader handlers, all indexed alike: x, y,
        ' start width, keep flag and bulge per vertex. They are resized per entity as needed.
        Dim wv_x() As Double = New Double(20) {}
        Dim wv_y() As Double = New Double(20) {}
        Dim wv_sw() As Double = New Double(20) {}
        Dim wv_flg() As Boolean = New Boolean(20) {}
        Dim wv_bulge() As Double = New Double(20) {}
        Dim text_index As Integer

        Dim entities_section As Boolean = False
        Dim block_section As Boolean = False
        Dim tables_section As Boolean = False
        Dim got_a As Boolean
        Dim short_processifier As Short

        Dim line_width As Double = 0
        Dim flag_70_wid As Double = 0

        ' -2 is the owner stamp for anything read before the ENTITIES section sets -1 or before a
        ' BLOCK record assigns its index. The final pass retires every row whose owner is not -1,
        ' so rows stamped -2 never survive.
        block_idd = -2

        ' These are fresh tables for this run. lipoka is (tag, layer, owner) by row. lipodixx and
        ' lipodizz are per-row indices into the coordinate and resource stacks. lipod_xy_stak
        ' holds coordinate pairs in its two columns, and lipod_texti holds the distinct text
        ' strings.
        ReDim lipodixx(100)
        ReDim lipodizz(100)
        ReDim lipod_xy_stak(1, 10)
        ReDim lipod_texti(0)
        ReDim lipoka(2, 100)
        Dim vertex_as_entity As Boolean = False

        ' open_sr is expected to open the shared reader sr on cux. The later early exits close sr
        ' before returning.
        If open_sr(cux, "DXF File") = False Then
            convert_dxfxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx = -1
            Exit Function
        End If
        ' The file's byte size is used only to time the 25/50/75 percent messages.
        Dim file_sizeaa As Int64 = FileLen(cux)

        ' This is the per-entity state. The same assignments are repeated after every code 0, so
        ' each entity starts with no handler, no buffered codes, no layer, no colour, the default
        ' line type scale and the default target.
        short_processifier = 0
        doing_codes_count = 0
        lc_string = 0
        cur_layerr = -1
        cur_colour = -1
        cur_linetype = ""
        cur_linetypescalee = 1
        cur_target = 0

        ' Stays False until the pair after $ACADVER has passed the version check. Until then,
        ' every pair is skipped by the header scan.
        Dim entities_section_beginning_found As Boolean = False
        Dim header_section As Boolean = False

        Dim block_flag As Boolean
        Dim arc_count As Short
        Dim run_type As Short
        ' run_type values: -1 means nothing has been scanned yet, 0 means the scan reached the end
        ' with no bulge, 1 means a bulged segment inside the list, and 2 means a bulge on the last
        ' vertex.
        Dim run_start As Integer
        Dim next_start As Integer

        ' Each pass consumes one group code line and one value line. Peek is checked again between
        ' the two reads, so an odd final line ends the loop instead of reading past the end.
        Do While sr.Peek() >= 0

            file_linea = sr.ReadLine()
            ' count_bytes adds two bytes for each line break. It only drives the progress
            ' percentages, so an inexact total only shifts when they appear.
            count_bytes += Len(file_linea) + 2
            If sr.Peek() < 0 Then
                Exit Do
            End If


            ' Only the value line is trimmed. Code lines go through Val, which skips leading
            ' spaces, so padded codes such as "  0" still compare as numbers.
            file_lineb = Trim(sr.ReadLine())

            count_bytes += Len(file_lineb) + 2

            ' This is the header scan. Until the version has been checked, pairs are inspected
            ' only for $ACADVER and ENTITIES and then skipped by Continue Do, so no section or
            ' entity state changes.
            If entities_section_beginning_found = False Then

                ' header_section is set by the pair naming $ACADVER, so this block inspects the
                ' pair right after it. That pair must be code 1 carrying the version string.
                If header_section Then
                    If Val(file_linea) <> 1 Then
                        sr.Close()
                        convert_dxfxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx = -11
                        Exit Function
                    End If

                    ' Each of these four version values makes the function give up with -10. Any
                    ' other value is accepted.
                    If file_lineb.ToUpper = "AC1006" Then
                        sr.Close()
                        convert_dxfxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx = -10
                        Exit Function
                    End If
                    If file_lineb.ToUpper = "AC1009" Then
                        sr.Close()
                        convert_dxfxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx = -10
                        Exit Function
                    End If

                    If file_lineb.ToUpper = "AC1012" Then
                        sr.Close()
                        convert_dxfxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx = -10
                        Exit Function
                    End If
                    If file_lineb.ToUpper = "AC1014" Then
                        sr.Close()
                        convert_dxfxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx = -10
                        Exit Function
                    End If

                    ' From the next pair on, the main parser runs. The version pair itself still
                    ' reaches Continue Do below and is not parsed further.
                    entities_section_beginning_found = True

                End If


                If Val(file_linea) = 9 And file_lineb.ToUpper = "$ACADVER" Then
                    header_section = True
                End If

                ' Reaching the ENTITIES section before any $ACADVER means the version check never
                ' ran, so the file is refused with -11.
                If Val(file_linea) = 2 And file_lineb.ToUpper = "ENTITIES" Then
                    sr.Close()
                    convert_dxfxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx = -11
                    Exit Function
                End If

                Continue Do

            End If

            ' A VERTEX must not end the POLYLINE being collected. Its code is rewritten to 999999,
            ' so the code-0 branch is skipped and the vertex codes keep joining the polyline's
            ' buffer. vertex_as_entity then makes later code 70 values arrive as 707, which keeps
            ' per-vertex flags apart from the polyline's own flag.
            If Val(file_linea) = 0 And file_lineb.ToUpper = "VERTEX" Then
                file_linea = "999999"
                vertex_as_entity = True
            End If

            ' A code 0 ends the entity whose codes are buffered. The handler chosen when that
            ' entity began runs now. Then the state is reset, and the new entity name picks the
            ' next handler.
            If Val(file_linea) = 0 Then

                ' got_a survives only if all four conditions hold. A handler must have been chosen
                ' and at least one code buffered. The last code 8 must have named a kept layer.
                ' The entity must not carry code 67 with value 1.
                got_a = True

                If short_processifier = 0 Then
                    got_a = False
                End If

                If doing_codes_count = 0 Then
                    got_a = False
                End If

                If object_dispatch Then

                    got_a = False

                End If

                If cur_target = 1 Then

                    got_a = False

                End If


                If got_a = True Then


                    ' LEADER: the first five 10/20 pairs become vertices, each shifted by the
                    ' current block base. Every pair of neighbouring vertices becomes its own
                    ' tag-20 row. For example, three vertices A, B, C give the rows A-B and B-C.
                    If short_processifier = 50 Then

                        point_text = False

                        ' lc_wv_count counts the gathered vertices. The buffers are cut to six
                        ' slots, which is enough because the loop stops once five are stored.
                        lc_wv_count = 0

                        ReDim wv_x(5)
                        ReDim wv_y(5)

                        ReDim wv_flg(5)

                        For doing_count = 0 To doing_codes_count - 1

                            If doing_codes(0, doing_count) = 10 Then
                                x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                x1_flag = True
                            End If
                            If doing_codes(0, doing_count) = 20 Then
                                y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                y1_flag = True
                            End If

                            ' Both halves of a point are needed before it is stored. clr_flags
                            ' then lets the next 10/20 pair start a new vertex.
                            If x1_flag And y1_flag Then
                                If lc_wv_count > 4 Then
                                    Exit For
                                End If
                                wv_flg(lc_wv_count) = True
                                wv_x(lc_wv_count) = x1
                                wv_y(lc_wv_count) = y1
                                lc_wv_count += 1
                                clr_flags()
                            End If
                        Next

                        ' At least two vertices are needed to draw anything.
                        If lc_wv_count > 1 Then
                            point_text = True
                        End If
                        clr_flags()

                        ' Records are written only when check_entity_processing_refused returns
                        ' False. The same test guards every handler below.
                        If point_text AndAlso check_entity_processing_refused(block_idd) = False Then


                            For doing_count = 0 To lc_wv_count - 2

                                x1 = wv_x(doing_count)
                                y1 = wv_y(doing_count)
                                x2 = wv_x((doing_count + 1))
                                y2 = wv_y((doing_count + 1))


                                ' Every handler uses the same row layout. lipoka(0) is the tag,
                                ' (1) the layer index from cur_layerr and (2) the owning block.
                                ' lipodixx keeps the index that send_xyz_ix returns for the first
                                ' pair sent, and later pairs of the row follow it. Y is sent
                                ' negated.
                                lipoka(0, lipoo_total) = 20
                                lipoka(1, lipoo_total) = cur_layerr
                                lipoka(2, lipoo_total) = block_idd
                                lipodixx(lipoo_total) = send_xyz_ix(x1, (y1 * -1))
                                send_xyz_ix(x2, (y2 * -1))

                                ' lipodizz defaults to -1, and resource_index takes a snapshot of
                                ' lipod_rz_stak_total. If any send_rsc_izz call grew that stack,
                                ' the row points at the snapshot and the run is closed with
                                ' send_rsc_izz(-1, 0). Entry 5 carries the colour, which is sent
                                ' only when a 62 code gave one.
                                lipodizz(lipoo_total) = -1
                                resource_index = lipod_rz_stak_total

                                If cur_colour >= 0 Then
                                    send_rsc_izz(5, cur_colour)
                                End If
                                If Not resource_index = lipod_rz_stak_total Then
                                    lipodizz(lipoo_total) = resource_index
                                    send_rsc_izz(-1, 0)
                                End If

                                lipoo_total += 1

                            Next

                        End If


                    End If


                    ' LINE: needs the start 10/20/30 and the end 11/21/31, all shifted by the
                    ' block base. The scan stops as soon as all six are present, so any repeated
                    ' codes after that are ignored.
                    If short_processifier = 1 Then

                        point_text = False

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

                            If x1_flag And x2_flag And y1_flag And y2_flag And z1_flag And z2_flag Then
                                point_text = True
                                Exit For
                            End If

                        Next

                        clr_flags()
                        ' Lines whose ends agree to three decimals are dropped. For example, x
                        ' values 1.0001 and 1.0004 both round to 1.000, so with equal Y and Z the
                        ' line is skipped.
                        If Math.Round(x1, 3) = Math.Round(x2, 3) And Math.Round(y1, 3) = Math.Round(y2, 3) And Math.Round(z1, 3) = Math.Round(z2, 3) Then
                            point_text = False
                        End If

                        If point_text AndAlso check_entity_processing_refused(block_idd) = False Then


                            lipoka(0, lipoo_total) = 20
                            lipoka(1, lipoo_total) = cur_layerr
                            lipoka(2, lipoo_total) = block_idd
                            lipodixx(lipoo_total) = send_xyz_ix(x1, (y1 * -1))
                            send_xyz_ix(x2, (y2 * -1))

                            lipodizz(lipoo_total) = -1
                            resource_index = lipod_rz_stak_total


                            ' Heights are stored only when either end leaves the XY plane, as
                            ' resource entries 0 and 1 for the start and end Z.
                            If Not z1 = 0 Or Not z2 = 0 Then
                                send_rsc_izz(0, z1)
                                send_rsc_izz(1, z2)
                            End If
                            If cur_colour >= 0 Then
                                send_rsc_izz(5, cur_colour)
                            End If

                            If Not resource_index = lipod_rz_stak_total Then
                                lipodizz(lipoo_total) = resource_index
                                send_rsc_izz(-1, 0)
                            End If

                            lipoo_total += 1

                        End If


                    End If


                    ' POLYLINE (value 1) and LWPOLYLINE (value 0) share the vertex gathering
                    ' below. Any other handler leaves -1 and skips it.
                    code_62_control = -1
                    If short_processifier = 8 Then
                        code_62_control = 1
                    End If
                    If short_processifier = 3 Then
                        code_62_control = 0
                    End If




                    If code_62_control >= 0 Then


                        lc_wv_count = 0
                        line_width = 0
                        flag_70_wid = 0
                        wv_type = -1
                        closed_flag = False

                        ' No entity can hold more vertices than it has buffered codes, so resizing
                        ' to doing_codes_count + 50 when the bound is reached keeps every index
                        ' below in range. ReDim drops the old contents, which is harmless because
                        ' everything is refilled from index 0.
                        If wv_x.GetUpperBound(0) <= doing_codes_count Then
                            ReDim wv_x(doing_codes_count + 50)
                            ReDim wv_y(doing_codes_count + 50)

                            ReDim wv_flg(doing_codes_count + 50)
                            ReDim wv_bulge(doing_codes_count + 50)
                            ReDim wv_sw(doing_codes_count + 50)

                        End If

                        For doing_count = 0 To doing_codes_count - 1

                            ' A new 10 starts a vertex, so the bulge (42) and width (43) seen
                            ' since the previous 10 are first stored on the vertex that wv_type
                            ' points at. The bulge is cleared afterwards but the width is not. As
                            ' a result, one 43 value carries over to every later vertex until
                            ' another 43 appears.
                            If doing_codes(0, doing_count) = 10 Then

                                If wv_type >= 0 Then
                                    wv_bulge(wv_type) = flag_70_wid
                                    wv_sw(wv_type) = line_width
                                    flag_70_wid = 0
                                End If

                                x1 = Val(doing_codes(1, doing_count)) - block_id_xx_dps
                                x1_flag = True
                            End If
                            If doing_codes(0, doing_count) = 20 Then
                                y1 = Val(doing_codes(1, doing_count)) - block_id_y_dps
                                y1_flag = True
                            End If
                            ' Any extrusion code (210, 220 or 230) marks the vertex read most
                            ' recently as not kept.
                            If doing_codes(0, doing_count) = 210 Or doing_codes(0, doing_count) = 220 Or doing_codes(0, doing_count) = 230 Then
                                If wv_type >= 0 Then
                                    wv_flg(wv_type) = False
                                End If
                            End If
                            If doing_codes(0, doing_count) = 42 Then
                                flag_70_wid = Val(doing_codes(1, doing_count))
                            End If
                            If doing_codes(0, doing_count) = 43 Then
                                line_width = Val(doing_codes(1, doing_count))
                            End If
                            ' Bit 1 of the entity flag marks a closed polyline.
                            If doing_codes(0, doing_count) = 70 Then
                                If (CInt(Val(doing_codes(1, doing_count))) And 1) = 1 Then
                                    closed_flag = True
                                End If
                            End If

                            ' 707 is a VERTEX's own code 70, renamed during collection. Vertices
                            ' with bit 16 set are not kept.
                            If doing_codes(0, doing_count) = 707 Then
                                If (CInt(Val(doing_codes(1, doing_count))) And 16) = 16 Then
                                    If wv_type >= 0 Then wv_flg(wv_type) = False
                                End If
                            End If


                            ' Vertices are stored with Y already negated, unlike the other
                            ' handlers, which negate Y when sending.
                            If x1_flag And y1_flag Then
                                wv_type = lc_wv_count
                                wv_flg(lc_wv_count) = True
                                wv_x(lc_wv_count) = x1
                                wv_y(lc_wv_count) = (y1 * -1)
                                lc_wv_count += 1
                                clr_flags()
                            End If

                        Next

                        ' The last vertex has no following 10 to commit its bulge and width, so
                        ' they are stored here.
                        If wv_type >= 0 Then
                            wv_bulge(wv_type) = flag_70_wid
                            wv_sw(wv_type) = line_width
                        End If


                        If lc_wv_count > 1 Then

                            ' In a POLYLINE, the first 10/20 pair belongs to the POLYLINE record
                            ' itself rather than to a vertex, so it is not kept.
                            If code_62_control = 1 Then
                                wv_flg(0) = False
                            End If

                            ' Kept vertices are packed to the front in their original order.
                            ' lc_as_block counts them and becomes the new vertex count.
                            lc_as_block = 0

                            For doing_count = 0 To lc_wv_count - 1
                                If wv_flg(doing_count) Then
                                    wv_x(lc_as_block) = wv_x(doing_count)
                                    wv_y(lc_as_block) = wv_y(doing_count)
                                    wv_bulge(lc_as_block) = wv_bulge(doing_count)
                                    wv_sw(lc_as_block) = wv_sw(doing_count)
                                    lc_as_block += 1
                                End If
                            Next

                            lc_wv_count = lc_as_block

                            If lc_wv_count > 1 Then


                                If check_entity_processing_refused(block_idd) = False Then


                                    ' Two vertices with bulge 1 each on a closed polyline form two
                                    ' half circles, i.e. a full ring, so they become one tag-15
                                    ' row. The first pair is half the distance plus and minus half
                                    ' the width. The second pair is the midpoint. For example,
                                    ' vertices (0,0) and (10,0) with width 2 give 6 and 4 around
                                    ' the centre (5,0).
                                    If lc_wv_count = 2 And wv_bulge(0) = 1 And wv_bulge(1) = 1 And closed_flag Then


                                        x2 = get_distance_double(wv_x(0), wv_y(0), wv_x(1), wv_y(1))
                                        x2 = (x2 + wv_sw(0)) / 2
                                        x1 = wv_x(0) + ((wv_x(1) - wv_x(0)) / 2)
                                        y1 = wv_y(0) + ((wv_y(1) - wv_y(0)) / 2)

                                        lipoka(0, lipoo_total) = 15
                                        lipoka(1, lipoo_total) = cur_layerr
                                        lipoka(2, lipoo_total) = block_idd

                                        z2 = get_distance_double(wv_x(0), wv_y(0), wv_x(1), wv_y(1))
                                        z2 = (z2 - wv_sw(0)) / 2

                                        lipodixx(lipoo_total) = send_xyz_ix(x2, z2)
                                        send_xyz_ix(x1, y1)

                                        lipodizz(lipoo_total) = -1
                                        resource_index = lipod_rz_stak_total

                                        If cur_colour >= 0 Then
                                            send_rsc_izz(5, cur_colour)
                                        End If


                                        If Not resource_index = lipod_rz_stak_total Then
                                            lipodizz(lipoo_total) = resource_index
                                            send_rsc_izz(-1, 0)
                                        End If

                                        lipoo_total += 1


                                    Else


                                        ' General case: the vertex list is cut into straight runs
                                        ' and bulged segments. Each pass scans from run_start to
                                        ' the first vertex with a nonzero bulge, and for_check
                                        ' counts the straight vertices passed over. Straight runs
                                        ' become tag-29 rows, and bulged segments go to addanarc
                                        ' with the Y sign restored to the file's orientation.
                                        block_flag = False
                                        arc_count = 0
                                        run_start = 0
                                        next_start = 0
                                        run_start = 0
                                        Do
                                            for_check = 0
                                            run_type = -1

                                            If run_start >= lc_wv_count Then Exit Do
                                            For doing_count = run_start To lc_wv_count - 1
                                                ' A Double used in an If is true when nonzero, so
                                                ' this finds the first vertex whose segment bends.
                                                If wv_bulge(doing_count) Then ' arc
                                                    x1 = wv_x(doing_count)
                                                    y1 = wv_y(doing_count)
                                                    az1 = wv_bulge(doing_count)

                                                    ' A bulge on the last vertex can only bend the
                                                    ' closing segment back to vertex 0; run_type 2
                                                    ' handles that case. Otherwise, run_type 1 records
                                                    ' the arc from this vertex to the next one, and
                                                    ' scanning resumes after it.
                                                    If doing_count >= (lc_wv_count - 1) Then
                                                        run_type = 2
                                                        Exit For
                                                    End If
                                                    run_type = 1
                                                    x2 = wv_x((doing_count + 1))
                                                    y2 = wv_y((doing_count + 1))
                                                    next_start = doing_count + 1
                                                    Exit For
                                                End If
                                                run_type = 0
                                                for_check += 1
                                            Next

                                            If run_type < 0 Then Exit Do

                                            ' Closing-arc case: any straight vertices before it,
                                            ' plus the arc's own start vertex, are emitted as one
                                            ' open polyline. The arc back to vertex 0 is added
                                            ' only if the polyline is closed. Either way, the loop
                                            ' ends here.
                                            If run_type = 2 Then
                                                If for_check > 0 Then
                                                    lipoka(0, lipoo_total) = 29
                                                    lipoka(1, lipoo_total) = cur_layerr
                                                    lipoka(2, lipoo_total) = block_idd

                                                    for_check += 1

                                                    ' The first pair sent is the row's header: the point
                                                    ' count and the closed flag. The points follow it in
                                                    ' order, starting at run_start.
                                                    lipodixx(lipoo_total) = send_xyz_ix(for_check, 0)
                                                    lipodizz(lipoo_total) = -1

                                                    resource_index = lipod_rz_stak_total

                                                    If cur_colour >= 0 Then
                                                        send_rsc_izz(5, cur_colour)
                                                    End If


                                                    If Not resource_index = lipod_rz_stak_total Then
                                                        lipodizz(lipoo_total) = resource_index
                                                        send_rsc_izz(-1, 0)
                                                    End If

                                                    lipoo_total += 1

                                                    For doing_count = 0 To for_check - 1
                                                        send_xyz_ix(wv_x((run_start + doing_count)), wv_y((run_start + doing_count)))
                                                    Next

                                                End If

                                                If closed_flag = False Then Exit Do
                                                If check_entity_processing_refused(block_idd) Then Exit Do
                                                x2 = wv_x(0)
                                                y2 = wv_y(0)
                                                addanarc(x1, (y1 * -1), x2, (y2 * -1), az1)
                                                arc_count += 1

                                                Exit Do

                                            End If

                                            ' Arc case: the straight vertices before the arc form
                                            ' one polyline, with the arc's start vertex added as
                                            ' its last point (hence for_check + 1). Then the arc
                                            ' is added, and scanning resumes at the arc's end
                                            ' vertex, which starts the next run.
                                            If run_type = 1 Then
                                                If for_check Then
                                                    If check_entity_processing_refused(block_idd) = False Then
                                                        for_check += 1

                                                        lipoka(0, lipoo_total) = 29
                                                        lipoka(1, lipoo_total) = cur_layerr
                                                        lipoka(2, lipoo_total) = block_idd
                                                        lipodixx(lipoo_total) = send_xyz_ix(for_check, 0)
                                                        lipodizz(lipoo_total) = -1

                                                        resource_index = lipod_rz_stak_total

                                                        If cur_colour >= 0 Then
                                                            send_rsc_izz(5, cur_colour)
                                                        End If


                                                        If Not resource_index = lipod_rz_stak_total Then
                                                            lipodizz(lipoo_total) = resource_index
                                                            send_rsc_izz(-1, 0)
                                                        End If

                                                        lipoo_total += 1

                                                        For doing_count = 0 To for_check - 1
                                                            send_xyz_ix(wv_x((run_start + doing_count)), wv_y((run_start + doing_count)))
                                                        Next

                                                    End If
                                                End If

                                                If check_entity_processing_refused(block_idd) = False Then
                                                    addanarc(x1, (y1 * -1), x2, (y2 * -1), az1)
                                                    arc_count += 1
                                                End If

                                                ' For example, take open vertices A, B, C, D with a
                                                ' bulge only on B. The first pass emits A-B as a
                                                ' polyline and the arc B-C. The second pass finds no
                                                ' bulge, counts C and D, and ends the loop, leaving
                                                ' C-D for the tail below.
                                                run_start = next_start

                                            End If

                                        Loop Until run_type = 0

                                        ' This handles the tail run left by the last pass. Two or
                                        ' more straight vertices always form a polyline. A single
                                        ' vertex matters only on a closed figure that already has
                                        ' arcs, where it must still be joined back to vertex 0.
                                        ' The tail is skipped after the closing-arc case, which
                                        ' has already emitted its points.
                                        If (for_check > 1 Or (for_check = 1 And closed_flag And arc_count > 0)) And run_type <> 2 Then

                                            lipoka(0, lipoo_total) = 29
                                            lipoka(1, lipoo_total) = cur_layerr
                                            lipoka(2, lipoo_total) = block_idd

                                            block_flag = False
                                            ' Closed with arcs: the polyline cannot be flagged
                                            ' closed because the arcs sit between its ends, so
                                            ' vertex 0 is appended as an extra point (count + 1).
                                            ' Closed without arcs: the header's second value 1
                                            ' marks it closed. Open: the count only, with flag 0.
                                            If closed_flag Then
                                                If arc_count Then
                                                    lipodixx(lipoo_total) = send_xyz_ix((for_check + 1), 0)
                                                    lipodizz(lipoo_total) = -1

                                                    block_flag = True

                                                Else
                                                    lipodixx(lipoo_total) = send_xyz_ix(for_check, 1)
                                                    lipodizz(lipoo_total) = -1
                                                End If

                                            Else

                                                lipodixx(lipoo_total) = send_xyz_ix(for_check, 0)
                                                lipodizz(lipoo_total) = -1
                                            End If

                                            resource_index = lipod_rz_stak_total

                                            If cur_colour >= 0 Then
                                                send_rsc_izz(5, cur_colour)
                                            End If


                                            If Not resource_index = lipod_rz_stak_total Then
                                                lipodizz(lipoo_total) = resource_index
                                                send_rsc_izz(-1, 0)
                                            End If

                                            lipoo_total += 1

                                            For doing_count = 0 To for_check - 1
                                                send_xyz_ix(wv_x((run_start + doing_count)), wv_y((run_start + doing_count)))
                                            Next

                                            ' For example, a closed figure whose last arc ends on
                                            ' the final vertex leaves one straight vertex. With
                                            ' vertex 0 appended, that vertex becomes the closing
                                            ' line.
                                            If block_flag Then
                                                send_xyz_ix(wv_x(0), wv_y(0))
                                            End If

                                        End If

                                    End If

                                End If

                            End If

                        End If

                        clr_flags()

                    End If


                    ' 3DFACE: corners 1 and 2 come from 10/20 and 11/21, corner 3 from 12/22 into
                    ' z1/z2, and corner 4 from 13/23 into az1/az2, all shifted by the block base.
                    ' Z values are not read. Each edge becomes its own tag-20 row with no colour
                    ' resources.
                    If short_processifier = 16 Then


                        point_text = False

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

                        If x1_flag And x2_flag And y1_flag And y2_flag And z1_flag And z2_flag And az1_flag And az2_flaga Then
                            point_text = True
                            ' chk_210_220_230_codes decides on the extrusion. A result below zero
                            ' drops the face. A result above zero mirrors it by negating every
                            ' corner's X.
                            rstax = chk_210_220_230_codes()
                            If rstax < 0 Then
                                point_text = False
                            End If
                            If rstax > 0 Then
                                x1 *= -1
                                x2 *= -1
                                z1 *= -1
                                az1 *= -1
                            End If

                        End If

                        clr_flags()
                        If x1 = x2 And y1 = y2 And z1 = z2 Then
                            point_text = False
                        End If

                        If point_text Then
                            ' point_text is reused as a triangle flag. A fourth corner equal to
                            ' the third gives the edges 1-2, 2-3 and 3-1. Otherwise, the quad's
                            ' edges 1-2, 2-3, 3-4 and 4-1 are written.
                            If Not (z1 = az1 And z2 = az2) Then
                                point_text = False
                            End If

                            If check_entity_processing_refused(block_idd) = False Then


                                lipoka(0, lipoo_total) = 20
                                lipoka(1, lipoo_total) = cur_layerr
                                lipoka(2, lipoo_total) = block_idd
                                lipodizz(lipoo_total) = -1
                                lipodixx(lipoo_total) = send_xyz_ix(x1, y1 * -1)
                                send_xyz_ix(x2, y2 * -1)
                                lipoo_total += 1

                                lipoka(0, lipoo_total) = 20
                                lipoka(1, lipoo_total) = cur_layerr
                                lipoka(2, lipoo_total) = block_idd
                                lipodizz(lipoo_total) = -1
                                lipodixx(lipoo_total) = send_xyz_ix(x2, y2 * -1)
                                send_xyz_ix(z1, z2 * -1)
                                lipoo_total += 1

                                If point_text Then
                                    lipoka(0, lipoo_total) = 20
                                    lipoka(1, lipoo_total) = cur_layerr
                                    lipoka(2, lipoo_total) = block_idd
                                    lipodizz(lipoo_total) = -1
                                    lipodixx(lipoo_total) = send_xyz_ix(z1, z2 * -1)
                                    send_xyz_ix(x1, y1 * -1)
                                    lipoo_total += 1
                                Else
                                    lipoka(0, lipoo_total) = 20
                                    lipoka(1, lipoo_total) = cur_layerr
                                    lipoka(2, lipoo_total) = block_idd
                                    lipodizz(lipoo_total) = -1
                                    lipodixx(lipoo_total) = send_xyz_ix(z1, z2 * -1)
                                    send_xyz_ix(az1, az2 * -1)
                                    lipoo_total += 1

                                    lipoka(0, lipoo_total) = 20
                                    lipoka(1, lipoo_total) = cur_layerr
                                    lipoka(2, lipoo_total) = block_idd
                                    lipodizz(lipoo_total) = -1
                                    lipodixx(lipoo_total) = send_xyz_ix(az1, az2 * -1)
                                    send_xyz_ix(x1, y1 * -1)
                                    lipoo_total += 1

                                End If

                            End If

                        End If

                    End If

                    ' SOLID: uses the same corner codes and extrusion handling as 3DFACE. Its rows
                    ' are tag-33 triangles that carry colour, and the counters record rejected and
                    ' mirrored solids.
                    If short_processifier = 15 Then


                        point_text = False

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

                        If x1_flag And x2_flag And y1_flag And y2_flag And z1_flag And z2_flag And az1_flag And az2_flaga Then
                            point_text = True
                            rstax = chk_210_220_230_codes()
                            If rstax < 0 Then
                                solid_extrusion_reject_count += 1
                                point_text = False
                            End If
                            If rstax > 0 Then
                                x1 *= -1
                                x2 *= -1
                                z1 *= -1
                                az1 *= -1

                                solid_extrusion_convert_count += 1

                            End If

                        End If

                        clr_flags()
                        If x1 = x2 And y1 = y2 And z1 = z2 Then
                            point_text = False
                        End If

                        If point_text Then

                            ' A fourth corner equal to the third leaves a single triangle 1-2-3.
                            ' Otherwise, a second triangle 2-3-4 is added. For example, corners
                            ' (0,0), (1,0), (0,1), (1,1) give the triangles (0,0),(1,0),(0,1) and
                            ' (1,0),(0,1),(1,1).
                            If Not (z1 = az1 And z2 = az2) Then
                                point_text = False
                            End If

                            If check_entity_processing_refused(block_idd) = False Then


                                lipoka(0, lipoo_total) = 33
                                lipoka(1, lipoo_total) = cur_layerr
                                lipoka(2, lipoo_total) = block_idd
                                lipodizz(lipoo_total) = -1
                                lipodixx(lipoo_total) = send_xyz_ix(x1, y1 * -1)
                                send_xyz_ix(x2, y2 * -1)
                                send_xyz_ix(z1, z2 * -1)

                                resource_index = lipod_rz_stak_total

                                If cur_colour >= 0 Then
                                    send_rsc_izz(5, cur_colour)
                                End If

                                If Not resource_index = lipod_rz_stak_total Then
                                    lipodizz(lipoo_total) = resource_index
                                    send_rsc_izz(-1, 0)
                                End If

                                lipoo_total += 1

                                If Not point_text Then


                                    lipoka(0, lipoo_total) = 33
                                    lipoka(1, lipoo_total) = cur_layerr
                                    lipoka(2, lipoo_total) = block_idd
                                    lipodizz(lipoo_total) = -1
                                    lipodixx(lipoo_total) = send_xyz_ix(x2, y2 * -1)
                                    send_xyz_ix(z1, z2 * -1)
                                    send_xyz_ix(az1, az2 * -1)

                                    resource_index = lipod_rz_stak_total

                                    If cur_colour >= 0 Then
                                        send_rsc_izz(5, cur_colour)
                                    End If

                                    If Not resource_index = lipod_rz_stak_total Then
                                        lipodizz(lipoo_total) = resource_index
                                        send_rsc_izz(-1, 0)
                                    End If

                                    lipoo_total += 1

                                End If

                            End If

                        End If

                    End If

                    ' ELLIPSE: 10/20/30 is the centre (block-shifted). 11/21 is the major-axis end
                    ' relative to the centre (not shifted). 40 is the axis ratio and 41/42 are the
                    ' start and end parameters. Any nonzero result from chk_210_220_230_codes
                    ' rejects the ellipse and counts it.
                    If short_processifier = 20 Then

                        point_text = False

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

                        If x1_flag And x2_flag And y1_flag And z1_flag And y2_flag And az1_flag And az2_flaga And az3_flag Then
                            point_text = True

                            rstax = chk_210_220_230_codes()

                            If rstax < 0 Then
                                ellipse_extrusion_reject_count += 1
                                point_text = False
                            End If
                            If rstax > 0 Then
                                ellipse_extrusion_reject_count += 1
                                point_text = False
                            End If
                        End If
                        clr_flags()

                        If point_text Then

                            ' Centre Y is negated for output. az3 becomes the sweep (end minus
                            ' start), and both values are divided by one_degree into the degree
                            ' units used by the 360 wrap and the 10-step loop. Both are then
                            ' assigned to Short angles, which rounds them.
                            y1 *= -1
                            az3 -= az2
                            az2 /= one_degree
                            az3 /= one_degree

                            If az2 < 0 Then
                                az2 += 360
                            End If
                            If az3 < 0 Then
                                az3 += 360
                            End If

                            strt_ang = az2
                            end_ang = az3
                            ' rad1 is the major axis bearing, rad2 its length (the major radius),
                            ' and rad3 the minor radius from the ratio. For example, a major end
                            ' of (4,0) and a ratio of 0.5 give rad2 4 and rad3 2.
                            rad1 = get_bearingd(0, 0, x2, y2)
                            rad2 = get_dist(x2, y2)
                            rad3 = rad2 * az1
                            ' The ratio is kept as whole thousandths, so 0.995 becomes 995. From
                            ' 990 up, with a sweep over 355 degrees, the ellipse is written as a
                            ' tag-10 circle row of radius rad2 about the centre instead of being
                            ' sampled.
                            az1 = Int(az1 * 1000)
                            flata = False
                            If az1 >= 990 AndAlso az3 > 355 Then
                                If check_entity_processing_refused(block_idd) = False Then
                                    lipoka(0, lipoo_total) = 10
                                    lipoka(1, lipoo_total) = cur_layerr
                                    lipoka(2, lipoo_total) = block_idd
                                    lipodixx(lipoo_total) = send_xyz_ix(get_dist(x2, y2), 0)
                                    send_xyz_ix(x1, y1)

                                    lipodizz(lipoo_total) = -1
                                    resource_index = lipod_rz_stak_total


                                    If cur_colour >= 0 Then
                                        send_rsc_izz(5, cur_colour)
                                    End If

                                    If Not resource_index = lipod_rz_stak_total Then
                                        lipodizz(lipoo_total) = resource_index
                                        send_rsc_izz(-1, 0)
                                    End If

                                    lipoo_total += 1

                                End If

                                flata = True

                            End If

                            If flata = False Then

                                ' chk_array sizes xya_plot_array for 360 samples, and each slot is
                                ' set to -1 before sampling.
                                chk_array("xya_redim", 359, -1, True)
                                For rstax = 0 To 359
                                    xya_plot_array(0, rstax) = -1
                                    xya_plot_array(1, rstax) = -1
                                Next
                                arc_y_index = 0
                                cur_ang = strt_ang
                                sweep_left = end_ang
                                ' Samples are taken every 10 degrees from the start angle, and
                                ' sweep_left counts down what remains. When it drops below zero by
                                ' less than 10, one more sample is taken exactly at start + sweep,
                                ' and then the loop stops. For example, start 0 with sweep 25
                                ' samples 0, 10, 20 and 25 (four points). Sweep 20 samples only 0,
                                ' 10 and 20, since it reaches exactly -10.
                                For rstax = strt_ang To strt_ang + 359

                                    ' xxxa converts the running angle with 360 - angle + 90, minus
                                    ' 360 once if it reaches 360. get_xy_dub then turns it into an
                                    ' offset in pixel_x and pixel_y from the two radii, and Y is
                                    ' negated when stored.
                                    xxxa = 360 - cur_ang + 90
                                    If xxxa >= 360 Then xxxa -= 360

                                    get_xy_dub(xxxa, rad3, rad3, rad2, rad2)
                                    xya_plot_array(0, arc_y_index) = pixel_x
                                    xya_plot_array(1, arc_y_index) = pixel_y * -1
                                    arc_y_index += 1

                                    sweep_left -= 10
                                    cur_ang += 10
                                    If sweep_left < 0 Then
                                        If sweep_left > -10 Then

                                            cur_ang = strt_ang + end_ang

                                            xxxa = 360 - cur_ang + 90
                                            If xxxa >= 360 Then xxxa -= 360

                                            get_xy_dub(xxxa, rad3, rad3, rad2, rad2)

                                            xya_plot_array(0, arc_y_index) = pixel_x
                                            xya_plot_array(1, arc_y_index) = pixel_y * -1
                                            arc_y_index += 1
                                        End If
                                        Exit For
                                    End If
                                Next


                                ' pixel_x is reused to pass the major axis bearing to
                                ' update_array, converted the same way as the samples and wrapped
                                ' into 0..359. This happens before the stored samples are read
                                ' back below.
                                pixel_x = 360 - rad1 + 90
                                If pixel_x < 0 Then pixel_x += 360
                                If pixel_x >= 360 Then pixel_x -= 360
                                update_array(pixel_x)

                                ' The header pair is sent as (0, 0) first to reserve the row's
                                ' index. The samples are then sent added to the centre. Finally,
                                ' the header in lipod_xy_stak is overwritten with the real point
                                ' count and closed flag 0.
                                If arc_y_index > 1 AndAlso check_entity_processing_refused(block_idd) = False Then
                                    for_check = 0
                                    lipodixx(lipoo_total) = send_xyz_ix(0, 0)
                                    For rstax = 0 To arc_y_index - 1
                                        send_xyz_ix(x1 + xya_plot_array(0, rstax), y1 + xya_plot_array(1, rstax))
                                        for_check += 1
                                    Next

                                    lipoka(0, lipoo_total) = 29
                                    lipoka(1, lipoo_total) = cur_layerr
                                    lipoka(2, lipoo_total) = block_idd

                                    lipod_xy_stak(0, lipodixx(lipoo_total)) = for_check
                                    lipod_xy_stak(1, lipodixx(lipoo_total)) = 0

                                    lipodizz(lipoo_total) = -1
                                    resource_index = lipod_rz_stak_total

                                    If cur_colour >= 0 Then
                                        send_rsc_izz(5, cur_colour)
                                    End If

                                    If Not resource_index = lipod_rz_stak_total Then
                                        lipodizz(lipoo_total) = resource_index
                                        send_rsc_izz(-1, 0)
                                    End If

                                    lipoo_total += 1


                                End If

                            End If

                        End If

                    End If


                    ' TEXT (40), MTEXT (41) and ATTRIB (42): 10/20/30 is the insertion point
                    ' (block-shifted), 40 the height, 50 the rotation and code 1 the string.
                    ' ATTRIB also reads its 70 flags. An empty string stops the scan, and the
                    ' position, text and height are all required.
                    If short_processifier = 40 Or short_processifier = 41 Or short_processifier = 42 Then

                        point_text = False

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
                            If short_processifier = 42 Then

                                If doing_codes(0, doing_count) = 70 Then

                                    z2 = Val(doing_codes(1, doing_count))
                                    z2_flag = True

                                End If

                            End If

                            If doing_codes(0, doing_count) = 1 Then
                                If Trim(doing_codes(1, doing_count)) = "" Then Exit For
                                x1_textflag = True
                                x1_text = Trim(doing_codes(1, doing_count))
                            End If

                        Next

                        If x1_flag And x1_textflag And z1_flag And x2_flag And y1_flag Then
                            point_text = True
                        End If

                        If point_text = False Then
                            clr_flags()
                        ElseIf check_entity_processing_refused(block_idd) = False Then

                            ' strip_mtext is applied to every kind of text, and the result is
                            ' trimmed again. An ATTRIB whose flag value rounds to an odd number
                            ' gets an empty string and is not written.
                            x1_text = Trim(strip_mtext(x1_text))

                            If short_processifier = 42 Then
                                If z2_flag = True Then
                                    If Math.Round(z2) And 1 Then
                                        x1_text = ""
                                    End If
                                End If
                            End If

                            If x1_text <> "" Then

                                lipoka(0, lipoo_total) = 63
                                lipoka(1, lipoo_total) = cur_layerr
                                lipoka(2, lipoo_total) = block_idd

                                ' z2 is reused as the string's index in lipod_texti. Equal strings
                                ' share one entry, found by a linear search, and a new string is
                                ' appended after chk_array makes room.
                                z2 = -1
                                If lipoo_text_total Then
                                    For text_index = 0 To lipoo_text_total - 1
                                        If lipod_texti(text_index) = x1_text Then
                                            z2 = text_index
                                            Exit For
                                        End If

                                    Next
                                End If

                                If z2 < 0 Then
                                    chk_array("lipodk_text", 50, 1, False)
                                    lipod_texti(lipoo_text_total) = x1_text
                                    z2 = lipoo_text_total
                                    lipoo_text_total += 1
                                End If

                                ' Shared fields keep values from earlier entities, so a missing
                                ' rotation must be forced to 0 here.
                                If y2_flag = False Then y2 = 0

                                lipodizz(lipoo_total) = -1
                                resource_index = lipod_rz_stak_total

                                If cur_colour >= 0 Then
                                    send_rsc_izz(5, cur_colour)
                                End If

                                If Not resource_index = lipod_rz_stak_total Then
                                    lipodizz(lipoo_total) = resource_index
                                    send_rsc_izz(-1, 0)
                                End If

                                ' The row is three pairs: (height, rotation), (text index, 0) and
                                ' (x, -y).
                                lipodixx(lipoo_total) = send_xyz_ix(x2, y2)
                                send_xyz_ix(z2, 0)
                                send_xyz_ix(x1, y1 * -1)
                                lipoo_total += 1

                            End If
                        End If

                        clr_flags()

                    End If

                    ' CIRCLE: reads the centre 10/20/30 (block-shifted) and radius 40, and the
                    ' scan stops once all four are seen. A zero radius drops the circle. The row
                    ' is tag 10 with (radius, 0) followed by the centre, and a nonzero Z goes out
                    ' as resource entry 0.
                    If short_processifier = 2 Then

                        point_text = False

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
                            If x1_flag And x2_flag And z1_flag And y1_flag Then
                                point_text = True
                                Exit For
                            End If
                        Next

                        If x2 = 0 Then
                            point_text = False
                        End If

                        clr_flags()
                        If point_text Then
                            If check_entity_processing_refused(block_idd) = False Then

                                lipoka(0, lipoo_total) = 10
                                lipoka(1, lipoo_total) = cur_layerr
                                lipoka(2, lipoo_total) = block_idd
                                lipodixx(lipoo_total) = send_xyz_ix(x2, 0)
                                send_xyz_ix(x1, y1 * -1)

                                lipodizz(lipoo_total) = -1
                                resource_index = lipod_rz_stak_total

                                If Not z1 = 0 Then
                                    send_rsc_izz(0, z1)
                                End If
                                If cur_colour >= 0 Then
                                    send_rsc_izz(5, cur_colour)
                                End If

                                If Not resource_index = lipod_rz_stak_total Then
                                    lipodizz(lipoo_total) = resource_index
                                    send_rsc_izz(-1, 0)
                                End If

                                lipoo_total += 1

                            End If
                        End If
                    End If

                    ' LAYER table record: reads the 70 flags and the 2 name. x2 takes cur_colour
                    ' from the record's 62 code, which stays below zero when that code is missing,
                    ' zero or negative.
                    If short_processifier = 7 Then

                        For doing_count = 0 To doing_codes_count - 1

                            If doing_codes(0, doing_count) = 70 Then
                                x1 = Val(doing_codes(1, doing_count))
                                x1_flag = True
                            End If

                            If doing_codes(0, doing_count) = 2 Then
                                xti = doing_codes(1, doing_count)
                                xti_flag = True
                            End If

                            If x1_flag And xti_flag Then
                                point_text = True
                                Exit For
                            End If

                        Next

                        clr_flags()
                        If point_text Then

                            x2 = cur_colour
                            no_layer_qualifies = False

                            ' A layer with no usable colour or with bit 1 of its flags set is not
                            ' stored. Entities naming such a layer then set object_dispatch and
                            ' are skipped.
                            If x2 < 0 Then
                                no_layer_qualifies = True
                            End If

                            If CLng(x1) And 1 Then
                                no_layer_qualifies = True
                            End If


                            If no_layer_qualifies = False Then

                                ' Kept layers are stored upper-cased, with the file colour and the
                                ' colour get_col_from_cad maps it to. A layer's position in
                                ' nlayers is the index that entity rows carry.
                                chk_array("dxf_layers", 5, 1, False)
                                nlayers_stata(total_nlayers) = True
                                nlayers(total_nlayers) = xti.ToUpper
                                nlayers_cadcol(total_nlayers) = CInt(x2)
                                nlayers_prgcol(total_nlayers) = get_col_from_cad(CInt(x2))
                                total_nlayers += 1

                            End If


                        End If

                    End If


                    ' INSERT: reads the 10/20/30 insertion point (shifted by the block base inside
                    ' a block), the 41/42/43 scales, the 50 rotation and the 2 block name,
                    ' upper-cased. A row is written only when the name matches a block already
                    ' accepted into tex_codes, and its position there becomes the row's block
                    ' number.
                    If short_processifier = 25 Then

                        point_text = False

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

                        If x1_flag And y1_flag And z1_flag And bt_flag Then
                            point_text = True
                        End If

                        If point_text Then

                            If az3_flag Then
                                clr_flags()
                            ElseIf total_tex_codes Then

                                For tex_index = 0 To total_tex_codes - 1

                                    If bti = tex_codes(tex_index) Then

                                        If check_entity_processing_refused(block_idd) Then Exit For

                                        lipoka(0, lipoo_total) = 5
                                        lipoka(1, lipoo_total) = cur_layerr
                                        lipoka(2, lipoo_total) = block_idd

                                        ' Unset scales default to 1 and an unset rotation to 0,
                                        ' because these shared fields may still hold another
                                        ' entity's values.
                                        If x2_flag = False Then x2 = 1
                                        If y2_flag = False Then y2 = 1
                                        If z2_flag = False Then z2 = 1
                                        If az1_flag = False Then az1 = 0

                                        lipodizz(lipoo_total) = -1
                                        resource_index = lipod_rz_stak_total

                                        If Not z1 = 0 Then
                                            send_rsc_izz(0, z1)
                                        End If

                                        If cur_colour >= 0 Then
                                            send_rsc_izz(5, cur_colour)
                                        End If


                                        If Not resource_index = lipod_rz_stak_total Then
                                            lipodizz(lipoo_total) = resource_index
                                            send_rsc_izz(-1, 0)
                                        End If


                                        ' The row is three pairs: (block number, rotation), (x
                                        ' scale, y scale) and (x, -y). The block pass below reads
                                        ' them back at lipodixx, +1 and +2.
                                        lipodixx(lipoo_total) = send_xyz_ix(tex_index, az1)
                                        send_xyz_ix(x2, y2)
                                        send_xyz_ix(x1, y1 * -1)

                                        lipoo_total += 1
                                        Exit For


                                    End If

                                Next

                            End If


                        End If

                        clr_flags()
                    End If


                    ' BLOCK: reads the 2 name and the 10/20/30 base point without any shift, since
                    ' this point is the shift itself. Names starting with * and empty names are
                    ' ignored, which leaves block_idd at -2 so their contents are retired at the
                    ' end.
                    If short_processifier = 9 Then

                        point_text = False

                        For doing_count = 0 To doing_codes_count - 1

                            If doing_codes(0, doing_count) = 2 Then
                                bti = doing_codes(1, doing_count).ToUpper
                                bt_flag = True
                            End If
                            If doing_codes(0, doing_count) = 10 Then
                                x1 = Val(doing_codes(1, doing_count))
                                x1_flag = True
                            End If
                            If doing_codes(0, doing_count) = 20 Then
                                y1 = Val(doing_codes(1, doing_count))
                                y1_flag = True
                            End If
                            If doing_codes(0, doing_count) = 30 Then
                                z1 = Val(doing_codes(1, doing_count))
                                z1_flag = True
                            End If
                            If x1_flag And y1_flag And z1_flag And bt_flag Then
                                point_text = True
                                Exit For
                            End If

                        Next

                        clr_flags()
                        If point_text Then
                            If Mid(bti, 1, 1) = "*" Then point_text = False
                            If bti = "" Then point_text = False
                        End If

                        If point_text Then


                            ' Member coordinates are stored relative to this base until ENDBLK or
                            ' ENDSEC resets it to zero. block_idd becomes the name's index in
                            ' tex_codes.
                            block_id_xx_dps = x1
                            block_id_y_dps = y1
                            block_id_z_dps = z1

                            block_idd = total_tex_codes

                            ' tex_codes grows by ten when fewer than two free slots remain, which
                            ' keeps the write below in range.
                            If tex_codes.GetUpperBound(0) - 1 <= total_tex_codes Then
                                ReDim Preserve tex_codes(total_tex_codes + 10)
                            End If

                            tex_codes(total_tex_codes) = bti

                            total_tex_codes += 1


                        End If

                    End If


                    ' POINT: writes a single tag-30 row at 10/20 (block-shifted), with Z as
                    ' resource entry 0 when nonzero. Here the resource entries are pushed before
                    ' the coordinate.
                    If short_processifier = 5 Then

                        point_text = False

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
                            If x1_flag And y1_flag And z1_flag Then
                                point_text = True
                                Exit For
                            End If
                        Next

                        clr_flags()
                        If point_text Then
                            If check_entity_processing_refused(block_idd) = False Then

                                lipodizz(lipoo_total) = -1
                                resource_index = lipod_rz_stak_total

                                If Not z1 = 0 Then
                                    send_rsc_izz(0, z1)
                                End If
                                If cur_colour >= 0 Then
                                    send_rsc_izz(5, cur_colour)
                                End If

                                If Not resource_index = lipod_rz_stak_total Then
                                    lipodizz(lipoo_total) = resource_index
                                    send_rsc_izz(-1, 0)
                                End If

                                lipodixx(lipoo_total) = send_xyz_ix(x1, y1 * -1)
                                lipoka(0, lipoo_total) = 30
                                lipoka(1, lipoo_total) = cur_layerr
                                lipoka(2, lipoo_total) = block_idd

                                lipoo_total += 1

                            End If
                        End If
                    End If

                    ' ARC: reads the centre 10/20/30 (block-shifted), the radius 40 and the start
                    ' and end angles 50/51. Arcs with a rejected extrusion are counted and
                    ' dropped.
                    If short_processifier = 4 Then

                        point_text = False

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

                        If x1_flag And x2_flag And y1_flag And z1_flag And y2_flag And az1_flag Then
                            point_text = True

                            rstax = chk_210_220_230_codes()

                            If rstax < 0 Then
                                arc_extrusion_reject_count += 1
                                point_text = False
                            End If
                            ' A mirrored arc negates its centre X and maps each angle a to 180 -
                            ' a, wrapped into range. Mirroring reverses direction, so start and
                            ' end are swapped. For example, 30 to 90 maps to 150 and 90, which is
                            ' swapped to 90 to 150.
                            If rstax > 0 Then
                                x1 *= -1
                                arc_extrusion_convert_count += 1

                                y2 = 180 - y2
                                az1 = 180 - az1

                                If y2 < 0 Then
                                    y2 += 360
                                End If
                                If az1 < 0 Then
                                    az1 += 360
                                End If

                                xx1 = y2
                                y2 = az1
                                az1 = xx1
                            End If
                        End If

                        clr_flags()
                        If point_text Then
                            If check_entity_processing_refused(block_idd) = False Then

                                lipoka(0, lipoo_total) = 77

                                lipoka(1, lipoo_total) = cur_layerr
                                lipoka(2, lipoo_total) = block_idd
                                lipodizz(lipoo_total) = -1

                                ' The tag-77 row is (radius, 0), then (start, end), then the
                                ' centre.
                                lipodixx(lipoo_total) = send_xyz_ix(x2, 0)
                                send_xyz_ix(y2, az1)
                                send_xyz_ix(x1, y1 * -1)

                                resource_index = lipod_rz_stak_total

                                If Not z1 = 0 Then
                                    send_rsc_izz(0, z1)
                                End If
                                If cur_colour >= 0 Then
                                    send_rsc_izz(5, cur_colour)
                                End If

                                If Not resource_index = lipod_rz_stak_total Then
                                    lipodizz(lipoo_total) = resource_index
                                    send_rsc_izz(-1, 0)
                                End If

                                lipoo_total += 1

                            End If


                        End If

                    End If

                End If


                ' This per-entity reset runs on every code 0, whether or not a handler ran.
                short_processifier = 0
                doing_codes_count = 0
                lc_string = 0
                cur_layerr = -1
                cur_colour = -1
                cur_linetype = ""
                cur_linetypescalee = 1
                cur_target = 0

                ' ENDSEC closes the current section. Ending ENTITIES ends reading altogether.
                ' Ending BLOCKS also clears the base offsets, so later coordinates are absolute.
                If entities_section And file_lineb.ToUpper = "ENDSEC" Then
                    Exit Do
                End If
                If tables_section And file_lineb.ToUpper = "ENDSEC" Then
                    tables_section = False
                    vertex_as_entity = False
                End If
                If block_section And file_lineb.ToUpper = "ENDSEC" Then
                    block_section = False
                    vertex_as_entity = False
                    block_id_xx_dps = 0
                    block_id_y_dps = 0
                    block_id_z_dps = 0
                End If

                ' The name after code 0 picks the handler that the next code 0 will run, and only
                ' in the sections where that name is handled.
                If tables_section Then
                    If file_lineb.ToUpper = "LAYER" Then
                        short_processifier = 7
                    End If
                End If

                ' BLOCK resets the owner to -2 until its record is accepted. ENDBLK sets -1, so
                ' anything after the block counts as top level. Both clear the base offsets.
                If block_section Then
                    If file_lineb.ToUpper = "BLOCK" Then
                        block_idd = -2
                        short_processifier = 9
                        blocki_active = True
                        vertex_as_entity = False
                        block_id_xx_dps = 0
                        block_id_y_dps = 0
                        block_id_z_dps = 0
                    End If
                    If file_lineb.ToUpper = "ENDBLK" Then
                        block_id_xx_dps = 0
                        block_id_y_dps = 0
                        block_id_z_dps = 0
                        blocki_active = False
                        block_idd = -1
                        vertex_as_entity = False
                    End If
                End If

                ' Entity names map to handler numbers in both ENTITIES and BLOCKS. Each one clears
                ' vertex_as_entity, so a following entity's code 70 is not taken for a vertex
                ' flag.
                If entities_section Or block_section Then

                    If file_lineb.ToUpper = "INSERT" Then
                        short_processifier = 25
                        vertex_as_entity = False
                    End If

                    If file_lineb.ToUpper = "CIRCLE" Then
                        short_processifier = 2
                        vertex_as_entity = False
                    End If

                    If file_lineb.ToUpper = "ELLIPSE" Then
                        short_processifier = 20
                        vertex_as_entity = False
                    End If
                    If file_lineb.ToUpper = "ARC" Then
                        short_processifier = 4
                        vertex_as_entity = False
                    End If

                    If file_lineb.ToUpper = "LINE" Then
                        short_processifier = 1
                        vertex_as_entity = False
                    End If

                    If file_lineb.ToUpper = "SPLINE" Then
                        short_processifier = 17
                        vertex_as_entity = False
                    End If

                    If file_lineb.ToUpper = "SOLID" Then
                        short_processifier = 15
                        vertex_as_entity = False
                    End If

                    If file_lineb.ToUpper = "3DFACE" Then
                        short_processifier = 16
                        vertex_as_entity = False
                    End If

                    If file_lineb.ToUpper = "LWPOLYLINE" Then
                        short_processifier = 3
                        vertex_as_entity = False
                    End If

                    If file_lineb.ToUpper = "POLYLINE" Then
                        short_processifier = 8
                        vertex_as_entity = False
                    End If

                    If file_lineb.ToUpper = "POINT" Then
                        short_processifier = 5
                        vertex_as_entity = False
                    End If

                    If file_lineb.ToUpper = "TEXT" Then
                        short_processifier = 40
                        vertex_as_entity = False
                    End If

                    If file_lineb.ToUpper = "MTEXT" Then
                        short_processifier = 41
                        vertex_as_entity = False
                    End If

                    If file_lineb.ToUpper = "ATTRIB" Then
                        short_processifier = 42
                        vertex_as_entity = False
                    End If

                    If file_lineb.ToUpper = "LEADER" Then
                        short_processifier = 50
                        vertex_as_entity = False
                    End If


                End If


            End If

            ' Code 2 pairs name the sections, and ENTITIES also sets the owner stamp to -1 (top
            ' level). Code 2 values inside entities, such as block names, pass through here too
            ' but match none of these words.
            If Val(file_linea) = 2 Then
                If file_lineb.ToUpper = "ENTITIES" Then
                    entities_section = True
                    block_idd = -1
                End If
                If file_lineb.ToUpper = "TABLES" Then
                    tables_section = True
                End If
                If file_lineb.ToUpper = "BLOCKS" Then
                    block_section = True
                End If

            End If

            ' Buffering happens only after a recognised subclass marker and inside a known
            ' section. Codes 67, 8, 62, 6 and 48 go to the current-entity fields instead of the
            ' buffer, and 100 markers are never buffered.
            If lc_string = 1 AndAlso (entities_section Or tables_section Or block_section) Then
                If Val(file_linea) = 67 Then
                    cur_target = Val(file_lineb)
                    If cur_target <> 1 Then cur_target = 0
                ElseIf Val(file_linea) = 8 Then
                    object_dispatch = False
                    cur_layerr = -1

                    ' The layer lookup compares the upper-cased name with the kept layers. No
                    ' match sets object_dispatch, which stops the handler from running at the next
                    ' code 0.
                    If total_nlayers > 0 Then
                        For layer_index = 0 To total_nlayers - 1
                            If file_lineb.ToUpper = nlayers(layer_index) Then
                                cur_layerr = layer_index
                                Exit For
                            End If
                        Next
                    End If

                    If cur_layerr = -1 Then object_dispatch = True

                Else

                    If Val(file_linea) = 70 And vertex_as_entity Then
                        file_linea = "707"
                    End If

                    If Val(file_linea) = 62 Then
                        cur_colour = Val(file_lineb)
                        ' A colour of 0 is treated as no colour. A negative value also counts as
                        ' none, since only cur_colour >= 0 is written as a resource.
                        If cur_colour = 0 Then
                            cur_colour = -1
                        End If
                    ElseIf Val(file_linea) = 6 Then
                        cur_linetype = Trim(file_lineb)
                    ElseIf Val(file_linea) = 48 Then
                        cur_linetypescalee = Trim(file_lineb)
                    ElseIf Val(file_linea) <> 100 Then

                        ' doing_codes grows by 25 slots whenever fewer than two are free. The code
                        ' line is stored as text and compared with numbers in the handlers.
                        If doing_codes.GetUpperBound(1) - 1 <= doing_codes_count Then
                            ReDim Preserve doing_codes(1, doing_codes_count + 25)
                        End If
                        doing_codes(0, doing_codes_count) = file_linea
                        doing_codes(1, doing_codes_count) = file_lineb
                        doing_codes_count += 1
                    End If
                End If
            End If

            ' These subclass markers switch buffering on for the current entity. A 100 value not
            ' in this list leaves lc_string as it was.
            If Val(file_linea) = 100 Then

                If file_lineb.ToUpper = "ACDBBLOCKREFERENCE" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBBLOCKBEGIN" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBCIRCLE" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBLAYERTABLERECORD" Then
                    lc_string = 1
                End If


                If file_lineb.ToUpper = "ACDBARC" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBLINE" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBTRACE" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBFACE" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBPOINT" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBSPLINE" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBPOLYLINE" Then
                    lc_string = 1
                End If
                If file_lineb.ToUpper = "ACDB2DPOLYLINE" Then
                    lc_string = 1
                End If
                If file_lineb.ToUpper = "ACDB3DPOLYLINE" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBENTITY" Then
                    lc_string = 1
                End If
                If file_lineb.ToUpper = "ACDBVERTEX" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDB3DPOLYLINEVERTEX" Then
                    lc_string = 1
                End If
                If file_lineb.ToUpper = "ACDB2DVERTEX" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBELLIPSE" Then
                    lc_string = 1
                End If


                If file_lineb.ToUpper = "ACDBTEXT" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBMTEXT" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBATTRIBUTE" Then
                    lc_string = 1
                End If

                If file_lineb.ToUpper = "ACDBLEADER" Then
                    lc_string = 1
                End If

            End If


            ' Every 1001 pairs, the UI gets a DoEvents pause and a chance to cancel with -15.
            ' One-shot progress messages appear at a quarter, a half and about three quarters of
            ' the file size, where dividing by 1.33 gives roughly 75 percent.
            line_count += 1
            If line_count > 1000 Then
                line_count = 0
                Application.DoEvents()
                If abort_dxf_conv Then
                    sr.Close()
                    convert_dxfxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx = -15
                    Exit Function
                End If

                If count_bytes > file_sizeaa / 4 And count_bytes < file_sizeaa / 2 And msg1_flaga = False Then
                    msg1_flaga = True
                    do_message("... 25%")
                End If
                If count_bytes > file_sizeaa / 2 And count_bytes < file_sizeaa / 1.33 And msg1_flagb = False Then
                    msg1_flagb = True
                    do_message("... 50%")
                End If
                If count_bytes > file_sizeaa / 1.33 And count_bytes < file_sizeaa And msg1_flagc = False Then
                    msg1_flagc = True
                    do_message("... 75%")
                End If
            End If



        Loop

        ' Reading is over, so the reader is closed and the working buffers are shrunk to one slot.
        sr.Close()
        ReDim wv_x(0)
        ReDim wv_y(0)

        ReDim wv_bulge(0)
        ReDim wv_flg(0)
        ReDim wv_sw(0)
        ReDim doing_codes(1, 0)

        do_message("... 100%")

        do_message("Processing Blocks")
        msg1_flaga = False
        msg1_flagb = False
        msg1_flagc = False

        Dim bx_x1 As Double = 1
        Dim bx_y1 As Double = 1
        Dim bx_z1 As Double = 1
        Dim bx_x2 As Double = 0
        Dim bx_y2 As Double = 0
        Dim bx_z2 As Double = 0
        Dim bx_zz2 As Single = 0
        Dim blocki As Integer
        Dim for_a As Integer

        Dim cux_x1 As Double = 1
        Dim cux_y1 As Double = 1
        Dim cux_z1 As Double = 1
        Dim cux_x2 As Double = 0
        Dim cux_y2 As Double = 0
        Dim cux_z2 As Double = 0
        Dim cux_zz2 As Single = 0
        Dim arc_x_index As Integer
        Dim flag_xya As Boolean
        Dim sub_explode As Boolean

        ' Block pass: each top-level INSERT row (tag 5, owner -1) reads its header at blocki,
        ' which holds the block number and rotation, then the scales at +1 and the insertion point
        ' at +2. The rotation is negated to match the flipped Y axis. Every other row owned by
        ' that block number goes to process_explode_iten with this transform and the INSERT's
        ' layer.
        For sic As Integer = 0 To lipoo_total - 1
            If lipoka(2, sic) = -1 Then
                If lipoka(0, sic) = 5 Then
                    blocki = lipodixx(sic)
                    flag_xya = False
                    flata = False

                    bx_zz2 = lipod_xy_stak(1, blocki)
                    bx_zz2 *= -1
                    bx_x1 = lipod_xy_stak(0, (blocki + 1))
                    bx_y1 = lipod_xy_stak(1, (blocki + 1))
                    bx_x2 = lipod_xy_stak(0, (blocki + 2))
                    bx_y2 = lipod_xy_stak(1, (blocki + 2))


                    For for_a = 0 To lipoo_total - 1

                        If sic = for_a Then Continue For

                        If lipoka(2, for_a) = -1 Then Continue For
                        ' Only rows owned by the inserted block count. flata records that the
                        ' block had at least one member.
                        If lipoka(2, for_a) <> lipod_xy_stak(0, blocki) Then Continue For

                        flata = True

                        ' A nested INSERT has its transform combined with the outer one before its
                        ' own block's members are expanded.
                        If lipoka(0, for_a) = 5 Then

                            sub_explode = False

                            arc_x_index = lipodixx(for_a)
                            cux_x2 = lipod_xy_stak(0, (arc_x_index + 2))
                            cux_y2 = lipod_xy_stak(1, (arc_x_index + 2))

                            ' With an outer rotation, the nested insertion point is turned about
                            ' the origin. Its length and bearing from the origin are taken, the
                            ' rotation is added to the bearing and wrapped into 0..359, and
                            ' get_xy_dub converts back to pixel_x and pixel_y. NaN results are
                            ' replaced by 0.
                            If bx_zz2 <> 0 Then

                                px1 = cux_x2
                                py1 = cux_y2

                                x1 = get_distance_double(0, 0, px1, py1)
                                If Double.IsNaN(x1) Then
                                    x1 = 0
                                End If

                                y1 = get_bearingd(0, 0, px1, py1 * -1)
                                If Double.IsNaN(y1) Then
                                    y1 = 0
                                End If

                                y1 += bx_zz2
                                If y1 >= 360 Then y1 -= 360
                                If y1 < 0 Then y1 += 360

                                get_xy_dub(y1, x1, x1, x1, x1)
                                If Double.IsNaN(pixel_x) Then
                                    pixel_x = 0
                                End If
                                If Double.IsNaN(pixel_y) Then
                                    pixel_y = 0
                                End If
                                px1 = pixel_x
                                py1 = pixel_y * -1

                                cux_x2 = px1
                                cux_y2 = py1

                            End If

                            cux_x1 = lipod_xy_stak(0, (arc_x_index + 1))
                            cux_y1 = lipod_xy_stak(1, (arc_x_index + 1))

                            ' Combined transform: scales multiply, and the rotated nested point is
                            ' scaled by the outer scales and moved by the outer insertion point.
                            ' Rotations add, each taken negated.
                            cux_x1 = (cux_x1 * bx_x1)
                            cux_y1 = (cux_y1 * bx_y1)
                            cux_x2 *= bx_x1
                            cux_y2 *= bx_y1
                            cux_x2 += bx_x2
                            cux_y2 += bx_y2

                            cux_zz2 = lipod_xy_stak(1, arc_x_index)
                            cux_zz2 *= -1
                            cux_zz2 += bx_zz2


                            For m9 As Integer = 0 To lipoo_total - 1

                                If sic = m9 Then Continue For
                                If for_a = m9 Then Continue For
                                If lipoka(2, m9) = -1 Then Continue For
                                If lipoka(2, m9) <> lipod_xy_stak(0, arc_x_index) Then Continue For

                                ' Only one nesting level is expanded. An INSERT inside the nested
                                ' block is retired, while other members are exploded with the
                                ' combined transform and the nested INSERT's layer.
                                If lipoka(0, m9) = 5 Then

                                    lipoka(0, m9) = 0

                                Else

                                    sub_explode = True
                                    process_explode_iten(m9, cux_x1, cux_y1, cux_z1, cux_zz2, cux_x2, cux_y2, cux_z2, lipoka(1, for_a))

                                End If

                            Next

                            ' A nested INSERT with no exploded members is retired here. Otherwise,
                            ' it is left to the final retirement of block-owned rows.
                            If sub_explode = False Then
                                lipoka(0, for_a) = 0
                            End If

                            Continue For

                        End If

                        ' A True result for any member retires the INSERT row. A block with no
                        ' members at all retires it as well, through the flata check below.
                        If process_explode_iten(for_a, bx_x1, bx_y1, bx_z1, bx_zz2, bx_x2, bx_y2, bx_z2, lipoka(1, sic)) Then
                            flag_xya = True
                        End If


                    Next

                    If flag_xya Then
                        lipoka(0, sic) = 0
                    End If

                    If Not flata Then lipoka(0, sic) = 0

                End If

            End If
            ' Progress messages for this pass are based on the row index rather than the file
            ' size.
            If sic > lipoo_total / 4 And sic < lipoo_total / 2 And msg1_flaga = False Then
                msg1_flaga = True
                do_message("... 25%")
            End If
            If sic > lipoo_total / 2 And sic < lipoo_total / 1.33 And msg1_flagb = False Then
                msg1_flagb = True
                do_message("... 50%")
            End If
            If sic > lipoo_total / 1.33 And sic < lipoo_total And msg1_flagc = False Then
                msg1_flagc = True
                do_message("... 75%")
            End If

        Next

        do_message("... 100%")


        ' Every row still owned by a block (any owner other than -1) is retired. Members of
        ' accepted blocks have been expanded above, and rows stamped -2 belong to ignored blocks.
        For item_index = 0 To lipoo_total - 1
            If lipoka(2, item_index) <> -1 Then lipoka(0, item_index) = 0
        Next

        ' This call comes after all retirement, since tag 0 marks rows that are no longer wanted.
        remove_empty_pre_conversionn()

        do_message(nl & "Checking for Conflicts..." & nl)

        ' Only counters that are nonzero produce a line.
        If ellipse_extrusion_reject_count Then
            do_message(ellipse_extrusion_reject_count & " Ellipses rejected - bad extrusion values.")
        End If

        If ellipse_extrusion_convert_count Then
            do_message(ellipse_extrusion_convert_count & " Ellipses converted - bad extrusion values.")
        End If

        If arc_extrusion_reject_count Then
            do_message(arc_extrusion_reject_count & " Arcs rejected - bad extrusion values.")
        End If

        If arc_extrusion_convert_count Then
            do_message(arc_extrusion_convert_count & " Arcs converted - bad extrusion values.")
        End If

        If arc_explode_scale_mismatch_count Then
            do_message(arc_explode_scale_mismatch_count & " Arcs rejected - XY scale mismatch.")
        End If


        If solid_extrusion_reject_count Then
            do_message(solid_extrusion_reject_count & " Solids rejected - bad extrusion values.")
        End If

        If solid_extrusion_convert_count Then
            do_message(solid_extrusion_convert_count & " Solids converted - bad extrusion values.")
        End If

        do_message("Processing Layers...")
        ' Layers are compacted to those still used by rows, keeping their order. A single layer
        ' needs no compaction.
        If total_nlayers > 1 Then
            Dim new_layers As Integer
            ' The compacted copy is built in these arrays, sized total_nlayers + 1 so every old
            ' layer could fit.
            Dim new_cad_col() As Integer = New Integer(total_nlayers) {}
            Dim new_prg_col() As Integer = New Integer(total_nlayers) {}
            Dim new_layers_stat() As Boolean = New Boolean(total_nlayers) {}
            Dim new_layers_text() As String = New String(total_nlayers) {}

            Dim p_count As Short = 0
            For old_layer = 0 To total_nlayers - 1

                new_layers = 0

                ' Rows on old_layer are renumbered in place to p_count. Because p_count never
                ' exceeds old_layer, a renumbered row can never match a later old_layer. For
                ' example, layers A, B, C with rows only on A and C end as A = 0 and C = 1, with a
                ' total of 2.
                For item_index = 0 To lipoo_total - 1

                    If lipoka(1, item_index) = old_layer Then

                        lipoka(1, item_index) = p_count
                        new_layers += 1

                    End If

                Next

                If new_layers Then

                    new_layers_stat(p_count) = nlayers_stata(old_layer)
                    new_layers_text(p_count) = nlayers(old_layer)
                    new_cad_col(p_count) = nlayers_cadcol(old_layer)
                    new_prg_col(p_count) = nlayers_prgcol(old_layer)
                    p_count += 1

                End If

            Next

            total_nlayers = p_count

            ' The compacted entries overwrite the front of the original layer arrays. Slots past
            ' the new total_nlayers keep their old contents.
            For old_layer = 0 To total_nlayers - 1

                nlayers(old_layer) = new_layers_text(old_layer)
                nlayers_stata(old_layer) = new_layers_stat(old_layer)
                nlayers_cadcol(old_layer) = new_cad_col(old_layer)
                nlayers_prgcol(old_layer) = new_prg_col(old_layer)

            Next

        End If


        ' 0 is returned only after the full pass, the block expansion and the layer compaction.
        convert_dxfxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx = 0


    End Function

End Class
End Namespace
