' Shared helpers for the whole program, working on module-level state that the forms also read and
' write. Geometry functions give distances, compass bearings, offsets and quick tests of whether a
' tree or house shadow can reach an area. The arrays region grows groups of parallel arrays
' together, and writers call chk_array before storing at index count. The text region checks input
' and moves records between their one-line "name#value~" form and the unpack_ arrays. File helpers
' open the shared reader sr and writer sw, and the caller must close them. set_dstt fills in the
' summer time change days.
Imports System.IO

Namespace allavex
Partial Module main_mod

    Friend Const Pi As Double = Math.PI
    Friend Const Pi2 As Double = pi_2
    ''' <summary>
    ''' Rad multiplies degrees into radians; Rad1 divides radians back into degrees.
    ''' </summary>
    Friend Const Rad As Double = one_degree
    Friend Const Rad1 As Double = one_degree

#Region " geometry "
    ''' <summary>
    ''' The Abs calls change nothing, since each value is squared; the result is the plain Euclidean
    ''' length, so (3, 4) gives 5.
    ''' </summary>
    Friend Function get_dist(ByVal distx As Double, ByVal disty As Double) As Double
        distx = Math.Abs(distx)
        disty = Math.Abs(disty)
        Return ((distx ^ 2 + disty ^ 2) ^ 0.5)
    End Function

    ''' <summary>
    ''' Same as get_dist applied to the difference of two points, so (1,1) to (4,5) gives 5.
    ''' </summary>
    Friend Function get_distance_double(ByVal sourcex As Double, ByVal sourcey As Double, ByVal targx As Double, ByVal targy As Double) As Double
        targx = Math.Abs(targx - sourcex)
        targy = Math.Abs(targy - sourcey)
        Return ((targx ^ 2 + targy ^ 2) ^ 0.5)
    End Function

    ''' <summary>
    ''' The ^ operator works in Double, so the sum and root are computed in Double and only narrowed
    ''' to Single on return.
    ''' </summary>
    Friend Function get_distance_single(ByVal sourcex As Single, ByVal sourcey As Single, ByVal targx As Single, ByVal targy As Single) As Single
        targx = Math.Abs(targx - sourcex)
        targy = Math.Abs(targy - sourcey)
        Return ((targx ^ 2 + targy ^ 2) ^ 0.5)
    End Function

    ''' <summary>
    ''' Bearing in degrees from the source to the target, 0 along +y and clockwise through +x, so
    ''' (0,0) to (1,-1) gives 135. Two equal points give NaN, which callers test for.
    ''' </summary>
    Friend Function get_bearing(ByVal sourcex As Double, ByVal sourcey As Double, ByVal targx As Double, ByVal targy As Double) As Double
        ' The parameters are reused as work variables: sourcex and sourcey become the x and y
        ' steps to the target, and targx holds the angle.
        sourcex = targx - sourcex
        sourcey = targy - sourcey
        ' The angle from the y axis is found from the absolute steps, so it is always 0 to 90, and
        ' dividing by one_degree gives degrees. A zero y step with a nonzero x step divides by
        ' zero to infinity, and Atan of that is 90. The quadrant tests below then fold it into 0
        ' to 360. Example: a step of (-1, 1) gives 45 here and 315 after the quadrant IV rule. A
        ' step of (0, -2) gives 0 here and 180 after the quadrant III rule.
        targx = (Math.Atan((Math.Abs(sourcex) / Math.Abs(sourcey))) / one_degree)

        'in quadrant II
        If sourcex > 0 And sourcey < 0 Then targx = 180 - targx
        'IN quadRANT iii
        If sourcex <= 0 And sourcey <= 0 Then targx = 180 + targx
        'in quadrant IV
        If sourcex < 0 And sourcey > 0 Then targx = 360 - targx

        ' A step with x > 0 and y > 0 matches no rule and keeps its first-quadrant angle. A step
        ' of (2, 0) keeps 90, and (-2, 0) becomes 270.
        Return (targx)
    End Function

    ''' <summary>
    ''' Forwards to get_bearing unchanged, so both names give identical results, NaN included.
    ''' </summary>
    Friend Function get_bearingd(ByVal sourcex As Double, ByVal sourcey As Double, ByVal targx As Double, ByVal targy As Double) As Double
        Return get_bearing(sourcex, sourcey, targx, targy)
    End Function

    ''' <summary>
    ''' Offset along x of a point dist away on the bearing sank: 90 degrees and 10 give 10.
    ''' </summary>
    Friend Function get_ofst_x_dub(ByVal sank As Double, ByVal dist As Double) As Double
        ' The sine is used for x because bearings start on +y and turn clockwise: 30 degrees and
        ' 10 give 5, and 270 degrees gives -10.
        Return (Math.Sin(sank * one_degree) * dist)
    End Function

    ''' <summary>
    ''' Offset along y: 0 degrees and 10 give 10.
    ''' </summary>
    Friend Function get_ofst_y_dub(ByVal sank As Double, ByVal dist As Double) As Double
        ' 180 degrees and 10 give -10; 60 degrees and 10 give 5.
        Return (Math.Cos(sank * one_degree) * dist)
    End Function

    ''' <summary>
    ''' Point on the outline with the given north, south, east and west extents at bearing sank.
    ''' Each quadrant scales by its own extents and the results go to pixel_x and pixel_y.
    ''' </summary>
    Friend Sub get_xy_dub(ByVal sank As Double, ByVal nt As Double, ByVal st As Double, ByVal et As Double, ByVal wt As Double)
        ' The bounds are 91, 181 and 271, so the whole bearings 90, 180 and 270 belong to the
        ' quadrant before them. Example: sank 45, nt 10, et 20 gives pixel_x about 14.14 and
        ' pixel_y about 7.07. An outline with different extents on each side becomes an ellipse
        ' per quadrant.
        If sank < 91 Then
            pixel_x = Math.Sin(sank * one_degree) * et
            pixel_y = Math.Cos(sank * one_degree) * nt
        Else
            ' From 91 to 180 the cosine is negative, so the y result points south and is scaled by
            ' st.
            If sank < 181 Then
                pixel_x = Math.Sin(sank * one_degree) * et
                pixel_y = Math.Cos(sank * one_degree) * st
            Else
                ' From 181 to 270 both sine and cosine are negative or zero, so the west and south
                ' extents apply.
                If sank < 271 Then
                    pixel_x = Math.Sin(sank * one_degree) * wt
                    pixel_y = Math.Cos(sank * one_degree) * st
                Else
                    ' Above 270 the sine is negative and the cosine positive, so the point lies
                    ' north-west and uses wt and nt.
                    pixel_x = Math.Sin(sank * one_degree) * wt
                    pixel_y = Math.Cos(sank * one_degree) * nt
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Whether the true shadow of tree tindy, cast at (xt, yt), can reach area areal: its
    ''' proximity rectangle (set by setup_tree_prox_rect_using_SXYA) must overlap the area's
    ''' bounding box.
    ''' </summary>
    Friend Function is_shadow_potentially_over_BITMAP_target(ByVal tindy As Integer, ByVal xt As Double, ByVal yt As Double, ByVal areal As Integer) As Boolean
        ' The rectangle offsets are relative to the tree position: once shifted by xt, its left
        ' edge past the area's highest x puts the shadow wholly east of the area.
        If xt + tree_limitar_left(tindy) > areas_highest_x(areal) Then Return False
        ' The shadow's right edge short of the area's lowest x puts it wholly to the west.
        If xt + tree_limita_right(tindy) < areas_lowest_x(areal) Then Return False
        ' The same two tests on y. Here tree_limita_bott is compared with the highest y and
        ' tree_limita_top with the lowest y, so each pair is read as lower and upper offsets of
        ' the rectangle.
        If yt + tree_limita_bott(tindy) > areas_highest_y(areal) Then Return False
        If yt + tree_limita_top(tindy) < areas_lowest_y(areal) Then Return False
        ' Passing all four tests means the two rectangles overlap or touch, so the caller goes on
        ' to the exact shadow test.
        Return True
    End Function

    ''' <summary>
    ''' Whether the shadow of house jeka can reach area areal: the circles around the two boxes
    ''' must meet. The house shadow centre holds y negated, and the area extents are in meters.
    ''' </summary>
    Friend Function is_house_potentially_over_target(ByVal jeka As Integer, ByVal areal As Integer) As Boolean
        ' Half the diagonal of the house box is the radius of a circle around it: a 6 by 8 house
        ' gives a diagonal of 10 and hrad 5.
        Dim hrad As Double = get_dist(houses_rebuild_widdy(jeka), houses_rebuild_hgtyy(jeka)) / 2
        ' The area diagonal is scaled by map_units_factor to match the house values. Example: a 3
        ' by 4 area with a factor of 1 gives arad 2.5.
        Dim arad As Double = get_dist(areas_widdy(areal), areas_hgtyy(areal)) / 2 * map_units_factor
        ' The house centre's y is negated before the distance is taken, to compare in the area's y
        ' sense. With the examples above, centres up to 7.5 apart count as reachable.
        Return get_distance_double(houses_rebuild_centar(0, jeka), houses_rebuild_centar(1, jeka) * -1, areas_centar(0, areal), areas_centar(1, areal)) <= hrad + arad
    End Function

    ''' <summary>
    ''' Shadowed part of an area as a whole percentage, 0 to 100.
    ''' </summary>
    Friend Function get_area_overlap_percentage(ByVal area As Double, ByVal shaded As Single) As SByte
        ' A zero or negative area would divide by zero or flip the sign, so it gives 0 at once.
        If area <= 0 Then Return 0
        ' Example: area 200 and shaded 50 give 25, and shaded 201 gives 101, which the next line
        ' cuts to 100.
        Dim perc As Double = Math.Round(shaded / area * 100)
        If perc > 100 Then perc = 100
        If perc < 0 Then perc = 0
        ' After clamping, the value is always in 0..100, so CSByte cannot overflow.
        Return CSByte(perc)
    End Function
#End Region

#Region " shared with dxf_form "
    ''' <summary>
    ''' Only the counts go back to zero; lipod_xy_stak and the other lip arrays keep their size and
    ''' old contents, and new data overwrites them from index 0. lipstat alone is cut back to a
    ''' single element.
    ''' </summary>
    Friend Sub reset_dxf_countz()
        lipod_xy_stak_totall = 0
        lipod_rz_stak_total = 0
        ReDim lipstat(0)
        lipoo_total = 0
        lipoo_text_total = 0
    End Sub

    ''' <summary>
    ''' Appends one point to the shared DXF vertex stack and returns its index, which entities store
    ''' in lipodixx.
    ''' </summary>
    Friend Function send_xyz_ix(ByVal xi As Double, ByVal yi As Double) As Integer

        ' Grows in steps of 1000 once the next free slot reaches the upper bound. Example: with an
        ' upper bound of 5 and 5 points stored, the stack becomes 0..1005 before point 5 is
        ' written.
        If lipod_xy_stak.GetUpperBound(1) <= lipod_xy_stak_totall Then
            ' ReDim Preserve may only change the last dimension, so the first dimension must stay
            ' 1 (x and y).
            ReDim Preserve lipod_xy_stak(1, lipod_xy_stak_totall + 1000)
        End If

        lipod_xy_stak(0, lipod_xy_stak_totall) = xi
        lipod_xy_stak(1, lipod_xy_stak_totall) = yi
        lipod_xy_stak_totall = lipod_xy_stak_totall + 1
        ' The count was already increased, so the new point's index is the old count: with 5
        ' points stored this returns 5.
        send_xyz_ix = lipod_xy_stak_totall - 1


    End Function

    ''' <summary>
    ''' Maps a CAD colour index to a screen ARGB value. The first matching test wins, and any index
    ''' with no test here, such as 100, falls through to black.
    ''' </summary>
    Friend Function get_col_from_cad(kol As Integer) As Integer
        ' Zero and negative indexes give black, the same as index 7.
        If kol <= 0 Then Return Color.Black.ToArgb
        If kol = 1 Then Return Color.Red.ToArgb
        If kol = 2 Then Return Color.Yellow.ToArgb
        If kol = 3 Then Return Color.Green.ToArgb
        If kol = 4 Then Return Color.Cyan.ToArgb
        If kol = 5 Then Return Color.Blue.ToArgb
        If kol = 6 Then Return Color.Magenta.ToArgb
        If kol = 7 Then Return Color.Black.ToArgb
        If kol = 10 Then Return Color.Red.ToArgb
        If kol = 210 Then Return Color.Magenta.ToArgb
        If kol = 220 Then Return Color.Magenta.ToArgb
        If kol = 230 Then Return Color.Magenta.ToArgb
        If kol = 240 Then Return Color.Magenta.ToArgb
        If kol = 250 Then Return Color.Gray.ToArgb
        If kol = 251 Then Return Color.Gray.ToArgb
        If kol = 8 Then Return Color.DarkGray.ToArgb
        If kol = 252 Then Return Color.DarkGray.ToArgb
        If kol = 253 Then Return Color.DarkGray.ToArgb
        If kol = 9 Then Return Color.LightGray.ToArgb
        If kol = 254 Then Return Color.LightGray.ToArgb
        If kol = 255 Then Return Color.LightGray.ToArgb
        If kol = 10 Then Return Color.Red.ToArgb
        If kol = 30 Then Return Color.Orange.ToArgb
        If kol = 20 Then Return Color.DarkOrange.ToArgb
        If kol = 40 Then Return Color.Orange.ToArgb
        If kol = 50 Then Return Color.Yellow.ToArgb
        If kol = 82 Then Return Color.DarkGreen.ToArgb
        If kol = 84 Then Return Color.DarkGreen.ToArgb
        If kol = 92 Then Return Color.DarkGreen.ToArgb
        If kol = 86 Then Return Color.DarkGreen.ToArgb
        If kol = 88 Then Return Color.DarkGreen.ToArgb
        If kol = 94 Then Return Color.DarkGreen.ToArgb
        If kol = 96 Then Return Color.DarkGreen.ToArgb
        If kol = 98 Then Return Color.DarkGreen.ToArgb
        If kol = 12 Then Return Color.RosyBrown.ToArgb
        If kol = 22 Then Return Color.Brown.ToArgb
        If kol = 34 Then Return Color.Brown.ToArgb
        If kol = 14 Then Return Color.Chocolate.ToArgb
        If kol = 24 Then Return Color.Chocolate.ToArgb
        If kol = 32 Then Return Color.SandyBrown.ToArgb
        If kol = 200 Then Return Color.Purple.ToArgb
        If kol = 202 Then Return Color.Purple.ToArgb
        If kol = 204 Then Return Color.Purple.ToArgb
        If kol = 214 Then Return Color.Purple.ToArgb
        If kol = 212 Then Return Color.Purple.ToArgb
        If kol = 222 Then Return Color.Purple.ToArgb
        If kol = 224 Then Return Color.Purple.ToArgb
        Return Color.Black.ToArgb
    End Function

    ''' <summary>
    ''' Each step divides the rate by 1.4, so 1 becomes about 0.714; once the rate is below 0.01
    ''' further zooming in is refused.
    ''' </summary>
    Friend Sub zoomin()

        If pzoom_ratee < 0.01 Then Exit Sub
        pzoom_ratee = pzoom_ratee / 1.4

    End Sub

    ''' <summary>
    ''' Zoom out has no upper limit. A zoom in followed by a zoom out gives back the same rate,
    ''' apart from rounding.
    ''' </summary>
    Friend Sub zoomout()

        pzoom_ratee = pzoom_ratee * 1.4

    End Sub
