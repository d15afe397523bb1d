' Cleans and measures a drawing held as parallel entity arrays: entities run from 0 to lipoo_total
' - 1, each with a kind code (lipoka(0, ·) before conversion, lipkode after), a start slot
' lipodixx into the paired X/Y stack lipod_xy_stak, and a start slot lipodizz into the rz stack.
' The pre-conversion steps disable an entity by setting its kind to 0, and the geometry passes
' here ignore kind 0. remove_oor_blok_inserts_pre_conversion compares against dxf_map_x1..y2, so
' set_dxf_limits_pre_conversion must run first. Both limit passes build the bounds through
' update_siza, which the load_map_stata flag seeds on the first point.
' cleanup_xyr_stak_post_conversionn then packs both stacks so that only slots still used by live
' entity kinds remain.
Namespace allavex
Partial Public Class dxf_form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts entities whose checked coordinates leave the range -2147483648 to 2147483648, and
    ''' disables them when guj is True. With guj False the arrays are only read, so a caller can get
    ''' the count without changing anything. Example: a line (kind 20) whose end X is 3e9 adds 1 to
    ''' the result.
    ''' </summary>
    Private Function chk_value_range_pre_conversion(ByVal guj As Boolean) As Integer
        chk_value_range_pre_conversion = 0
        Dim vert_limk As Boolean
        Dim gwid, gx As Integer

        For lpz = 0 To lipoo_total - 1
            vert_limk = False
            ' For kinds 29 and 44, the X of the start slot holds the vertex count, and the
            ' vertices follow in the next slots. A count of 0 skips the vertex loop.
            If lipoka(0, lpz) = 29 Or lipoka(0, lpz) = 44 Then
                gwid = lipod_xy_stak(0, lipodixx(lpz))
                If gwid <> 0 Then
                    For gx = 0 To gwid - 1
                        ' Both limits are strict, so a coordinate equal to exactly -2147483648 or
                        ' 2147483648 is not flagged.
                        If lipod_xy_stak(0, lipodixx(lpz) + gx + 1) < -2147483648.0 Then vert_limk = True
                        If lipod_xy_stak(0, lipodixx(lpz) + gx + 1) > 2147483648.0 Then vert_limk = True
                        If lipod_xy_stak(1, lipodixx(lpz) + gx + 1) < -2147483648.0 Then vert_limk = True
                        If lipod_xy_stak(1, lipodixx(lpz) + gx + 1) > 2147483648.0 Then vert_limk = True
                    Next gx
                End If
            End If
            ' Kind 5 is tested only at its third slot (start + 2). The same slot is tested for
            ' kinds 77 and 63.
            If lipoka(0, lpz) = 5 Then
                If lipod_xy_stak(0, lipodixx(lpz) + 2) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(0, lipodixx(lpz) + 2) > 2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 2) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 2) > 2147483648.0 Then vert_limk = True
            End If
            If lipoka(0, lpz) = 30 Then
                If lipod_xy_stak(0, lipodixx(lpz)) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(0, lipodixx(lpz)) > 2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz)) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz)) > 2147483648.0 Then vert_limk = True
            End If
            If lipoka(0, lpz) = 77 Or lipoka(0, lpz) = 63 Then
                If lipod_xy_stak(0, lipodixx(lpz) + 2) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(0, lipodixx(lpz) + 2) > 2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 2) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 2) > 2147483648.0 Then vert_limk = True
            End If
            ' For kinds 10 and 15, only the second slot (the centre point used by the limit
            ' passes) is checked. The first slot holds the radius in X.
            If lipoka(0, lpz) = 10 Or lipoka(0, lpz) = 15 Then
                If lipod_xy_stak(0, lipodixx(lpz) + 1) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(0, lipodixx(lpz) + 1) > 2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 1) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 1) > 2147483648.0 Then vert_limk = True
            End If
            If lipoka(0, lpz) = 20 Then
                If lipod_xy_stak(0, lipodixx(lpz)) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(0, lipodixx(lpz)) > 2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz)) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz)) > 2147483648.0 Then vert_limk = True
                If lipod_xy_stak(0, lipodixx(lpz) + 1) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(0, lipodixx(lpz) + 1) > 2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 1) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 1) > 2147483648.0 Then vert_limk = True
            End If
            If lipoka(0, lpz) = 33 Then
                If lipod_xy_stak(0, lipodixx(lpz)) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(0, lipodixx(lpz)) > 2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz)) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz)) > 2147483648.0 Then vert_limk = True
                If lipod_xy_stak(0, lipodixx(lpz) + 1) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(0, lipodixx(lpz) + 1) > 2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 1) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 1) > 2147483648.0 Then vert_limk = True
                If lipod_xy_stak(0, lipodixx(lpz) + 2) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(0, lipodixx(lpz) + 2) > 2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 2) < -2147483648.0 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 2) > 2147483648.0 Then vert_limk = True
            End If
            ' Each entity adds at most 1, however many of its coordinates are out of range.
            If vert_limk Then
                chk_value_range_pre_conversion = chk_value_range_pre_conversion + 1
                If guj Then
                    lipoka(0, lpz) = 0
                End If
            End If
        Next lpz

    End Function
    ''' <summary>
    ''' Disables degenerate geometry before conversion and tallies each kind of removal in the six
    ''' class counters, which are reset here so they reflect this call only. Kind 29 entries are
    ''' shortened in place rather than only disabled. Kind 44 entries are not examined.
    ''' </summary>
    Private Sub remove_small_size_stuff_pre_conversion()

        removed_small_length_plines = 0
        removed_small_length_psegs = 0
        removed_small_length_lines = 0
        removed_zero_length_lines = 0
        removed_small_arcs = 0
        removed_small_circles = 0

        ' Scratch buffers for one polyline at a time. They are resized for each kind 29 entity
        ' that has at least two vertices.
        Dim plsegs_xy(1, 0) As Double
        Dim plsegs_is_on(0) As Boolean

        For lpz = 0 To lipoo_total - 1
            Select Case lipoka(0, lpz)
                Case 20 'lines
                    Dim zz1 As Integer = lipodixx(lpz)
                    ' Exact equality is tested first so that zero-length lines get their own
                    ' counter. Only lines that are not zero-length go on to the 0.01 length test.
                    If (lipod_xy_stak(0, zz1) = lipod_xy_stak(0, zz1 + 1)) And (lipod_xy_stak(1, zz1) = lipod_xy_stak(1, zz1 + 1)) Then
                        lipoka(0, lpz) = 0
                        removed_zero_length_lines = removed_zero_length_lines + 1
                    Else
                        ' xx1 is a class-level field, not a local, so this overwrites any value
                        ' other methods left in it.
                        xx1 = ((Math.Abs(lipod_xy_stak(0, zz1 + 1) - lipod_xy_stak(0, zz1)) ^ 2) + (Math.Abs(lipod_xy_stak(1, zz1 + 1) - lipod_xy_stak(1, zz1)) ^ 2)) ^ 0.5
                        If xx1 < 0.01 Then
                            lipoka(0, lpz) = 0
                            removed_small_length_lines = removed_small_length_lines + 1
                        End If
                    End If
                Case 10, 15
                    Dim zz1 As Integer = lipodixx(lpz)
                    ' The radius sits in X of the first slot. A negative radius is also below
                    ' 0.001 and is removed.
                    If lipod_xy_stak(0, zz1) < 0.001 Then
                        lipoka(0, lpz) = 0
                        removed_small_circles = removed_small_circles + 1
                    End If
                Case 77
                    Dim zz1 As Integer = lipodixx(lpz)
                    If lipod_xy_stak(0, zz1) < 0.001 Then
                        lipoka(0, lpz) = 0
                        removed_small_arcs = removed_small_arcs + 1
                    End If
                Case 29
                    Dim zz1 As Integer = lipodixx(lpz)
                    ' The vertex count is stored as a Double in X of the start slot and converted
                    ' to Integer here.
                    Dim poly_vert_tot As Integer = lipod_xy_stak(0, zz1)
                    If poly_vert_tot < 2 Then
                        lipoka(0, lpz) = 0
                        removed_small_length_plines = removed_small_length_plines + 1
                    Else
                        ' Sized to the original count. Vertices are only dropped, never added, so
                        ' later compaction stays inside these bounds.
                        ReDim plsegs_xy(1, poly_vert_tot)
                        ReDim plsegs_is_on(poly_vert_tot)
                        Dim vx1 As Integer = 0
                        For vy As Integer = 0 To poly_vert_tot - 1
                            plsegs_xy(0, vx1) = lipod_xy_stak(0, zz1 + vy + 1)
                            plsegs_xy(1, vx1) = lipod_xy_stak(1, zz1 + vy + 1)
                            plsegs_is_on(vx1) = True
                            vx1 = vx1 + 1
                        Next vy
                        Dim goz_out As Boolean = False

' Finds the first pair of consecutive vertices closer than 0.01 and drops the later vertex of the
' pair. It then compacts the buffer and rescans from the start. Example: (0,0), (0,0.005), (1,0)
' loses the middle vertex on the first pass, and the rescan of (0,0), (1,0) finds no short
' segment, leaving 2 vertices.
Recheck_pl_Segs:
                        goz_out = False
                        For vy As Integer = 0 To vx1 - 2
                            xx1 = ((Math.Abs(plsegs_xy(0, vy + 1) - plsegs_xy(0, vy)) ^ 2) + (Math.Abs(plsegs_xy(1, vy + 1) - plsegs_xy(1, vy)) ^ 2)) ^ 0.5
                            If xx1 < 0.01 Then
                                plsegs_is_on(vy + 1) = False
                                removed_small_length_psegs = removed_small_length_psegs + 1
                                goz_out = True
                                Exit For
                            End If
                        Next vy
                        ' Compaction keeps the surviving vertices in their original order and sets
                        ' vx1 to the new count.
                        If goz_out Then
                            Dim vx2 As Integer = vx1
                            vx1 = 0
                            For vy As Integer = 0 To vx2 - 1
                                If plsegs_is_on(vy) Then
                                    plsegs_xy(0, vx1) = plsegs_xy(0, vy)
                                    plsegs_xy(1, vx1) = plsegs_xy(1, vy)
                                    plsegs_is_on(vx1) = True
                                    vx1 = vx1 + 1
                                End If
                            Next vy
                            ' Rescans only while a segment can still exist. With fewer than two
                            ' vertices left, it falls through and the whole polyline is disabled.
                            If vx1 >= 2 Then
                                GoTo Recheck_pl_Segs
                            End If
                        End If
                        If vx1 < 2 Then
                            lipoka(0, lpz) = 0
                            removed_small_length_plines = removed_small_length_plines + 1
                        Else
                            ' Writing back in place is safe because vx1 never exceeds the old
                            ' count. Slots past the new count keep stale values until
                            ' cleanup_xyr_stak_post_conversionn packs the stack.
                            lipod_xy_stak(0, zz1) = vx1
                            For vy As Integer = 0 To vx1 - 1
                                lipod_xy_stak(0, zz1 + vy + 1) = plsegs_xy(0, vy)
                                lipod_xy_stak(1, zz1 + vy + 1) = plsegs_xy(1, vy)
                            Next vy
                        End If
                    End If
            End Select
        Next lpz


    End Sub
    ''' <summary>
    ''' Packs both coordinate stacks after conversion. X/Y slots are copied per entity in entity
    ''' order, and each lipodixx is repointed to its new position. The rz stack is then compacted in
    ''' place, keeping only record runs that start at an entity's lipodizz.
    ''' </summary>
    Private Sub cleanup_xyr_stak_post_conversionn()

        sendscrmess("Cleaning XY/Rsc Stacks... Please Wait.")
        do_message(nl & "Cleaning XY/Rsc stacks...")
        Dim lnew_xystak(,) As Double
        Dim kk As Integer
        Dim lcod As Byte
        ' A separate buffer is needed because entity order need not follow slot order, so copying
        ' in place could overwrite slots not yet read. It is sized to the old total, which the
        ' packed data cannot exceed.
        ReDim lnew_xystak(1, lipod_xy_stak_totall)
        Dim pnt As Integer = 0
        ' Slots copied per kind: 30 and 5 take 1, 20, 10 and 15 take 2, 77, 63 and 33 take 3, and
        ' 29 and 44 take 1 + count. Any other kind, including 0, loses its slots and keeps a stale
        ' lipodixx.
        For lp = 0 To lipoo_total - 1
            lcod = lipkode(lp)
            If lcod = 30 Then
                Dim xx1 As Integer
                xx1 = lipodixx(lp)
                lipodixx(lp) = pnt
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1)
                pnt = pnt + 1
            End If
            If lcod = 20 Then
                Dim xx1 As Integer
                xx1 = lipodixx(lp)
                lipodixx(lp) = pnt
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1)
                pnt = pnt + 1
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1 + 1)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1 + 1)
                pnt = pnt + 1
            End If
            If lcod = 10 Or lcod = 15 Then
                Dim xx1 As Integer
                xx1 = lipodixx(lp)
                lipodixx(lp) = pnt
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1)
                pnt = pnt + 1
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1 + 1)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1 + 1)
                pnt = pnt + 1
            End If
            If lcod = 77 Then
                Dim xx1 As Integer
                xx1 = lipodixx(lp)
                lipodixx(lp) = pnt
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1)
                pnt = pnt + 1
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1 + 1)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1 + 1)
                pnt = pnt + 1
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1 + 2)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1 + 2)
                pnt = pnt + 1
            End If
            If lcod = 63 Then
                Dim xx1 As Integer
                xx1 = lipodixx(lp)
                lipodixx(lp) = pnt
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1)
                pnt = pnt + 1
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1 + 1)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1 + 1)
                pnt = pnt + 1
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1 + 2)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1 + 2)
                pnt = pnt + 1
            End If
            If lcod = 33 Then
                Dim xx1 As Integer
                xx1 = lipodixx(lp)
                lipodixx(lp) = pnt
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1)
                pnt = pnt + 1
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1 + 1)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1 + 1)
                pnt = pnt + 1
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1 + 2)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1 + 2)
                pnt = pnt + 1
            End If
            ' Kind 5 keeps only its first slot here, unlike the pre-conversion passes, which read
            ' its third slot.
            If lcod = 5 Then

                Dim xx1 As Integer
                xx1 = lipodixx(lp)
                lipodixx(lp) = pnt
                lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1)
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1)
                pnt = pnt + 1

            End If
            If lcod = 29 Or lcod = 44 Then
                Dim xx1 As Integer
                xx1 = lipodixx(lp)
                lipodixx(lp) = pnt
                ' The count slot is copied first, including its Y value, so the packed polyline
                ' keeps the layout of count then vertices.
                Dim maxx As Integer = lipod_xy_stak(0, xx1)
                lnew_xystak(0, pnt) = maxx
                lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1)
                pnt = pnt + 1
                xx1 = xx1 + 1
                For kk = 0 To maxx - 1
                    lnew_xystak(0, pnt) = lipod_xy_stak(0, xx1 + kk)
                    lnew_xystak(1, pnt) = lipod_xy_stak(1, xx1 + kk)
                    pnt = pnt + 1
                Next kk

            End If
        Next lp

        ' Only the first pnt slots are overwritten. The ReDim Preserve below then trims the stack
        ' to upper bound pnt.
        For lp = 0 To pnt - 1
            lipod_xy_stak(0, lp) = lnew_xystak(0, lp)
            lipod_xy_stak(1, lp) = lnew_xystak(1, lp)
        Next lp
        lipod_xy_stak_totall = pnt
        ReDim lnew_xystak(1, 0)
        ReDim Preserve lipod_xy_stak(1, lipod_xy_stak_totall)

        'now do the z/rad stack
        If lipod_rz_stak_total = 0 Or lipoo_total = 0 Then Exit Sub
        ' jj is the next write position in the rz stack and never runs ahead of kk, so compacting
        ' in place never overwrites unread records.
        Dim jj As Integer = 0
        Dim skp As Boolean = False
        For kk = 0 To lipod_rz_stak_total - 1

            ' Inside a kept run, every record is copied until one with a negative idd has been
            ' copied, and that record ends the run. Example: idd values 3, 5, -1, 7, -1 with one
            ' entity pointing at 0 keep records 0 to 2 and drop 3 and 4, giving a total of 3.
            If skp Then
                lipod_rz_stak_idd(jj) = lipod_rz_stak_idd(kk)
                lipod_rz_stak_data(jj) = lipod_rz_stak_data(kk)
                jj = jj + 1
                If lipod_rz_stak_idd(kk) < 0 Then skp = False
            Else
                Dim ptx As Integer
                ' Scans every entity for each record start, so cost grows with records times
                ' entities. All entities sharing the same start are repointed together.
                For ptx = 0 To lipoo_total - 1
                    If lipodizz(ptx) = kk Then
                        lipodizz(ptx) = jj
                        skp = True
                    End If
                Next ptx
                If skp Then
                    lipod_rz_stak_idd(jj) = lipod_rz_stak_idd(kk)
                    lipod_rz_stak_data(jj) = lipod_rz_stak_data(kk)
                    jj = jj + 1
                End If


            End If


        Next kk
        ' The upper bound is jj, so each array keeps jj + 1 elements, while lipod_rz_stak_total is
        ' jj.
        ReDim Preserve lipod_rz_stak_data(jj)
        ReDim Preserve lipod_rz_stak_idd(jj)
        lipod_rz_stak_total = jj
    End Sub
    ''' <summary>
    ''' Works on the lipstat flags by mode: 0 clears every flag and returns 0, 1 counts set flags,
    ''' and 2 also zeroes their lipkode. Mode 3 counts clear flags and 4 also zeroes theirs. Any
    ''' other value changes nothing and returns 0.
    ''' </summary>
    Private Function mod_the_stat_array(ByVal kon As Short) As Integer
        mod_the_stat_array = 0
        For lpz = 0 To lipoo_total - 1

            If kon = 0 Then
                lipstat(lpz) = False
            End If

            If kon = 1 Or kon = 2 Then
                If lipstat(lpz) Then
                    mod_the_stat_array = mod_the_stat_array + 1
                    If kon = 2 Then
                        lipkode(lpz) = 0
                    End If
                End If
            End If
            If kon = 3 Or kon = 4 Then
                If lipstat(lpz) = False Then
                    mod_the_stat_array = mod_the_stat_array + 1
                    If kon = 4 Then
                        lipkode(lpz) = 0
                    End If
                End If
            End If
        Next lpz

    End Function

    ''' <summary>
    ''' Returns True when more than 70% of all line segments are shorter than 100. Each kind 20
    ''' entity counts as one segment, and each kind 29 entity counts as count - 1 segments. The
    ''' percentage is also reported through do_message, and sx1 and xx1 are overwritten as
    ''' class-level fields.
    ''' </summary>
    Private Function anak_lines_percyy() As Boolean

        Dim mltr_ijo, mltr_mark, kir1 As Integer
        Dim llx As Integer
        mltr_ijo = 0
        mltr_mark = 0
        For lpz = 0 To lipoo_total - 1

            If lipkode(lpz) = 20 Then
                xx1 = get_distance_double(lipod_xy_stak(0, lipodixx(lpz)), lipod_xy_stak(1, lipodixx(lpz)), lipod_xy_stak(0, lipodixx(lpz) + 1), lipod_xy_stak(1, lipodixx(lpz) + 1))
                If xx1 < 100 Then
                    mltr_mark = mltr_mark + 1
                End If
                mltr_ijo = mltr_ijo + 1
            End If
            If lipkode(lpz) = 29 Then
                kir1 = lipod_xy_stak(0, lipodixx(lpz))
                If kir1 <> 0 Then
                    ' A polyline with a count of 1 runs this loop zero times and adds no segments.
                    For llx = 0 To kir1 - 2
                        xx1 = get_distance_double(lipod_xy_stak(0, lipodixx(lpz) + llx + 1), lipod_xy_stak(1, lipodixx(lpz) + llx + 1), lipod_xy_stak(0, lipodixx(lpz) + llx + 1 + 1), lipod_xy_stak(1, lipodixx(lpz) + llx + 1 + 1))
                        If xx1 < 100 Then
                            mltr_mark = mltr_mark + 1
                        End If
                        mltr_ijo = mltr_ijo + 1
                    Next llx
                End If
            End If


        Next lpz
        ' Example: 10 segments with 8 short gives 100 / 10 * 8 = 80%, which is True. With no
        ' segments the score is 0 and the result is False.
        If mltr_ijo = 0 Then
            sx1 = 0
        Else
            sx1 = 100 / mltr_ijo
            sx1 = sx1 * mltr_mark
        End If
        do_message("Line Scan: " & Math.Round(sx1, 1) & "%")
        If sx1 > 70 Then
            anak_lines_percyy = True
        Else
            anak_lines_percyy = False
        End If
    End Function
    ''' <summary>
    ''' Recomputes dxf_map_x1..y2 from the post-conversion kinds in lipkode. Clearing load_map_stata
    ''' makes the first update_siza call seed the bounds. If no entity contributes a point, the
    ''' bounds stay as clrr_map_xywh left them.
    ''' </summary>
    Private Sub set_dxf_limits_post_conversion()
        Dim llx As Integer
        load_map_stata = False
        clrr_map_xywh()
        For lpz = 0 To lipoo_total - 1
            ' Kind 5 contributes nothing to the bounds. Kinds 77 and 63 are also absent from the
            ' cases below.
            If lipkode(lpz) = 5 Then


            Else
                Select Case lipkode(lpz)
                    Case 10, 15
                        ' Adds the four points at the centre plus or minus the radius along each
                        ' axis, so the bounds cover the circle's extent rather than just its
                        ' centre.
                        zz1 = lipod_xy_stak(0, lipodixx(lpz))
                        xx1 = lipod_xy_stak(0, lipodixx(lpz) + 1)
                        yy1 = lipod_xy_stak(1, lipodixx(lpz) + 1)
                        update_siza(xx1 - zz1, yy1)
                        update_siza(xx1, yy1 - zz1)
                        update_siza(xx1 + zz1, yy1)
                        update_siza(xx1, yy1 + zz1)
                    Case 33
                        update_siza(lipod_xy_stak(0, lipodixx(lpz)), lipod_xy_stak(1, lipodixx(lpz)))
                        update_siza(lipod_xy_stak(0, lipodixx(lpz) + 1), lipod_xy_stak(1, lipodixx(lpz) + 1))
                        update_siza(lipod_xy_stak(0, lipodixx(lpz) + 2), lipod_xy_stak(1, lipodixx(lpz) + 2))
                    Case 20
                        update_siza(lipod_xy_stak(0, lipodixx(lpz)), lipod_xy_stak(1, lipodixx(lpz)))
                        update_siza(lipod_xy_stak(0, lipodixx(lpz) + 1), lipod_xy_stak(1, lipodixx(lpz) + 1))
                    Case 30
                        update_siza(lipod_xy_stak(0, lipodixx(lpz)), lipod_xy_stak(1, lipodixx(lpz)))
                End Select
            End If
            ' Kinds 29 and 44 reach here because the Select above has no case for them. Every
            ' vertex of these kinds is added.
            If lipkode(lpz) = 29 Or lipkode(lpz) = 44 Then
                Dim gwid As Integer = lipod_xy_stak(0, lipodixx(lpz))
                If gwid <> 0 Then
                    For llx = 0 To gwid - 1
                        update_siza(lipod_xy_stak(0, lipodixx(lpz) + llx + 1), lipod_xy_stak(1, lipodixx(lpz) + llx + 1))
                    Next llx
                End If
            End If
        Next lpz

        ' Widens a zero-width or zero-height extent so later scaling has a non-zero span. Example:
        ' a single point at (5,7) gives X from -5 to 15 and Y from -3 to 17.
        If dxf_map_x1 = dxf_map_x2 Then dxf_map_x1 = dxf_map_x1 - 10 : dxf_map_x2 = dxf_map_x2 + 10
        If dxf_map_y1 = dxf_map_y2 Then dxf_map_y1 = dxf_map_y1 - 10 : dxf_map_y2 = dxf_map_y2 + 10

    End Sub
    ''' <summary>
    ''' Same bounds pass as set_dxf_limits_post_conversion, but it reads kinds from lipoka(0, ·).
    ''' Changes to either pass need mirroring in the other.
    ''' </summary>
    Private Sub set_dxf_limits_pre_conversion()
        Dim llx As Integer
        load_map_stata = False
        clrr_map_xywh()
        For lpz = 0 To lipoo_total - 1
            If lipoka(0, lpz) = 5 Then

            Else
                Select Case lipoka(0, lpz)
                    Case 10, 15
                        zz1 = lipod_xy_stak(0, lipodixx(lpz))
                        xx1 = lipod_xy_stak(0, lipodixx(lpz) + 1)
                        yy1 = lipod_xy_stak(1, lipodixx(lpz) + 1)
                        update_siza(xx1 - zz1, yy1)
                        update_siza(xx1, yy1 - zz1)
                        update_siza(xx1 + zz1, yy1)
                        update_siza(xx1, yy1 + zz1)
                    Case 33
                        update_siza(lipod_xy_stak(0, lipodixx(lpz)), lipod_xy_stak(1, lipodixx(lpz)))
                        update_siza(lipod_xy_stak(0, lipodixx(lpz) + 1), lipod_xy_stak(1, lipodixx(lpz) + 1))
                        update_siza(lipod_xy_stak(0, lipodixx(lpz) + 2), lipod_xy_stak(1, lipodixx(lpz) + 2))
                    Case 20
                        update_siza(lipod_xy_stak(0, lipodixx(lpz)), lipod_xy_stak(1, lipodixx(lpz)))
                        update_siza(lipod_xy_stak(0, lipodixx(lpz) + 1), lipod_xy_stak(1, lipodixx(lpz) + 1))
                    Case 30
                        update_siza(lipod_xy_stak(0, lipodixx(lpz)), lipod_xy_stak(1, lipodixx(lpz)))
                End Select
            End If
            If lipoka(0, lpz) = 29 Or lipoka(0, lpz) = 44 Then
                Dim gwid As Integer = lipod_xy_stak(0, lipodixx(lpz))
                If gwid <> 0 Then
                    For llx = 0 To gwid - 1
                        update_siza(lipod_xy_stak(0, lipodixx(lpz) + llx + 1), lipod_xy_stak(1, lipodixx(lpz) + llx + 1))
                    Next llx
                End If
            End If
        Next lpz

        If dxf_map_x1 = dxf_map_x2 Then dxf_map_x1 = dxf_map_x1 - 10 : dxf_map_x2 = dxf_map_x2 + 10
        If dxf_map_y1 = dxf_map_y2 Then dxf_map_y1 = dxf_map_y1 - 10 : dxf_map_y2 = dxf_map_y2 + 10

    End Sub
    ''' <summary>
    ''' Disables kind 5 entries whose third slot lies outside the current dxf_map bounds, and
    ''' returns how many were disabled. Points exactly on an edge are kept. Since the limit passes
    ''' skip kind 5, inserts are judged against the extent of the other geometry only.
    ''' </summary>
    Private Function remove_oor_blok_inserts_pre_conversion() As Integer

        remove_oor_blok_inserts_pre_conversion = 0
        Dim vert_limk As Boolean


        For lpz = 0 To lipoo_total - 1
            vert_limk = False
            If lipoka(0, lpz) = 5 Then 'Blocks
                If lipod_xy_stak(0, lipodixx(lpz) + 2) < dxf_map_x1 Then vert_limk = True
                If lipod_xy_stak(0, lipodixx(lpz) + 2) > dxf_map_x2 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 2) < dxf_map_y1 Then vert_limk = True
                If lipod_xy_stak(1, lipodixx(lpz) + 2) > dxf_map_y2 Then vert_limk = True
            End If
            If vert_limk Then
                remove_oor_blok_inserts_pre_conversion = remove_oor_blok_inserts_pre_conversion + 1
                lipoka(0, lpz) = 0
            End If
        Next lpz
    End Function
    ''' <summary>
    ''' On the first call after load_map_stata is cleared, it collapses all four bounds onto the
    ''' given point. Each later call only widens them, so the bounds end as the min and max of every
    ''' point passed.
    ''' </summary>
    Private Sub update_siza(ByVal ex1 As Double, ByVal ey1 As Double)
        If load_map_stata = False Then
            dxf_map_x1 = ex1
            dxf_map_x2 = ex1
            dxf_map_y1 = ey1
            dxf_map_y2 = ey1
        End If
        If ex1 < dxf_map_x1 Then dxf_map_x1 = ex1
        If ex1 > dxf_map_x2 Then dxf_map_x2 = ex1
        If ey1 < dxf_map_y1 Then dxf_map_y1 = ey1
        If ey1 > dxf_map_y2 Then dxf_map_y2 = ey1

        load_map_stata = True
    End Sub
End Class
End Namespace
