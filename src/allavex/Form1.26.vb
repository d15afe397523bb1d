Imports System.Math

Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Snap and Blips"

    ''' <summary>
    ''' Snapping becomes available and follows the user's preference (the Snap label).
    ''' </summary>
    Friend Sub set_snap_on()
        snap_mode_available = True
        snap_moda = snap_mode_user_preff
    End Sub

    Friend Sub set_snap_off()
        snap_mode_available = False
        snap_moda = False
    End Sub

    ''' <summary>
    ''' Marks a picked map point, index 0 to 3, until reset_blips clears it.
    ''' </summary>
    Friend Sub set_blip(ByVal blipi As Integer, ByVal bx As Double, ByVal by As Double, ByVal btext As String)
        blip_status(blipi) = True
        blip_x(blipi) = bx
        blip_y(blipi) = by
        blip_text(blipi) = btext
    End Sub

    ''' <summary>
    ''' Confirms the pick of map mode 795, which moves every tree by the offset from the current
    ''' tree's first vertex to the pick. A snapped pick is offered as the centred location, any
    ''' other as the freehand one. Nothing can be moved without a current tree.
    ''' </summary>
    Friend Function chk_pik_wanted(ByVal X As Integer, ByVal Y As Integer) As Boolean
        If current_index < 0 Then Return False
        get_snap_or_map_poz(X, Y)
        If got_map_tt = 999 Then Return do_yesno_box("sel_free", "")
        Return do_yesno_box("sel_cent", "")
    End Function

#End Region

#Region "Map Limits"

    ''' <summary>
    ''' Bounds of the background image in bitmap_map_*, with y in screen-down sign like the other
    ''' limits. map_bitmap_x/y is the image centre in upward sign, and a rotated image is turned
    ''' about map_bitmap_rot_x/y clockwise by map_bitmap_rotate degrees, as do_bitmap_dspar draws
    ''' it.
    ''' </summary>
    Friend Sub set_bitmap_limits()
        If map_bitmap_status = False Then Exit Sub
        Dim hw As Double = map_bitmap.Width * map_bitmap_scale_x / 2
        Dim hh As Double = map_bitmap.Height * map_bitmap_scale_y / 2
        Dim cx As Double = map_bitmap_x
        Dim cy As Double = map_bitmap_y * -1
        Dim rx As Double = map_bitmap_rot_x
        Dim ry As Double = map_bitmap_rot_y * -1
        Dim ra As Double = map_bitmap_rotate * one_degree
        Dim kx, ky, ux, uy As Double
        For k As Integer = 0 To 3
            kx = cx - hw : ky = cy - hh
            If k = 1 Or k = 2 Then kx = cx + hw
            If k >= 2 Then ky = cy + hh
            If map_bitmap_rotate <> 0 Then
                ux = kx - rx : uy = ry - ky
                kx = rx + ux * Cos(ra) + uy * Sin(ra)
                ky = ry - (uy * Cos(ra) - ux * Sin(ra))
            End If
            If k = 0 Then
                bitmap_map_x1 = kx : bitmap_map_x2 = kx : bitmap_map_y1 = ky : bitmap_map_y2 = ky
            Else
                If kx < bitmap_map_x1 Then bitmap_map_x1 = kx
                If kx > bitmap_map_x2 Then bitmap_map_x2 = kx
                If ky < bitmap_map_y1 Then bitmap_map_y1 = ky
                If ky > bitmap_map_y2 Then bitmap_map_y2 = ky
            End If
        Next
    End Sub

    ''' <summary>
    ''' Extents of every tree vertex, structure, area and point in data_map_*, y in screen-down
    ''' sign. data_map_status is False when there is nothing. A single position is widened by 10
    ''' meters on each side so it can still be zoomed to. The unpack and xyz work areas are left
    ''' holding the last record.
    ''' </summary>
    Friend Sub set_data_map_limitz()
        data_map_status = False
        Dim i, j As Integer
        For i = 0 To data_count - 1
            unpack_data_linea(data(i))
            decode_xyz_field_stringy(unpack_svr_xyz)
            For j = 0 To xyz_count - 1
                add_to_data_limitz(xyz_array(0, j), xyz_array(1, j))
            Next
        Next
        For i = 0 To houses_count - 1
            For j = 0 To houses_pozz_count(i) - 1
                add_to_data_limitz(houses_pozz(j, 0, i), houses_pozz(j, 1, i))
            Next
        Next
        For i = 0 To areas_countt - 1
            For j = 0 To areas_pozz_count(i) - 1
                add_to_data_limitz(areas_pozz(j, 0, i), areas_pozz(j, 1, i))
            Next
        Next
        For i = 0 To pt_count - 1
            add_to_data_limitz(pt_pozz(0, i), pt_pozz(1, i))
        Next
        If data_map_status = False Then Exit Sub
        If data_map_x1 = data_map_x2 Then data_map_x1 -= 10 * map_units_factor : data_map_x2 += 10 * map_units_factor
        If data_map_y1 = data_map_y2 Then data_map_y1 -= 10 * map_units_factor : data_map_y2 += 10 * map_units_factor
    End Sub

    Private Sub add_to_data_limitz(ByVal ex As Double, ByVal ey As Double)
        ey = ey * -1
        If data_map_status = False Then
            data_map_x1 = ex : data_map_x2 = ex : data_map_y1 = ey : data_map_y2 = ey
            data_map_status = True
        End If
        If ex < data_map_x1 Then data_map_x1 = ex
        If ex > data_map_x2 Then data_map_x2 = ex
        If ey < data_map_y1 Then data_map_y1 = ey
        If ey > data_map_y2 Then data_map_y2 = ey
    End Sub

    ''' <summary>
    ''' The work space is the union of the data, the loaded map and the background image limits.
    ''' work_map_status stays False when none of them is present.
    ''' </summary>
    Friend Sub update_work_spacee()
        work_map_status = False
        If data_map_status Then add_to_work_spacee(data_map_x1, data_map_y1, data_map_x2, data_map_y2)
        If map_dxf_statas And lipoo_total <> 0 Then add_to_work_spacee(dxf_map_x1, dxf_map_y1, dxf_map_x2, dxf_map_y2)
        If map_bitmap_status Then add_to_work_spacee(bitmap_map_x1, bitmap_map_y1, bitmap_map_x2, bitmap_map_y2)
    End Sub

    Private Sub add_to_work_spacee(ByVal lx1 As Double, ByVal ly1 As Double, ByVal lx2 As Double, ByVal ly2 As Double)
        If work_map_status = False Then
            work_map_x1 = lx1 : work_map_y1 = ly1 : work_map_x2 = lx2 : work_map_y2 = ly2
            work_map_status = True
            Exit Sub
        End If
        If lx1 < work_map_x1 Then work_map_x1 = lx1
        If ly1 < work_map_y1 Then work_map_y1 = ly1
        If lx2 > work_map_x2 Then work_map_x2 = lx2
        If ly2 > work_map_y2 Then work_map_y2 = ly2
    End Sub

    ''' <summary>
    ''' The points where the two user circles cross, as drawn by do_user_circle (the entered value
    ''' times map_units_factor about the picked centre). Circles that do not meet, or an unpicked
    ''' circle, leave both crossings off; touching circles give the same point twice.
    ''' </summary>
    Friend Sub update_crossing_user_circles()
        uxcircle_stat(0) = False
        uxcircle_stat(1) = False
        If Not (ucircle_pickedd(0) And ucircle_pickedd(1)) Then Exit Sub
        If ucircle_diam(0) = 0 Or ucircle_diam(1) = 0 Then Exit Sub
        Dim r0 As Double = ucircle_diam(0) * map_units_factor
        Dim r1 As Double = ucircle_diam(1) * map_units_factor
        Dim d As Double = get_distance_double(ucircle_x(0), ucircle_y(0), ucircle_x(1), ucircle_y(1))
        If d = 0 Or d > r0 + r1 Or d < Abs(r0 - r1) Then Exit Sub
        Dim a As Double = (r0 * r0 - r1 * r1 + d * d) / (2 * d)
        Dim h As Double = r0 * r0 - a * a
        If h < 0 Then h = 0
        h = Sqrt(h)
        Dim ux As Double = (ucircle_x(1) - ucircle_x(0)) / d
        Dim uy As Double = (ucircle_y(1) - ucircle_y(0)) / d
        Dim mx As Double = ucircle_x(0) + ux * a
        Dim my As Double = ucircle_y(0) + uy * a
        uxcircle_x(0) = mx - uy * h : uxcircle_y(0) = my + ux * h
        uxcircle_x(1) = mx + uy * h : uxcircle_y(1) = my - ux * h
        uxcircle_stat(0) = True
        uxcircle_stat(1) = True
    End Sub