#End Region

#Region " arrays "
    ''' <summary>
    ''' Grows the array group named by arak, as chk_dxf_array does for "lip". Without forceit the
    ''' group grows to its count plus expand once the upper bound is within actual_needed of the
    ''' count; with forceit expand is the new upper bound and can shrink the group.
    ''' </summary>
    Friend Sub chk_array(ByVal arak As String, ByVal expand As Integer, ByVal actual_needed As Integer, ByVal forceit As Boolean)
        ' used is the group's current count and ubb the upper bound of one member array. Every
        ' member is resized together below, so one bound stands for the whole group.
        Dim used As Integer, ubb As Integer
        ' Group names match in any case, since both Select statements compare the lowered name.
        Select Case arak.ToLower
            Case "data" : used = data_count : ubb = data.GetUpperBound(0)
            Case "unpack" : used = unpack_data_count : ubb = unpack_data_name.GetUpperBound(0)
            Case "unpack_combo" : used = unpack_combo_count : ubb = unpack_combo_data.GetUpperBound(0)
            Case "unpack_user_cb" : used = unpack_cb_user_count : ubb = unpack_cb_user_datar.GetUpperBound(0)
            Case "listnum" : used = unpack_listval_count : ubb = unpack_listval.GetUpperBound(0)
            Case "typ_list" : used = typ_list_count : ubb = typ_list_text.GetUpperBound(0)
            Case "cat_list" : used = cat_list_count : ubb = cat_list_text.GetUpperBound(0)
            Case "xyz" : used = xyz_count : ubb = xyz_array.GetUpperBound(1)
            Case "xyz_pick" : used = xyz_pick_count : ubb = xyz_pick_arrayy.GetUpperBound(1)
            Case "xya_redim" : used = xya_plot_array_count : ubb = xya_plot_array.GetUpperBound(1)
            Case "sxya_redim" : used = sxya_plot_array_count : ubb = sxya_plot_array.GetUpperBound(1)
            Case "area" : used = areas_countt : ubb = areas_namea.GetUpperBound(0)
            Case "pt" : used = pt_count : ubb = pt_namea.GetUpperBound(0)
            Case "house" : used = houses_count : ubb = houses_namea.GetUpperBound(0)
            Case "shad_linkz" : used = shad_linkz_count : ubb = shad_linkz.GetUpperBound(0)
            Case "house_drawstak" : used = house_shad_xy_drawstak_count : ubb = house_shad_xy_drawstakk.GetUpperBound(1)
            Case "trace_drawstak" : used = trace_shad_xy_drawstak_count : ubb = trace_shad_xy_drawstakk.GetUpperBound(1)
            Case "true_drawstak" : used = true_shad_xy_drawstak_count : ubb = true_shad_xy_drawstakk.GetUpperBound(1)
            Case "canopy_drawstak" : used = canopy_shad_xy_drawstak_count : ubb = canopy_shad_xy_drawstakk.GetUpperBound(1)
            Case "lipodk" : used = lipoo_total : ubb = lipodixx.GetUpperBound(0)
            Case "lipodk_text" : used = lipoo_text_total : ubb = lipod_texti.GetUpperBound(0)
            Case "lipod_xy_stak" : used = lipod_xy_stak_totall : ubb = lipod_xy_stak.GetUpperBound(1)
            Case "lipod_rsc_stak" : used = lipod_rz_stak_total : ubb = lipod_rz_stak_data.GetUpperBound(0)
            Case "dxf_layers" : used = total_nlayers : ubb = nlayers.GetUpperBound(0)
            Case Else
                ' An unknown group name is reported and nothing is resized.
                MsgBox("error chk_array" & nl & arak.ToLower)
                Exit Sub
        End Select

        If forceit = False Then
            ' Example: data_count 10, upper bound 12, actual_needed 1: 12 > 11, so nothing
            ' happens. With an upper bound of 11 the array grows to 10 + expand.
            If ubb > used + actual_needed Then Exit Sub
            ' Without forceit the new bound is counted from the used count, not from the old
            ' bound, so a group never shrinks on this path.
            expand = used + expand
        End If

        Select Case arak.ToLower
            Case "data"
                ReDim Preserve data(expand)
            Case "unpack"
                ReDim Preserve unpack_data_name(expand)
                ReDim Preserve unpack_data_data(expand)
            Case "unpack_combo"
                ReDim Preserve unpack_combo_data(expand)
            Case "unpack_user_cb"
                ReDim Preserve unpack_cb_user_datar(expand)
                ReDim Preserve unpack_cb_user_parent(expand)
            Case "listnum"
                ReDim Preserve unpack_listval(expand)
            Case "typ_list"
                ReDim Preserve typ_list_text(expand)
            Case "cat_list"
                ReDim Preserve cat_list_text(expand)
                ReDim Preserve cat_list_colrs(expand)
                ReDim Preserve cat_list_ccii(expand)
                ReDim Preserve cat_list_nsgg(expand)
            Case "xyz"
                ' The xyz and plot arrays keep x, y and a third value in their first dimension;
                ' only the last dimension can change with Preserve.
                ReDim Preserve xyz_array(2, expand)
            Case "xyz_pick"
                ReDim Preserve xyz_pick_arrayy(2, expand)
            Case "xya_redim"
                ReDim Preserve xya_plot_array(2, expand)
            Case "sxya_redim"
                ReDim Preserve sxya_plot_array(1, expand)
            Case "area"
                ' Each area keeps 21 vertex slots (0..20) in areas_pozz, matching copy_area; only
                ' the count of areas changes.
                ReDim Preserve areas_pozz(20, 1, expand)
                ReDim Preserve areas_pozz_count(expand)
                ReDim Preserve areas_builtt(expand)
                ReDim Preserve areas_centar(1, expand)
                ReDim Preserve areas_widdy(expand)
                ReDim Preserve areas_hgtyy(expand)
                ReDim Preserve areas_pix_widdy(expand)
                ReDim Preserve areas_pix_hgty(expand)
                ReDim Preserve areas_lowest_x(expand)
                ReDim Preserve areas_highest_x(expand)
                ReDim Preserve areas_lowest_y(expand)
                ReDim Preserve areas_highest_y(expand)
                ReDim Preserve areas_namea(expand)
                ReDim Preserve areas_statt(expand)
                ReDim Preserve areas_legall(expand)
                ReDim Preserve areas_areakk(expand)
                ReDim Preserve areas_perimm(expand)
                ReDim Preserve areas_heightt(expand)
            Case "pt"
                ReDim Preserve pt_pozz(1, expand)
                ReDim Preserve pt_namea(expand)
                ReDim Preserve pt_heighttt(expand)
            Case "house"
                ' Houses use the same 21-slot vertex layout as areas.
                ReDim Preserve houses_pozz(20, 1, expand)
                ReDim Preserve houses_pozz_count(expand)
                ReDim Preserve houses_builtt(expand)
                ReDim Preserve houses_centar(1, expand)
                ReDim Preserve houses_widdy(expand)
                ReDim Preserve houses_hgtyy(expand)
                ReDim Preserve houses_pix_widdy(expand)
                ReDim Preserve houses_pix_hgty(expand)
                ReDim Preserve houses_lowest_x(expand)
                ReDim Preserve houses_highest_x(expand)
                ReDim Preserve houses_lowest_y(expand)
                ReDim Preserve houses_highest_y(expand)
                ReDim Preserve houses_namea(expand)
                ReDim Preserve houses_stat(expand)
                ReDim Preserve houses_legall(expand)
                ReDim Preserve houses_areakk(expand)
                ReDim Preserve houses_perim(expand)
                ReDim Preserve houses_heightt(expand)
            Case "shad_linkz"
                ReDim Preserve shad_linkz(expand)
                ReDim Preserve shad_linkz_offset(expand)
                ReDim Preserve shad_linkz_opp_offset(expand)
            Case "house_drawstak"
                ReDim Preserve house_shad_xy_drawstakk(1, expand)
            Case "trace_drawstak"
                ReDim Preserve trace_shad_xy_drawstakk(1, expand)
            Case "true_drawstak"
                ReDim Preserve true_shad_xy_drawstakk(1, expand)
            Case "canopy_drawstak"
                ReDim Preserve canopy_shad_xy_drawstakk(1, expand)
            Case "lipodk"
                ' An entity's kind, layer, vertex stack index and lipodizz value stay in step
                ' because all four grow here together.
                ReDim Preserve lipkode(expand)
                ReDim Preserve liplayy(expand)
                ReDim Preserve lipodixx(expand)
                ReDim Preserve lipodizz(expand)
            Case "lipodk_text"
                ReDim Preserve lipod_texti(expand)
            Case "lipod_xy_stak"
                ReDim Preserve lipod_xy_stak(1, expand)
            Case "lipod_rsc_stak"
                ReDim Preserve lipod_rz_stak_data(expand)
                ReDim Preserve lipod_rz_stak_idd(expand)
            Case "dxf_layers"
                ReDim Preserve nlayers(expand)
                ReDim Preserve nlayers_stata(expand)
                ReDim Preserve nlayers_cadcol(expand)
                ReDim Preserve nlayers_prgcol(expand)
        End Select
    End Sub

    ''' <summary>
    ''' Resizes every fields_ array together. With forceit, expand is the new upper bound;
    ''' otherwise the arrays grow to field_count + expand once slot field_count is near the end.
    ''' </summary>
    Friend Sub chk_field_array(ByVal expand As Integer, ByVal forceit As Boolean, ByVal field_count As Integer)
        ' Slot field_count must exist before a new field is written there. When the bound is
        ' already above it, the arrays are left alone. Example: field_count 8 with upper bound 8
        ' grows every array to 8 + expand.
        If forceit = False Then
            If fields_name.GetUpperBound(0) > field_count Then Exit Sub
            expand = field_count + expand
        End If
        ReDim Preserve fields_controldata1(expand)
        ReDim Preserve fields_controldata22(expand)
        ReDim Preserve fields_controldata33(expand)
        ReDim Preserve fields_controldata4(expand)
        ReDim Preserve fields_userdata(expand)
        ReDim Preserve fields_gridtitle(expand)
        ReDim Preserve fields_edittitle(expand)
        ReDim Preserve fields_name(expand)
        ReDim Preserve fields_grid_width(expand)
        ReDim Preserve fields_typea(expand)
        ReDim Preserve fields_status(expand)
        ReDim Preserve fields_soptions(expand)
        ReDim Preserve fields_panel_line(expand)
        ReDim Preserve fields_limit(expand)
        ReDim Preserve fields_min_limitt(expand)
        ReDim Preserve fields_max_limit(expand)
        ReDim Preserve fields_qpik_start(expand)
        ReDim Preserve fields_qpik_inc(expand)
        ' fields_mandatory keeps two flags per field in its first dimension, and only its last
        ' dimension is resized.
        ReDim Preserve fields_mandatory(1, expand)
        ReDim Preserve fields_data_error(expand)
        ReDim Preserve fields_aux_option_1(expand)
        ReDim Preserve fields_aux_option_2(expand)
        ReDim Preserve fields_aux_option_1_data(expand)
        ReDim Preserve fields_aux_option_2_data(expand)
        ReDim Preserve fields_unitz(expand)
        ReDim Preserve fields_cont_rect(expand)
        ReDim Preserve fields_but_rect1(expand)
        ReDim Preserve fields_but_rect2(expand)
        ReDim Preserve fields_tit_rect(expand)
    End Sub

    ''' <summary>
    ''' Empties field slot n before a template fills it. The unit factor starts at 1 (meters) and
    ''' the error at -1 (none).
    ''' </summary>
    Friend Sub preset_blank_fields(ByVal n As Integer)
        fields_controldata1(n) = ""
        fields_controldata22(n) = ""
        fields_controldata33(n) = ""
        fields_controldata4(n) = ""
        fields_userdata(n) = ""
        fields_gridtitle(n) = ""
        fields_edittitle(n) = ""
        fields_name(n) = ""
        fields_grid_width(n) = 0
        fields_typea(n) = 0
        fields_status(n) = 0
        fields_soptions(n) = 0
        fields_panel_line(n) = False
        fields_limit(n) = False
        fields_min_limitt(n) = 0
        fields_max_limit(n) = 0
        fields_qpik_start(n) = 0
        fields_qpik_inc(n) = 0
        fields_mandatory(0, n) = False
        fields_mandatory(1, n) = False
        ' -1 marks no error; the edit screen paints a field red when this is 0 or more.
        fields_data_error(n) = -1
        fields_aux_option_1(n) = 0
        fields_aux_option_2(n) = 0
        fields_aux_option_1_data(n) = ""
        fields_aux_option_2_data(n) = ""
        ' 1 is the unit factor the field values are multiplied by, meaning no conversion.
        fields_unitz(n) = 1
        fields_cont_rect(n) = Rectangle.Empty
        fields_but_rect1(n) = Rectangle.Empty
        fields_but_rect2(n) = Rectangle.Empty
        fields_tit_rect(n) = Rectangle.Empty
    End Sub

    ''' <summary>
    ''' The arguments are source then dest, the reverse of copy_house, copy_pt and copy_area. All
    ''' fields_ arrays are copied so both slots describe the same field, screen rectangles included.
    ''' </summary>
    Friend Sub copy_f1(ByVal source As Integer, ByVal dest As Integer)
        fields_controldata1(dest) = fields_controldata1(source)
        fields_controldata22(dest) = fields_controldata22(source)
        fields_controldata33(dest) = fields_controldata33(source)
        fields_controldata4(dest) = fields_controldata4(source)
        fields_userdata(dest) = fields_userdata(source)
        fields_gridtitle(dest) = fields_gridtitle(source)
        fields_edittitle(dest) = fields_edittitle(source)
        fields_name(dest) = fields_name(source)
        fields_grid_width(dest) = fields_grid_width(source)
        fields_typea(dest) = fields_typea(source)
        fields_status(dest) = fields_status(source)
        fields_soptions(dest) = fields_soptions(source)
        fields_panel_line(dest) = fields_panel_line(source)
        fields_limit(dest) = fields_limit(source)
        fields_min_limitt(dest) = fields_min_limitt(source)
        fields_max_limit(dest) = fields_max_limit(source)
        fields_qpik_start(dest) = fields_qpik_start(source)
        fields_qpik_inc(dest) = fields_qpik_inc(source)
        fields_mandatory(0, dest) = fields_mandatory(0, source)
        fields_mandatory(1, dest) = fields_mandatory(1, source)
        fields_data_error(dest) = fields_data_error(source)
        fields_aux_option_1(dest) = fields_aux_option_1(source)
        fields_aux_option_2(dest) = fields_aux_option_2(source)
        fields_aux_option_1_data(dest) = fields_aux_option_1_data(source)
        fields_aux_option_2_data(dest) = fields_aux_option_2_data(source)
        fields_unitz(dest) = fields_unitz(source)
        fields_cont_rect(dest) = fields_cont_rect(source)
        fields_but_rect1(dest) = fields_but_rect1(source)
        fields_but_rect2(dest) = fields_but_rect2(source)
        fields_tit_rect(dest) = fields_tit_rect(source)
    End Sub

    ''' <summary>
    ''' The arguments are dest then source. Each array is copied element by element, the 21 vertex
    ''' slots included, so the two houses share no array after the copy.
    ''' </summary>
    Friend Sub copy_house(ByVal dest As Integer, ByVal source As Integer)
        Dim v As Integer
        For v = 0 To 20
            houses_pozz(v, 0, dest) = houses_pozz(v, 0, source)
            houses_pozz(v, 1, dest) = houses_pozz(v, 1, source)
        Next v
        houses_pozz_count(dest) = houses_pozz_count(source)
        houses_builtt(dest) = houses_builtt(source)
        houses_centar(0, dest) = houses_centar(0, source)
        houses_centar(1, dest) = houses_centar(1, source)
        houses_widdy(dest) = houses_widdy(source)
        houses_hgtyy(dest) = houses_hgtyy(source)
        houses_pix_widdy(dest) = houses_pix_widdy(source)
        houses_pix_hgty(dest) = houses_pix_hgty(source)
        houses_lowest_x(dest) = houses_lowest_x(source)
        houses_highest_x(dest) = houses_highest_x(source)
        houses_lowest_y(dest) = houses_lowest_y(source)
        houses_highest_y(dest) = houses_highest_y(source)
        houses_namea(dest) = houses_namea(source)
        houses_stat(dest) = houses_stat(source)
        houses_legall(dest) = houses_legall(source)
        houses_areakk(dest) = houses_areakk(source)
        houses_perim(dest) = houses_perim(source)
        houses_heightt(dest) = houses_heightt(source)
    End Sub

    ''' <summary>
    ''' Copies a point's position, name and height from source into dest.
    ''' </summary>
    Friend Sub copy_pt(ByVal dest As Integer, ByVal source As Integer)
        pt_pozz(0, dest) = pt_pozz(0, source)
        pt_pozz(1, dest) = pt_pozz(1, source)
        pt_namea(dest) = pt_namea(source)
        pt_heighttt(dest) = pt_heighttt(source)
    End Sub

    ''' <summary>
    ''' The same layout as copy_house, for areas; dest comes first.
    ''' </summary>
    Friend Sub copy_area(ByVal dest As Integer, ByVal source As Integer)
        Dim v As Integer
        For v = 0 To 20
            areas_pozz(v, 0, dest) = areas_pozz(v, 0, source)
            areas_pozz(v, 1, dest) = areas_pozz(v, 1, source)
        Next v
        areas_pozz_count(dest) = areas_pozz_count(source)
        areas_builtt(dest) = areas_builtt(source)
        areas_centar(0, dest) = areas_centar(0, source)
        areas_centar(1, dest) = areas_centar(1, source)
        areas_widdy(dest) = areas_widdy(source)
        areas_hgtyy(dest) = areas_hgtyy(source)
        areas_pix_widdy(dest) = areas_pix_widdy(source)
        areas_pix_hgty(dest) = areas_pix_hgty(source)
        areas_lowest_x(dest) = areas_lowest_x(source)
        areas_highest_x(dest) = areas_highest_x(source)
        areas_lowest_y(dest) = areas_lowest_y(source)
        areas_highest_y(dest) = areas_highest_y(source)
        areas_namea(dest) = areas_namea(source)
        areas_statt(dest) = areas_statt(source)
        areas_legall(dest) = areas_legall(source)
        areas_areakk(dest) = areas_areakk(source)
        areas_perimm(dest) = areas_perimm(source)
        areas_heightt(dest) = areas_heightt(source)
    End Sub
#End Region

#Region " text "
    ''' <summary>
    ''' True when every character is A-Z, a-z, 0-9, (, ), [, ], space or _.
    ''' </summary>
    Friend Function chk_text_splegal(ByVal rot As String) As Boolean
        For Each c As Char In rot
            ' The AscW < 128 test keeps only ASCII letters and digits, so "Tree (A)_1" passes but
            ' an accented letter or "Tree-1" fails.
            If Not (Char.IsLetterOrDigit(c) AndAlso AscW(c) < 128) And "()[] _".IndexOf(c) < 0 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' True when every character is A-Z, a-z, 0-9 or _. Space passes unless no_space is set and
    ''' "." passes unless no_period is set, as the messages of text_chk and text_chk_org tell.
    ''' </summary>
    Friend Function chk_text_legall(ByVal no_space As Boolean, ByVal no_period As Boolean, ByVal rot As String) As Boolean
        For Each c As Char In rot
            ' Non-ASCII letters and digits pass Char.IsLetterOrDigit, so the code range test is
            ' needed to keep to A-Z, a-z and 0-9.
            If Char.IsLetterOrDigit(c) AndAlso AscW(c) < 128 Then Continue For
            If c = "_"c Then Continue For
            If c = " "c And no_space = False Then Continue For
            If c = "."c And no_period = False Then Continue For
            Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' False for control characters and for # ~ | ^, which the record and list formats use as
    ''' separators.
    ''' </summary>
    Friend Function chk_text_legal2(ByVal rot As String) As Boolean
        For Each c As Char In rot
            ' 127 (DEL) is caught along with the codes below 32.
            If AscW(c) < 32 Or AscW(c) = 127 Then Return False
            If "#~|^".IndexOf(c) >= 0 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Digits only, plus "." when dot_allowed; empty text fails.
    ''' </summary>
    Friend Function chk_positive_number_string_is_legal(ByVal rot As String, ByVal dot_allowed As Boolean) As Boolean
        ' An empty text fails, so a blank entry never counts as a number.
        If rot = "" Then Return False
        For x As Integer = 1 To Len(rot)
            ' Codes above "9" fail outright; codes below "0" fail unless the character is "." and
            ' dots are allowed, so "-5" and "1,5" both fail.
            If Asc(Mid$(rot, x, 1)) > 57 Then Return False
            If Asc(Mid$(rot, x, 1)) < 48 Then
                If dot_allowed = False Or Mid$(rot, x, 1) <> "." Then Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Digits and "." are allowed anywhere, and "-" only as the first character: "-12.5" passes,
    ''' "1-2" fails and "" fails.
    ''' </summary>
    Friend Function chk_negnumber_string_is_legal(ByVal rot As String) As Boolean
        Dim suk As Boolean
        If rot = "" Then
            Return (False)
        End If
        For x As Integer = 1 To Len(rot)
            suk = False
            If x = 1 Then
                If Mid$(rot, x, 1) = "-" Then suk = True
            End If
            If Asc(Mid$(rot, x, 1)) <= 57 And Asc(Mid$(rot, x, 1)) >= 48 Then suk = True
            If Mid$(rot, x, 1) = "." Then suk = True
            If Not suk Then Return (False)
        Next
        Return (True)
    End Function

    ''' <summary>
    ''' Returns the number of comma-separated values: 0 for empty text, -1 for a second "." in one
    ''' value, -2 when the text ends with a comma, -3 for any other character. A space, and "-"
    ''' when neg_allowed (type 107; 108 takes positive values only), may only start a value.
    ''' </summary>
    Friend Function chk_mult_negnumber_string_is_lega(ByVal rot As String, ByVal neg_allowed As Boolean) As Short
        ' t_r counts values, starting at 1 for the first. decp marks a "." already seen in the
        ' current value. comm turns true after the first character of a value and goes back to
        ' false at each comma.
        Dim t_r As Short = 1
        Dim decp As Boolean = False
        Dim comm As Boolean = False
        Dim dep As Boolean
        If rot = "" Then Return (0)
        For x As Integer = 1 To Len(rot)
            Dim tna As Boolean = False
            dep = False
            ' Only the first character of a value may be a space or a permitted "-". So "3,-4.5"
            ' gives 2, but "3, -4.5" gives -3, because the "-" no longer starts the value.
            If Not comm Then
                If Mid$(rot, x, 1) = "-" And neg_allowed Then tna = True
                If Mid$(rot, x, 1) = " " Then tna = True
            End If
            comm = True
            If Mid$(rot, x, 1) = "," Then
                dep = True
                tna = True
                comm = False
                decp = False
                ' Each comma opens a new value and clears the dot flag, so "1.5,2.5" is legal and
                ' gives 2.
                t_r = t_r + 1
            Else
                If Asc(Mid$(rot, x, 1)) <= 57 And Asc(Mid$(rot, x, 1)) >= 48 Then tna = True
                If Mid$(rot, x, 1) = "." Then
                    ' A second dot in one value ends the check at once: "1.2.3" gives -1.
                    If decp Then Return (-1)
                    tna = True
                    decp = True
                End If
            End If
            If Not tna Then Return (-3)
        Next
        ' dep is cleared on every character, so it is true here only when the last character was a
        ' comma: "3," gives -2.
        If dep Then Return (-2)
        Return (t_r)
    End Function

    ''' <summary>
    ''' Drops control characters (CR, LF, tab ...), which would break a one-line record.
    ''' </summary>
    Friend Function clean_text(ByVal rot As String) As String
        Dim rett As New System.Text.StringBuilder
        For Each c As Char In rot
            ' Only printable characters are kept, so "a" & vbTab & "b" becomes "ab".
            If AscW(c) >= 32 And AscW(c) <> 127 Then rett.Append(c)
        Next
        Return rett.ToString
    End Function

    ''' <summary>
    ''' Line breaks (CRLF, CR or LF) become marker, so the text fits on one line.
    ''' </summary>
    Friend Function conv_1310_into_woop(ByVal rot As String, ByVal marker As String) As String
        ' CRLF is replaced first so that each Windows line break becomes one marker, not two.
        Return rot.Replace(vbCrLf, marker).Replace(vbCr, marker).Replace(vbLf, marker)
    End Function

    Friend Function conv_woop_into_1310(ByVal rot As String, ByVal marker As String) As String
        ' Every marker becomes nl; text holding the marker of its own accord is split too.
        Return rot.Replace(marker, nl)
    End Function

    ''' <summary>
    ''' Number of line feeds, so a text of n lines gives n - 1 (n when it ends with a break).
    ''' </summary>
    Friend Function count_cr(ByVal rot As String) As Integer
        Dim k As Integer = 0
        For Each c As Char In rot
            ' Only LF is counted, so text that uses CR alone for its breaks counts 0.
            If c = vbLf Then k += 1
        Next
        Return k
    End Function

    ''' <summary>
    ''' Keeps at most the first three lines: the text before the third line feed is returned, with a
    ''' trailing CR removed. With fewer than three line feeds the text comes back unchanged.
    ''' Example: "a" &amp; vbLf &amp; "b" &amp; vbLf &amp; "c" &amp; vbLf &amp; "d" gives the first
    ''' three lines.
    ''' </summary>
    Friend Function force_to_3_lines(ByVal rot As String) As String
        Dim k As Integer = -1
        For i As Integer = 1 To 3
            k = rot.IndexOf(vbLf, k + 1)
            If k < 0 Then Return rot
        Next
        Return rot.Substring(0, k).TrimEnd(CChar(vbCr))
    End Function

    ''' <summary>
    ''' The number inside a text: everything before the first digit or "." is skipped, so
    ''' "x-12.5cm" gives "12.5". Text with neither gives "".
    ''' </summary>
    Friend Function extract_a_value(ByVal rot As String) As String
        If rot = "" Then Return ("")
        Dim x As Integer
        For x = 1 To Len(rot)
            ' The scan stops at the first digit or dot, so a leading "-" is skipped and the result
            ' is never negative.
            If Asc(Mid$(rot, x, 1)) > 47 And Asc(Mid$(rot, x, 1)) < 58 Then Exit For
            If Mid$(rot, x, 1) = "." Then Exit For
        Next
        ' When the loop ran to the end without a match, x is one past the length, so the text
        ' holds no number.
        If x > Len(rot) Then Return ("")
        ' Val reads from the stop point until the number ends, so "12.5cm" gives 12.5. A dot with
        ' no digits after it, as in "a.b", gives "0".
        Return (CStr(Val(Mid$(rot, x))))
    End Function

    Friend Function replace_char_with_string(ByVal rot As String, ByVal chara As String, ByVal replacement As String) As String
        Return Replace(rot, chara, replacement)
    End Function

    Friend Function format_number_into_thousands_no_decimal(ByVal num As Integer) As String
        ' 1234567 gives "1,234,567"; the group separator comes from the current culture.
        Return Format(num, "#,##0")
    End Function

    Friend Function round_m2(ByVal area As Single, ByVal decimals As Integer) As String
        ' Rounds to the given number of places and appends the m2 suffix: 12.345 with 1 decimal
        ' gives "12.3" followed by m2.
        Return CStr(Math.Round(area, decimals)) & m2
    End Function

    ''' <summary>
    ''' Index of the field called namea, or -1.
    ''' </summary>
    Friend Function get_field_index_from_name(ByVal namea As String) As Integer
        ' The match is exact and case-sensitive, and the first field with the name wins.
        For i As Integer = 0 To fields_count - 1
            If fields_name(i) = namea Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Reverse of repack_data_line: SVD, SVK, SVM and SVX set the unpack_svr_ values, and every
    ''' other name#value~ entry goes to unpack_data_name / unpack_data_data. The value is all text
    ''' after the first "#".
    ''' </summary>
    Friend Sub unpack_data_linea(ByVal wik As String)
        ' All unpack state is reset first, so nothing from the previous record survives;
        ' import_form calls this with "" to start an empty record.
        unpack_svr_disabledd = False
        unpack_svr_marked = False
        unpack_svr_mtypa = 0
        unpack_svr_xyz = ""
        unpack_data_count = 0
        Dim namea As String, vala As String, k As Integer
        ' Example: "SVX#1x2y0z~Height#12~Note#a#b~" sets unpack_svr_xyz to "1x2y0z" and stores
        ' Height = "12" and Note = "a#b". The empty piece after the last "~" is skipped.
        For Each itemm As String In wik.Split("~"c)
            If itemm = "" Then Continue For
            k = itemm.IndexOf("#"c)
            ' An entry without "#" is kept with an empty value.
            If k < 0 Then
                namea = itemm : vala = ""
            Else
                namea = itemm.Substring(0, k) : vala = itemm.Substring(k + 1)
            End If
            Select Case namea
                ' The SVD and SVK flags are set by the name alone; any value after them is
                ' ignored.
                Case "SVD" : unpack_svr_disabledd = True
                Case "SVK" : unpack_svr_marked = True
                Case "SVM" : unpack_svr_mtypa = CShort(Val(vala))
                Case "SVX" : unpack_svr_xyz = vala
                Case Else
                    ' The group is grown before each write so slot unpack_data_count always
                    ' exists.
                    chk_array("unpack", 5, 1, False)
                    unpack_data_name(unpack_data_count) = namea
                    unpack_data_data(unpack_data_count) = vala
                    unpack_data_count = unpack_data_count + 1
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Sets every unpacked entry called namea to vala, or adds the entry when there is none.
    ''' </summary>
    Friend Sub repack_field_into_unpstak(ByVal namea As String, ByVal vala As String)
        Dim hfound As Boolean = False
        ' The loop does not stop at the first match, so duplicate entries all get the new value.
        For kvar As Integer = 0 To unpack_data_count - 1
            If unpack_data_name(kvar) = namea Then
                unpack_data_data(kvar) = vala
                hfound = True
            End If
        Next kvar
        If hfound Then Exit Sub
        ' A new entry goes at the end, after a chk_array call so the slot exists.
        chk_array("unpack", 5, 1, False)
        unpack_data_name(unpack_data_count) = namea
        unpack_data_data(unpack_data_count) = vala
        unpack_data_count = unpack_data_count + 1
    End Sub

    ''' <summary>
    ''' Raw value of the first unpacked entry called namea, "" if none. With all_entries every
    ''' matching value is returned, each followed by "~", as type 120 fields hold them.
    ''' </summary>
    Friend Function get_raw_name_data(ByVal namea As String, ByVal all_entries As Boolean) As String
        Dim rett As String = ""
        For kvar As Integer = 0 To unpack_data_count - 1
            If unpack_data_name(kvar) = namea Then
                If all_entries = False Then Return unpack_data_data(kvar)
                ' Example: two "Tag" entries holding "a" and "b" give "a~b~"; with no match the
                ' result is "".
                rett = rett & unpack_data_data(kvar) & "~"
            End If
        Next kvar
        Return rett
    End Function

    ''' <summary>
    ''' Fills the category list from the category field, the reverse of field_options'
    ''' Button1_Click: names in controldata1, colours in 22, CAD index in 33 and flag in 4.
    ''' </summary>
    Friend Sub unpack_cat_list()
        ' With no category field the list stays empty.
        cat_list_count = 0
        Dim gindex As Integer = get_field_index_from_name(name_cat)
        If gindex < 0 Then Exit Sub
        ' Each unpack_combo_line call refills unpack_combo_data, so each list is copied out before
        ' the next one is parsed.
        unpack_combo_line(fields_controldata1(gindex))
        For gr As Integer = 0 To unpack_combo_count - 1
            chk_array("cat_list", 5, 1, False)
            cat_list_text(cat_list_count) = unpack_combo_data(gr)
            cat_list_colrs(cat_list_count) = 0
            cat_list_ccii(cat_list_count) = 0
            cat_list_nsgg(cat_list_count) = 0
            cat_list_count = cat_list_count + 1
        Next gr
        unpack_combo_line(fields_controldata22(gindex))
        ' The names decide the list length: a colour list with extra items has them ignored, and a
        ' shorter one leaves the remaining categories at 0.
        For gr As Integer = 0 To Math.Min(unpack_combo_count, cat_list_count) - 1
            cat_list_colrs(gr) = CInt(Val(unpack_combo_data(gr)))
        Next gr
        unpack_combo_line(fields_controldata33(gindex))
        For gr As Integer = 0 To Math.Min(unpack_combo_count, cat_list_count) - 1
            cat_list_ccii(gr) = CInt(Val(unpack_combo_data(gr)))
        Next gr
        unpack_combo_line(fields_controldata4(gindex))
        For gr As Integer = 0 To Math.Min(unpack_combo_count, cat_list_count) - 1
            cat_list_nsgg(gr) = CInt(Val(unpack_combo_data(gr)))
        Next gr
    End Sub

    ''' <summary>
    ''' Items joined with sepa after each, the form unpack_combo_line reads back.
    ''' </summary>
    Friend Function unload_listbox(ByVal bui As ListBox, ByVal sepa As String) As String
        Dim rett As String = ""
        For Each itemm As Object In bui.Items
            ' A separator follows every item, the last one too: items "a" and "b" with "|" give
            ' "a|b|"; an empty list gives "".
            rett = rett & itemm.ToString & sepa
        Next
        Return rett
    End Function

    Friend Function get_a_paste() As String
        Return Clipboard.GetText()
    End Function

    Friend Sub set_clipboard_text(ByVal tixt As String, ByVal show_message As Boolean)
        ' An empty text is not copied, but the message still shows when show_message is set.
        If tixt <> "" Then Clipboard.SetText(tixt)
        If show_message Then MsgBox("The text has been copied to the clipboard.", MsgBoxStyle.Information, app_namee)
    End Sub
#End Region

#Region " files and dialogs "
    ''' <summary>
    ''' Opens the module reader sr; a failure is reported under the file's description.
    ''' </summary>
    Friend Function open_sr(ByVal fpath As String, ByVal desc As String) As Boolean
        ' sr is shared by the whole program, so a successful open replaces the reader, and the
        ' caller must Close it before the next open_sr.
        Try
            sr = New StreamReader(fpath)
            Return True
        Catch ex As Exception
            ' The message box title names the file by its description, so the user sees which file
            ' failed.
            MsgBox(winmess & nl & nl & ex.Message, MsgBoxStyle.Critical, desc & " - File Error")
            Return False
        End Try
    End Function

    Friend Function create_sw(ByVal fpath As String) As Boolean
        ' Overwrites the file, creating it if missing.
        Return open_sw(fpath, False)
    End Function

    ''' <summary>
    ''' Adds to the end of the file, creating it if missing.
    ''' </summary>
    Friend Function create_sw_append(ByVal fpath As String) As Boolean
        Return open_sw(fpath, True)
    End Function

    Private Function open_sw(ByVal fpath As String, ByVal appendd As Boolean) As Boolean
        Try
            ' As with sr, sw is shared, and the caller writes to it and closes it.
            sw = New StreamWriter(fpath, appendd)
            Return True
        Catch ex As Exception
            MsgBox(winmess & nl & nl & ex.Message, MsgBoxStyle.Critical, "File Error")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' One-line text entry; the text must pass text_chk of type tipe. "" means cancelled.
    ''' </summary>
    Friend Function do_edit_string(ByVal texta As String, ByVal title As String, ByVal tipe As Short) As String
        Dim esf As New edit_string_form
        esf.Text = title
        esf.es_tb.Text = texta
        esf.es_text_chk = tipe
        ' ShowDialog blocks until the form closes; es_return starts as "", so closing with the
        ' window's own button also returns "".
        esf.ShowDialog()
        Return esf.es_return
    End Function

    ''' <summary>
    ''' Colour dialog starting at the ARGB value in argb. Returns the chosen ARGB value as text, or
    ''' "nocolorty" when cancelled.
    ''' </summary>
    Friend Function do_col_box(ByVal argb As String) As String
        Dim cd As New ColorDialog
        cd.FullOpen = True
        ' Val then CInt turns the text back into an ARGB integer. Opaque colours are negative
        ' numbers, and Val reads the leading "-". Text that is not a number gives 0.
        cd.Color = Color.FromArgb(CInt(Val(argb)))
        ' "nocolorty" tells a cancel apart from any colour, since every ARGB value converts to a
        ' number string.
        If cd.ShowDialog() <> DialogResult.OK Then Return "nocolorty"
        Return cd.Color.ToArgb.ToString
    End Function

    ''' <summary>
    ''' Folder browser starting at startt; "" when cancelled.
    ''' </summary>
    Friend Function set_a_folderr(ByVal startt As String, ByVal title As String) As String
        Dim fbd As New FolderBrowserDialog
        fbd.Description = title
        fbd.SelectedPath = startt
        ' A cancel returns "", so callers must treat "" as no folder.
        If fbd.ShowDialog() <> DialogResult.OK Then Return ""
        Return fbd.SelectedPath
    End Function

    ''' <summary>
    ''' Returns fpath when the file is there. Otherwise the user may locate the ftype file that the
    ''' dtype file dbase_name refers to; "" when not found.
    ''' </summary>
    Friend Function check_file_exits_else_do_choicebox(ByVal fpath As String, ByVal dbase_name As String, ByVal ftype As String, ByVal dtype As String) As String
        ' An existing path comes back as it is and nothing is shown.
        If File.Exists(fpath) Then Return fpath
        ' A No answer gives "", the same as a cancel of the file dialog below.
        If MsgBox("The " & ftype & " file used by the " & dtype & " " & dbase_name & " was not found:" & nl & nl & fpath & nl & nl & "Do you wish to locate it?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, ftype & " File Not Found") <> MsgBoxResult.Yes Then Return ""
        Dim ofdd As New OpenFileDialog
        ofdd.Title = "Locate " & ftype & " File"
        ofdd.Filter = "All files (*.*)|*.*"
        If ofdd.ShowDialog() <> DialogResult.OK Then Return ""
        Return ofdd.FileName
    End Function

    Friend Function get_default_autocad_dxf_path() As String
        ' The default CAD export paths both lie in the CAD_Export folder under system_work_path.
        Return system_work_path & "\CAD_Export\AllaVexow_export.dxf"
    End Function

    Friend Function get_default_autocad_script_path() As String
        Return system_work_path & "\CAD_Export\AllaVexow_export.scr"
    End Function
#End Region

    ''' <summary>
    ''' Sets bst_start and bst_end, zero-based days of the summer time change. Zone 1 (UK): last
    ''' Sunday of March to last Sunday of October; zone 2 (USA): first Sunday of April to last
    ''' Sunday of October. Zone 0 uses def_zonee; other zones leave both days unchanged.
    ''' </summary>
    Friend Sub set_dstt(ByVal force As Byte, ByVal the_year As Short)
        Dim dday As Integer
        ' Zone 0 takes the default zone; when def_zonee is neither 1 nor 2 both days stay as they
        ' were.
        If force = 0 Then force = def_zonee
        If force = 1 Then
            dday = 0
            ' No Exit For: the loop runs through March and keeps the last Sunday. If that is the
            ' 28th, bst_start becomes 27.
            For d As Integer = 1 To 31
                If New Date(the_year, 3, d).DayOfWeek = DayOfWeek.Sunday Then dday = d
            Next
            bst_start = CByte(dday - 1)
        End If
        If force = 2 Then
            dday = 0
            For d As Integer = 1 To 30
                ' Exit For stops at the first Sunday of April: if that is the 3rd, bst_start
                ' becomes 2.
                If New Date(the_year, 4, d).DayOfWeek = DayOfWeek.Sunday Then dday = d : Exit For
            Next
            bst_start = CByte(dday - 1)
        End If
        If force = 1 Or force = 2 Then
            dday = 0
            ' Both zones end on the last Sunday of October, found the same way as March: a 30th
            ' gives bst_end 29.
            For d As Integer = 1 To 31
                If New Date(the_year, 10, d).DayOfWeek = DayOfWeek.Sunday Then dday = d
            Next
            bst_end = CByte(dday - 1)
        End If
    End Sub

End Module
End Namespace