#End Region

#Region "Fields"

    ''' <summary>
    ''' The ultimate canopy fields are mandatory only while the ultimate canopy is used, and the
    ''' ultimate height only while the ultimate height is used. Only the working flags (row 1)
    ''' change; the saved template flags stay.
    ''' </summary>
    Friend Sub set_ultimate_mandatory()
        Dim k As Integer
        For Each fnam As String In {name_un, name_ue, name_us, name_uw}
            k = get_field_index_from_name(fnam)
            If k >= 0 Then fields_mandatory(1, k) = USE_canopy_ULTt
        Next
        k = get_field_index_from_name(name_uhgt)
        If k >= 0 Then fields_mandatory(1, k) = USE_height_ULT
    End Sub

    ''' <summary>
    ''' Every one of the name_field_count tree fields that the drawing and checks read by name must
    ''' exist. A missing one is appended with its standard type: numbers are positive (106), type
    ''' and category pick from their lists (130), the name is text (101) and the map field is 100.
    ''' Fields already there keep their settings. The ultimate fields then get their mandatory
    ''' flags from the ultimate settings.
    ''' </summary>
    Friend Sub ensure_file_mandatory_correctorr()
        add_mandatory_field(name_type, "Type", 130, False)
        add_mandatory_field(name_tag, "Tag", 106, True)
        add_mandatory_field(name_uhgt, "Ult Height", 106, False)
        add_mandatory_field(name_hgt, "Height", 106, True)
        add_mandatory_field(name_cat, "Category", 130, False)
        add_mandatory_field(name_name, "Name", 101, False)
        add_mandatory_field(name_chgt, "Crown Height", 106, True)
        add_mandatory_field(name_n, "North", 106, True)
        add_mandatory_field(name_e, "East", 106, True)
        add_mandatory_field(name_s, "South", 106, True)
        add_mandatory_field(name_w, "West", 106, True)
        add_mandatory_field(name_un, "Ult North", 106, False)
        add_mandatory_field(name_ue, "Ult East", 106, False)
        add_mandatory_field(name_us, "Ult South", 106, False)
        add_mandatory_field(name_uw, "Ult West", 106, False)
        add_an_xyz_field()
        add_mandatory_field(name_ucp, "Upper Crown %", 106, True)
        set_ultimate_mandatory()
    End Sub

    Private Sub add_mandatory_field(ByVal fnam As String, ByVal ftitle As String, ByVal ftype As Short, ByVal fmand As Boolean)
        If get_field_index_from_name(fnam) >= 0 Then Exit Sub
        chk_field_array(5, False, fields_count)
        preset_blank_fields(fields_count)
        fields_grid_width(fields_count) = 67
        fields_gridtitle(fields_count) = ftitle
        fields_edittitle(fields_count) = ftitle
        fields_name(fields_count) = fnam
        fields_typea(fields_count) = ftype
        fields_mandatory(0, fields_count) = fmand
        fields_mandatory(1, fields_count) = fmand
        fields_count += 1
    End Sub

    ''' <summary>
    ''' Edits field fi of the current record by its type: numbers (105, 106) and number lists
    ''' (107, 108) through AXIOM, text (101 to 103) through do_edit_string, the "~" list (120)
    ''' through edit_combo_form. A list field (130) opens axon_strip at the cursor, whose click
    ''' handler stores the choice, so this returns False for it. True means the record was changed.
    ''' </summary>
    Friend Function edit_the_fieldy(ByVal fi As Integer) As Boolean
        If current_index < 0 Or fi < 0 Or fi >= fields_count Then Return False
        update_fields_userdata(current_index, 0, False)
        jolak = fields_userdata(fi)
        Dim newv As String = jolak
        Dim i As Integer

        Select Case fields_typea(fi)
            Case 130
                unpack_combo_line(fields_controldata1(fi))
                If unpack_combo_count = 0 Then Return False
                axon_strip.Items.Clear()
                For i = 0 To unpack_combo_count - 1
                    axon_strip.Items.Add(unpack_combo_data(i))
                Next
                axom_strip_field_index = fi
                axon_strip.Show(MousePosition)
                Return False
            Case 105, 106, 107, 108
                Dim multi As Boolean = (fields_typea(fi) = 107 Or fields_typea(fi) = 108)
                AXIOM.new_kode = fields_typea(fi)
                AXIOM.axiom_return_status = -1
                AXIOM.idf_index = fi
                AXIOM.use_mn_cb.Checked = multi
                AXIOM.mnum_lb.Items.Clear()
                AXIOM.numbox.Text = ""
                If multi Then
                    unpack_list_strings(jolak)
                    For i = 0 To unpack_listval_count - 1
                        AXIOM.mnum_lb.Items.Add(unpack_listval(i))
                    Next
                ElseIf chk_negnumber_string_is_legal(jolak) Then
                    AXIOM.numbox.Text = jolak
                End If
                AXIOM.ShowDialog()
                If AXIOM.axiom_return_status < 0 Then Return False
                newv = ""
                For i = 0 To AXIOM.ret_text_count - 1
                    If i > 0 Then newv = newv & ","
                    newv = newv & AXIOM.ret_texti(i)
                Next
            Case 101, 102, 103
                newv = do_edit_string(jolak, fields_edittitle(fi), 3)
                If newv = "" Then Return False
            Case 120
                Dim kc As New edit_combo_form
                kc.doing_simple = False
                unpack_combo_line(jolak)
                load_listboxx(kc.ec_lb)
                kc.ShowDialog()
                If kc.edit_control_return = False Then Return False
                newv = unload_listbox(kc.ec_lb, "~")
                If newv = jolak Then Return False
                unpack_data_linea(data(current_index))
                For i = 0 To unpack_data_count - 1
                    If unpack_data_name(i) = fields_name(fi) Then unpack_data_name(i) = ""
                Next
                For i = 0 To kc.ec_lb.Items.Count - 1
                    chk_array("unpack", 5, 1, False)
                    unpack_data_name(unpack_data_count) = fields_name(fi)
                    unpack_data_data(unpack_data_count) = kc.ec_lb.Items(i)
                    unpack_data_count += 1
                Next
                data(current_index) = repack_data_line()
                changez_database = True
                edit_changes_mada = True
                Return True
            Case Else
                Return False
        End Select

        If newv = jolak Then Return False
        unpack_data_linea(data(current_index))
        repack_field_into_unpstak(fields_name(fi), newv)
        data(current_index) = repack_data_line()
        changez_database = True
        edit_changes_mada = True
        Return True
    End Function

#End Region

#Region "Trees and Structures"

    ''' <summary>
    ''' Only tree ti is rebuilt on the next draw: its canopy, true and trace shadows are flagged
    ''' and their old outlines dropped.
    ''' </summary>
    Friend Sub reset_single_tree_for_redisplay(ByVal ti As Integer)
        canopy_rebuildd(ti) = True
        canopy_rebuild_indexx(ti) = -1
        canopy_rebuild_area(ti) = -1
        true_rebuildd(ti) = True
        true_rebuild_indexx(ti) = -1
        trace_rebuild(ti) = True
        trace_rebuild_index(ti) = -1
    End Sub

    ''' <summary>
    ''' Shadow of structure a for the sun position left by calc_alt_and_lan_check_sm2: the outline
    ''' of the ground the walls of height houses_heightt (meters) shade, that is the footprint swept
    ''' along dt_angle_rad by height / Tan(alt_in_rad). The outline goes to xya_plot_array, x in row
    ''' 1 and y negated in row 2, with xya_plot_array_count points; fewer than three vertices give 0.
    ''' </summary>
    Friend Sub Process_house_shadow(ByVal a As Integer)
        xya_plot_array_count = 0
        Dim n As Integer = houses_pozz_count(a)
        If n < 3 Then Exit Sub

        Dim lenn As Double = houses_heightt(a) / Tan(alt_in_rad) * map_units_factor
        Dim dx As Double = Sin(dt_angle_rad) * lenn
        Dim dy As Double = Cos(dt_angle_rad) * lenn

        ' Footprint, counter-clockwise with y up.
        Dim px(n - 1), py(n - 1) As Double
        Dim i, k As Integer
        Dim sarea As Double = 0
        For i = 0 To n - 1
            k = (i + 1) Mod n
            sarea += houses_pozz(i, 0, a) * houses_pozz(k, 1, a) - houses_pozz(k, 0, a) * houses_pozz(i, 1, a)
        Next
        For i = 0 To n - 1
            k = i
            If sarea < 0 Then k = n - 1 - i
            px(i) = houses_pozz(k, 0, a)
            py(i) = houses_pozz(k, 1, a)
        Next

        ' Each wall facing the shadow direction moves out by the shadow offset; where the facing
        ' changes the outline runs along the offset. The cycle can fold back on itself at inner
        ' corners, so its outer boundary is traced afterwards.
        Dim cx As New List(Of Double), cy As New List(Of Double)
        Dim off_in, off_out As Boolean
        For i = 0 To n - 1
            k = (i + n - 1) Mod n
            off_in = ((py(i) - py(k)) * dx - (px(i) - px(k)) * dy) > 0
            k = (i + 1) Mod n
            off_out = ((py(k) - py(i)) * dx - (px(k) - px(i)) * dy) > 0
            cx.Add(px(i) + If(off_in, dx, 0)) : cy.Add(py(i) + If(off_in, dy, 0))
            If off_in <> off_out Then
                cx.Add(px(i) + If(off_out, dx, 0)) : cy.Add(py(i) + If(off_out, dy, 0))
            End If
        Next

        trace_outer_outline(cx, cy)

        ReDim xya_plot_array(2, cx.Count)
        For i = 0 To cx.Count - 1
            xya_plot_array(0, i) = 0
            xya_plot_array(1, i) = cx(i)
            xya_plot_array(2, i) = cy(i) * -1
        Next
        xya_plot_array_count = cx.Count
    End Sub

    ''' <summary>
    ''' Replaces the closed cycle in cx/cy by the outer boundary of the figure its edges make,
    ''' counter-clockwise from the lowest point. Edges are split where they cross or overlap, and
    ''' at each node the walk takes the edge turning furthest right.
    ''' </summary>
    Private Sub trace_outer_outline(ByVal cx As List(Of Double), ByVal cy As List(Of Double))
        Dim m As Integer = cx.Count
        Dim i, j As Integer
        Dim scl As Double = 0
        For i = 0 To m - 1
            scl = Max(scl, Max(Abs(cx(i) - cx(0)), Abs(cy(i) - cy(0))))
        Next
        If scl = 0 Then Exit Sub
        Dim eps As Double = scl * 0.000000001

        ' Segments of the cycle, zero-length ones left out.
        Dim sx As New List(Of Double), sy As New List(Of Double), ex As New List(Of Double), ey As New List(Of Double)
        For i = 0 To m - 1
            j = (i + 1) Mod m
            If Abs(cx(j) - cx(i)) > eps Or Abs(cy(j) - cy(i)) > eps Then
                sx.Add(cx(i)) : sy.Add(cy(i)) : ex.Add(cx(j)) : ey.Add(cy(j))
            End If
        Next
        Dim ns As Integer = sx.Count
        If ns < 3 Then Exit Sub

        ' Split parameters along each segment.
        Dim cuts(ns - 1) As List(Of Double)
        For i = 0 To ns - 1
            cuts(i) = New List(Of Double) From {0.0, 1.0}
        Next
        Dim rx, ry, qx, qy, den, t, u, rr, qq As Double
        For i = 0 To ns - 1
            rx = ex(i) - sx(i) : ry = ey(i) - sy(i)
            rr = rx * rx + ry * ry
            For j = i + 1 To ns - 1
                qx = ex(j) - sx(j) : qy = ey(j) - sy(j)
                qq = qx * qx + qy * qy
                den = rx * qy - ry * qx
                If Abs(den) > 0.000000000001 * Sqrt(rr * qq) Then
                    t = ((sx(j) - sx(i)) * qy - (sy(j) - sy(i)) * qx) / den
                    u = ((sx(j) - sx(i)) * ry - (sy(j) - sy(i)) * rx) / den
                    If t > -0.000000001 And t < 1.000000001 And u > -0.000000001 And u < 1.000000001 Then
                        cuts(i).Add(Min(1, Max(0, t))) : cuts(j).Add(Min(1, Max(0, u)))
                    End If
                ElseIf Abs((sx(j) - sx(i)) * ry - (sy(j) - sy(i)) * rx) <= eps * Sqrt(rr) Then
                    ' Collinear: each end point lying inside the other segment splits it.
                    For Each tt As Double In {((sx(j) - sx(i)) * rx + (sy(j) - sy(i)) * ry) / rr, ((ex(j) - sx(i)) * rx + (ey(j) - sy(i)) * ry) / rr}
                        If tt > 0 And tt < 1 Then cuts(i).Add(tt)
                    Next
                    For Each tt As Double In {((sx(i) - sx(j)) * qx + (sy(i) - sy(j)) * qy) / qq, ((ex(i) - sx(j)) * qx + (ey(i) - sy(j)) * qy) / qq}
                        If tt > 0 And tt < 1 Then cuts(j).Add(tt)
                    Next
                End If
            Next
        Next

        ' Nodes and the edges between them.
        Dim nx As New List(Of Double), ny As New List(Of Double)
        Dim adj As New List(Of List(Of Integer))
        Dim prev_node, this_node As Integer
        For i = 0 To ns - 1
            cuts(i).Sort()
            prev_node = -1
            For Each tt As Double In cuts(i)
                this_node = outline_node(nx, ny, adj, sx(i) + (ex(i) - sx(i)) * tt, sy(i) + (ey(i) - sy(i)) * tt, eps)
                If prev_node >= 0 And this_node <> prev_node Then
                    If Not adj(prev_node).Contains(this_node) Then adj(prev_node).Add(this_node) : adj(this_node).Add(prev_node)
                End If
                prev_node = this_node
            Next
        Next

        Dim start As Integer = 0
        For i = 1 To nx.Count - 1
            If ny(i) < ny(start) - eps Or (Abs(ny(i) - ny(start)) <= eps And nx(i) < nx(start)) Then start = i
        Next

        cx.Clear() : cy.Clear()
        Dim cur As Integer = start, came As Integer = -1, best As Integer
        Dim dinx As Double = 1, diny As Double = 0, ang, best_ang, ox, oy, ol As Double
        For stepp As Integer = 0 To 2 * nx.Count + 2
            cx.Add(nx(cur)) : cy.Add(ny(cur))
            best = -1 : best_ang = 0
            For Each nb As Integer In adj(cur)
                ox = nx(nb) - nx(cur) : oy = ny(nb) - ny(cur)
                ang = Atan2(dinx * oy - diny * ox, dinx * ox + diny * oy)
                If nb = came Then ang = PI
                If best < 0 Or ang < best_ang Then best = nb : best_ang = ang
            Next
            If best < 0 Then Exit For
            ox = nx(best) - nx(cur) : oy = ny(best) - ny(cur)
            ol = Sqrt(ox * ox + oy * oy)
            dinx = ox / ol : diny = oy / ol
            came = cur : cur = best
            If cur = start Then Exit For
        Next
    End Sub

    Private Function outline_node(ByVal nx As List(Of Double), ByVal ny As List(Of Double), ByVal adj As List(Of List(Of Integer)), ByVal x As Double, ByVal y As Double, ByVal eps As Double) As Integer
        For i As Integer = 0 To nx.Count - 1
            If Abs(nx(i) - x) <= eps And Abs(ny(i) - y) <= eps Then Return i
        Next
        nx.Add(x) : ny.Add(y) : adj.Add(New List(Of Integer))
        Return nx.Count - 1
    End Function

#End Region

#Region "ArborCAD Import"

    ''' <summary>
    ''' Imports an ArborCAD tree survey (.axc): comma or tab separated text whose first line names
    ''' the columns. A column named like a tree field (tag, name, type, category, height,
    ''' crown_height, north_canopy ... uc_percent; case, spaces and underscores ignored) fills that
    ''' field. X and Y (or Easting and Northing) give the position in meters, with Z (or Level) as
    ''' the level; several space-separated values in one X and Y cell make a group or hedge line,
    ''' closed when its last point repeats the first. The rows replace the current trees,
    ''' structures, areas and points. A file without X and Y columns is refused and nothing changes.
    ''' </summary>
    Friend Sub load_arborcad_filee(ByVal fnam As String)
        If Not open_sr(fnam, "ArborCAD File") Then Exit Sub
        Dim lin As String = ""
        Do While lin = "" And sr.Peek >= 0
            lin = Trim(sr.ReadLine())
        Loop
        Dim sepa As Char = ","c
        If lin.Contains(vbTab) Then sepa = ControlChars.Tab
        Dim heads() As String = lin.Split(sepa)
        Dim clm_name(heads.Length - 1) As String
        Dim clm_x As Integer = -1, clm_y As Integer = -1, clm_z As Integer = -1
        Dim tree_fields() As String = {name_type, name_tag, name_uhgt, name_hgt, name_cat, name_name, name_chgt, name_n, name_e, name_s, name_w, name_un, name_ue, name_us, name_uw, name_ucp}
        Dim i, k As Integer
        For i = 0 To heads.Length - 1
            tp = arb_clm_key(heads(i))
            clm_name(i) = ""
            If tp = "x" Or tp = "easting" Then clm_x = i
            If tp = "y" Or tp = "northing" Then clm_y = i
            If tp = "z" Or tp = "level" Then clm_z = i
            For Each fnamm As String In tree_fields
                If arb_clm_key(fnamm) = tp Then clm_name(i) = fnamm
            Next
        Next
        If clm_x < 0 Or clm_y < 0 Then
            sr.Close()
            do_a_message(6, 2, "", True)
            Exit Sub
        End If

        data_count = 0 : current_index = -1 : current_vertex = -1
        houses_count = 0 : houses_current = -1 : houses_vertice_current = -1
        areas_countt = 0 : areas_current = -1 : areas_vertice_current = -1
        pt_count = 0 : pt_current = -1

        Dim cells(), xs(), ys(), zs() As String
        Do While sr.Peek >= 0
            lin = Trim(sr.ReadLine())
            If lin = "" Then Continue Do
            cells = lin.Split(sepa)
            For i = 0 To cells.Length - 1
                cells(i) = Trim(cells(i).Trim(""""c))
            Next
            unpack_svr_disabledd = False : unpack_svr_marked = False
            unpack_data_count = 0
            For i = 0 To Min(cells.Length, heads.Length) - 1
                If clm_name(i) <> "" And cells(i) <> "" Then repack_field_into_unpstak(clm_name(i), cells(i))
            Next
            xs = arb_cell(cells, clm_x) : ys = arb_cell(cells, clm_y) : zs = arb_cell(cells, clm_z)
            xyz_pick_count = 0
            For k = 0 To Min(xs.Length, ys.Length) - 1
                chk_array("xyz_pick", 5, 1, False)
                xyz_pick_arrayy(0, k) = Val(xs(k)) * map_units_factor
                xyz_pick_arrayy(1, k) = Val(ys(k)) * map_units_factor
                xyz_pick_arrayy(2, k) = 0
                If k < zs.Length Then xyz_pick_arrayy(2, k) = Val(zs(k)) * map_units_factor
                xyz_pick_count += 1
            Next
            unpack_svr_xyz = store_convert_mxyz(0, -1)
            unpack_svr_mtypa = 0
            If xyz_pick_count > 1 Then unpack_svr_mtypa = 2
            chk_array("data", 5, 1, False)
            data(data_count) = repack_data_line()
            data_count += 1
        Loop
        sr.Close()
        xyz_pick_count = 0
    End Sub

    Private Function arb_clm_key(ByVal heada As String) As String
        Return Trim(heada.Trim(""""c)).ToLower.Replace(" ", "").Replace("_", "")
    End Function

    Private Function arb_cell(ByVal cells() As String, ByVal clm As Integer) As String()
        If clm < 0 Or clm >= cells.Length Then Return New String() {}
        Return cells(clm).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

#End Region

End Class
End Namespace
