' Redraws the map once per animation step and moves the clock between steps, so the shadows of
' houses and trees can be watched as the time changes. animit loops on the UI thread and calls
' dspar_ANIM for each time value while anim_runningg is nonzero. The buttons change or clear that
' value, and their clicks arrive through Application.DoEvents. dspar_ANIM caches the base map in
' AA_bit and reuses it while view, zoom and size stay the same, then draws shadows, canopies and
' symbols on a copy in m_bit and shows the result through c_bit. The dsp_* helpers read xyz_array,
' xyz_count and fields_svr_*, which the unpack and decode calls just before them leave behind.
' They add new outlines to draw stacks only when that item's rebuild flag is set.
Imports stdole
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Imports System.Xml.XPath
Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one animation frame. It reuses or rebuilds the cached base map, then paints layers in
    ''' a fixed order, each on top of the last: house shadows, houses, areas, house traces, trace
    ''' shadows, true shadows, canopies, tree symbols and the title parts.
    ''' </summary>
    Friend Sub dspar_ANIM()
        ' Exits before map_running is cleared, and a map 30 pixels or smaller does the same.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        Dim a As Integer

        ' These mark which shadow is the current one to hatch, and -1 means none; dsp_trace_shadow
        ' sets the trace one again only when the current tree is drawn in this frame.
        doing_a_current_hatched_true_shadoww = -1
        doing_a_current_hatched_trace_shadow = -1
        ' Recomputed each frame so it follows map_units_factor; a factor of 2 gives 500.
        map_units_factor_inverse = 1000 / map_units_factor

        treeop_text = ""
        targop_text = ""

        If mpb.Width > 30 And mpb.Height > 30 Then

            m_bit_height = mpb.Height
            m_bit_width = mpb.Width
            screen_width_halff = m_bit_width / 2
            screen_height_halff = m_bit_height / 2

            If AA_bit_flag = True Then
                ' The cache is kept only while all five held values match; any pan, zoom or resize
                ' clears the flag and forces the full rebuild below.
                If AA_hold_view_xx <> view_xx Or AA_hold_view_y <> view_yy Or AA_hold_pzoom <> zoom_rrate Or AA_hold_width <> m_bit_width Or AA_hold_height <> m_bit_height Then AA_bit_flag = False
            End If

            If AA_bit_flag = False Then

                new_map_bitmap(Color.White)
                If work_map_status = True Then
                    ' World to screen: subtract the view centre, divide by zoom_rrate, add the
                    ' half size. With view_xx 100, zoom_rrate 2 and a 400-pixel width, work_map_x1
                    ' 60 gives (60-100)/2+200 = 180.
                    sx1 = (work_map_x1 - view_xx) / zoom_rrate
                    sy1 = (work_map_y1 - view_yy) / zoom_rrate
                    sx1 = sx1 + screen_width_halff
                    sy1 = sy1 + screen_height_halff
                    sx2 = (work_map_x2 - view_xx) / zoom_rrate
                    sy2 = (work_map_y2 - view_yy) / zoom_rrate
                    sx2 = sx2 + screen_width_halff
                    sy2 = sy2 + screen_height_halff
                    ' From here sx2 and sy2 hold width and height; in the example, work_map_x2
                    ' 1060 gives 680, so the width is 500.
                    sx2 = sx2 - sx1
                    sy2 = sy2 - sy1
                    Dim ok_plot As Boolean = True
                    ' The fill is skipped when the rectangle lies wholly off the bitmap on any
                    ' side.
                    If sx1 > m_bit_width Then ok_plot = False
                    If sy1 > m_bit_height Then ok_plot = False
                    If sx1 + sx2 < 0 Then ok_plot = False
                    If sy1 + sy2 < 0 Then ok_plot = False
                    If ok_plot = True Then
                        ' Clips to the bitmap, and each single-line If runs both statements only
                        ' when its test holds. A negative left edge shortens the width by the
                        ' overshoot before moving to 0; in the example 180+500 = 680 exceeds 400,
                        ' so the width becomes 400-180 = 220.
                        If sx1 < 0 Then sx2 = sx2 + sx1 : sx1 = 0
                        If sy1 < 0 Then sy2 = sy2 + sy1 : sy1 = 0
                        If (sx1 + sx2) > m_bit_width Then sx2 = m_bit_width - sx1
                        If (sy1 + sy2) > m_bit_height Then sy2 = m_bit_height - sy1
                        m_gra.FillRectangle(Brushes.White, sx1, sy1, sx2, sy2)
                    End If
                End If
                mouse_over_old_select = -1
                justdraw = False
                ' AA_bit gets a copy of m_bit holding only these base layers, so later frames
                ' start from it without drawing them again.
                do_bitmap_dspar()
                display_dxf_map()
                If Not (AA_gra Is Nothing) Then AA_gra.Dispose()
                If Not (AA_bit Is Nothing) Then AA_bit.Dispose()
                AA_bit = New Bitmap(m_bit_width, m_bit_height)
                AA_gra = Graphics.FromImage(AA_bit)
                AA_gra.DrawImage(m_bit, 0, 0)
                AA_bit_flag = True
                ' These are the values compared at the start of the next frame to decide whether
                ' the cache still fits.
                AA_hold_width = m_bit_width
                AA_hold_height = m_bit_height
                AA_hold_view_xx = view_xx
                AA_hold_view_y = view_yy
                AA_hold_pzoom = zoom_rrate
            Else
                ' Cache hit: m_bit is made anew as a copy of AA_bit, so everything drawn over it
                ' last frame is gone. The same three setup calls as in new_map_bitmap follow.
                If Not (m_bit Is Nothing) Then m_bit.Dispose()
                If Not (m_gra Is Nothing) Then m_gra.Dispose()
                m_bit = New Bitmap(m_bit_width, m_bit_height)
                m_gra = Graphics.FromImage(m_bit)
                m_gra.DrawImage(AA_bit, 0, 0)
                setup_display_arrayz()
                update_work_spacee()
                set_true_scrn_limits()
            End If

            ' animit runs on the UI thread, so this is where clicks on the stop, direction and
            ' menu buttons are handled during an animation. Without it those clicks would wait
            ' for the end of the step in animit. When the form is minimized or the map is 30
            ' pixels or smaller in either direction, this line is not reached.
            Application.DoEvents()

            'DRAW SHADOW
            If (show_structure_shadow_hatch Or show_structure_shadow_line) = True Then
                If houses_count <> 0 Then
                    ' House shadows need the sun position for cmin, cday and cmonth; when this
                    ' returns False no house shadow is drawn in this frame.
                    If calc_alt_and_lan_check_sm2(False, time_is_local, cmin, cday, cmonth) = True Then
                        For a = 0 To houses_count - 1

                            If is_house_on_screen(a) = True Then
                                'redraw shadow if required
                                dsp_house_shadow(a)
                            End If
                        Next a
                    End If
                End If
            End If

            'DRAW house
            If (show_structure_shadow_hatch Or show_structure_shadow_line) = True Then
                If houses_count <> 0 Then

                    For a = 0 To houses_count - 1
                        ' Houses are drawn under the same switches as their shadows, not under the
                        ' structure switches used for the house traces below.
                        draw_an_housee(a, True, False, False)
                    Next a
                End If
            End If

            If areas_countt <> 0 Then
                ' Stats are refreshed before the areas are drawn, as update_house_stats is before
                ' the house traces.
                update_area_statz()
                For a = 0 To areas_countt - 1
                    draw_an_areA(a, False, True)
                Next a
            End If

            'DRAW house trace
            If (show_structure_hatchh Or show_structure_line) = True Then
                If houses_count <> 0 Then
                    update_house_stats()
                    For a = 0 To houses_count - 1
                        draw_an_housee(a, False, False, True)
                    Next a
                End If
            End If

            If data_count <> 0 Then
                For a = 0 To data_count - 1
                    ' Proximity is updated for every tree before any tree shadow is drawn,
                    ' whatever the show switches.
                    update_tree_proximityy(a)
                Next a
            End If

            'DRAW trace SHADOW
            If show_trace_shadd = True Then
                If data_count <> 0 Then
                    For a = 0 To data_count - 1
                        ' Only trees with tree_data_catt_nsgggg 0, not disabled, and with mtypa 0
                        ' or 1 get a trace shadow; the true-shadow loop below uses the same
                        ' filter.
                        If tree_data_catt_nsgggg(a) = 0 Then
                            unpack_data_linea(data(a))
                            If unpack_svr_disabledd = False Then
                                ' The fields_svr_* copies and decode_xyz_field_stringy fill the
                                ' shared state, including xyz_array and xyz_count, that the dsp_*
                                ' call reads, so they must run first.
                                fields_svr_marked = unpack_svr_marked
                                fields_svr_disabledd = unpack_svr_disabledd
                                fields_svr_mtypa = unpack_svr_mtypa
                                fields_svr_xyz = unpack_svr_xyz
                                If fields_svr_mtypa = 0 Or fields_svr_mtypa = 1 Then
                                    decode_xyz_field_stringy(fields_svr_xyz)
                                    dsp_trace_shadow(a)
                                End If
                            End If
                        End If
                    Next a
                End If
            End If

            If show_true_shad = True Then
                If data_count <> 0 Then
                    ' Sun status is computed once per frame for all trees. rebuild_true_shadow
                    ' builds nothing while it is False, yet draw_true_shadoww still runs for each
                    ' tree.
                    universal_alt_azi_statuss = False
                    If calc_alt_and_lan_check_sm2(True, time_is_local, cmin, cday, cmonth) = True Then
                        universal_alt_azi_statuss = True
                    End If

                    For a = 0 To data_count - 1
                        If tree_data_catt_nsgggg(a) = 0 Then
                            unpack_data_linea(data(a))
                            If unpack_svr_disabledd = False Then
                                fields_svr_marked = unpack_svr_marked
                                fields_svr_disabledd = unpack_svr_disabledd
                                fields_svr_mtypa = unpack_svr_mtypa
                                fields_svr_xyz = unpack_svr_xyz
                                If fields_svr_mtypa = 0 Or fields_svr_mtypa = 1 Then
                                    decode_xyz_field_stringy(fields_svr_xyz)
                                    'LOOP IN ZYX POINTS
                                    If tree_centre_on_screen(a) = True And tree_data_loadedd(a) = True Then
                                        ' The outline is rebuilt only for on-screen trees with
                                        ' loaded data, while draw_true_shadoww below runs for
                                        ' every tree that passes the filter.
                                        rebuild_true_shadow(a)
                                    End If
                                    draw_true_shadoww(a)
                                End If
                            End If
                        End If
                    Next a
                End If
            End If

            If show_canopy = True Then
                If data_count <> 0 Then

                    For a = 0 To data_count - 1
                        ' Unlike the shadow loops, the canopy and symbol loops do not skip
                        ' disabled trees or those with a nonzero tree_data_catt_nsgggg; canopies
                        ' still need mtypa 0 or 1.
                        unpack_data_linea(data(a))
                        fields_svr_marked = unpack_svr_marked
                        fields_svr_disabledd = unpack_svr_disabledd
                        fields_svr_mtypa = unpack_svr_mtypa
                        fields_svr_xyz = unpack_svr_xyz

                        If fields_svr_mtypa = 0 Or fields_svr_mtypa = 1 Then

                            decode_xyz_field_stringy(fields_svr_xyz)
                            dsp_canopy_outline(a)
                        End If
                    Next a
                End If
            End If

            If data_count <> 0 Then
                For a = 0 To data_count - 1
                    unpack_data_linea(data(a))
                    fields_svr_marked = unpack_svr_marked
                    fields_svr_disabledd = unpack_svr_disabledd
                    fields_svr_mtypa = unpack_svr_mtypa
                    fields_svr_xyz = unpack_svr_xyz
                    decode_xyz_field_stringy(fields_svr_xyz)
                    ' Symbols are drawn for any type that has points and whose centre is on
                    ' screen; dsp_tree_symbols reads the fields_svr_disabledd set just above.
                    If xyz_count <> 0 And tree_centre_on_screen(a) = True Then
                        dsp_tree_symbols(a)
                    End If
                Next a
            End If

            do_title_border_ashadd()
            do_title_sun_box()

            'put c onto screen
            If Not (c_bit Is Nothing) Then c_bit.Dispose()
            If Not (c_gra Is Nothing) Then c_gra.Dispose()
            ' The picture box gets c_bit, a fresh copy, so m_bit can be replaced next frame while
            ' mpb still shows this one.
            c_bit = New Bitmap(m_bit_width, m_bit_height)
            c_gra = Graphics.FromImage(c_bit)
            mpb.Image = c_bit
            c_gra.DrawImage(m_bit, 0, 0)
            mpb.Refresh()
            ' map_running is cleared and the time label updated only after the frame is on screen.
            map_running = False
            update_timelab()

        End If

    End Sub

    ''' <summary>
    ''' Makes m_bit anew at the map's size, cleared to back, and sets up the view for it.
    ''' </summary>
    Private Sub new_map_bitmap(ByVal back As Color)
        If Not (m_bit Is Nothing) Then m_bit.Dispose()
        If Not (m_gra Is Nothing) Then m_gra.Dispose()

        m_bit = New Bitmap(m_bit_width, m_bit_height)
        m_gra = Graphics.FromImage(m_bit)
        m_gra.Clear(back)

        ' These follow the size change and match the cache-hit path of dspar_ANIM, so both paths
        ' leave the view set up alike.
        setup_display_arrayz()
        update_work_spacee()
        set_true_scrn_limits()
    End Sub

    ''' <summary>
    ''' Builds house a's shadow outline into the house draw stack while its rebuild flag is set,
    ''' then draws it.
    ''' </summary>
    Private Sub dsp_house_shadow(ByVal a As Integer)
        Dim b As Integer
        ' The flag is cleared before building, so the outline is built once until something sets
        ' house_rebuildd again.
        If house_rebuildd(a) = True Then
            house_rebuildd(a) = False
            Process_house_shadow(a)
            ' With fewer than three points there is no polygon: nothing is appended and
            ' house_rebuild_index keeps its earlier value.
            If xya_plot_array_count > 2 Then
                ' Each outline is appended at the stack's end and found by start and count; a
                ' stack of 40 points plus a 6-point outline gives index 40, count 6, and a stack
                ' count of 46.
                house_rebuild_index(a) = house_shad_xy_drawstak_count
                house_rebuild_count(a) = xya_plot_array_count
                For b = 0 To xya_plot_array_count - 1
                    chk_array("house_drawstak", 5, 1, False)
                    ' The outline arrives in rows 1 and 2 of xya_plot_array and is stored in rows
                    ' 0 and 1 of the stack.
                    house_shad_xy_drawstakk(0, house_shad_xy_drawstak_count) = xya_plot_array(1, b)
                    house_shad_xy_drawstakk(1, house_shad_xy_drawstak_count) = xya_plot_array(2, b)
                    house_shad_xy_drawstak_count = house_shad_xy_drawstak_count + 1
                Next b
                houses_rebuild_area(a) = getarrayPolygonArea()
            End If
        End If

        ' A negative index means nothing was ever stored for this house, so nothing is drawn.
        If house_rebuild_index(a) >= 0 Then
            load_xya_from_drawstak(house_shad_xy_drawstakk, house_rebuild_index(a), house_rebuild_count(a), -1)
            draw_house_shadow_arrayy(xya_plot_array_count, show_structure_shadow_hatch, False)

        End If
    End Sub

    ''' <summary>
    ''' Builds tree a's trace shadow into its draw stack while its rebuild flag is set, then draws it
    ''' at each of the tree's points and keeps the current tree's for hatching.
    ''' </summary>
    Private Sub dsp_trace_shadow(ByVal a As Integer)
        Dim b, c As Integer
        'LOOP IN ZYX POINTS
        If tree_centre_on_screen(a) = True And tree_data_loadedd(a) = True Then
            If trace_rebuild(a) = True Then
                trace_rebuild(a) = False
                process_into_alizon_tracee(time_is_local, a)

                ' Map rotation is applied once, before storing, so outlines loaded later from the
                ' stack need no further rotation.
                If sxya_plot_array_count > 2 Then
                    If mapsett_rot_flag = True Then rotate_sxya_arrayyx(mapsett_rot_angla)
                    trace_rebuild_index(a) = trace_shad_xy_drawstak_count
                    trace_rebuild_count(a) = sxya_plot_array_count
                    For b = 0 To sxya_plot_array_count - 1
                        chk_array("trace_drawstak", 5, 1, False)
                        trace_shad_xy_drawstakk(0, trace_shad_xy_drawstak_count) = sxya_plot_array(0, b)
                        trace_shad_xy_drawstakk(1, trace_shad_xy_drawstak_count) = sxya_plot_array(1, b)
                        trace_shad_xy_drawstak_count = trace_shad_xy_drawstak_count + 1
                    Next b
                End If
                ' Reset so the next build starts from zero even when this tree stored nothing.
                sxya_plot_array_count = 0

            End If

            If trace_rebuild_index(a) >= 0 Then
                load_xya_from_drawstak(trace_shad_xy_drawstakk, trace_rebuild_index(a), trace_rebuild_count(a), 1)

                ' The outline stored once is drawn at each of the tree's points, which are passed
                ' as offsets.
                For c = 0 To xyz_count - 1
                    draw_trace_arrayy(0, xya_plot_array_count, 1, xyz_array(0, c), xyz_array(1, c), show_trace_shadd_hatch)
                Next c
                ' For the current tree, a current_vertex outside 0 to xyz_count-1 becomes 0; with
                ' 3 points, 5 becomes 0. That point is kept for hatching.
                If current_index = a Then
                    If current_vertex < 0 Then current_vertex = 0
                    If current_vertex >= xyz_count Then current_vertex = 0
                    doing_a_current_hatched_trace_shadow = a
                    doing_a_current_shadow_x = xyz_array(0, current_vertex)
                    doing_a_current_shadow_y = xyz_array(1, current_vertex)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds tree a's true shadow outline into its draw stack while its rebuild flag is set.
    ''' </summary>
    Private Sub rebuild_true_shadow(ByVal a As Integer)
        Dim b As Integer
        If true_rebuildd(a) = True Then
            ' Cleared even when the sun status is False or pre_setup_tree_vars fails, so the
            ' outline stays unbuilt until the flag is set again.
            true_rebuildd(a) = False
            If universal_alt_azi_statuss = True Then
                If pre_setup_tree_vars(a) = True Then
                    setup_tree_varz(a)

                    ' Cleared before the build so the count tested below starts from zero.
                    sxya_plot_array_count = 0
                    create_new_shadow_outlinee(False, a, tree_stem_bx, tree_stem_by, tree_stem_tx, tree_stem_ty)


                    If sxya_plot_array_count > 2 Then
                        If mapsett_rot_flag = True Then rotate_sxya_arrayyx(mapsett_rot_angla)
                        ' The proximity rectangle is taken from the rotated points, before they
                        ' are copied into the stack.
                        setup_tree_prox_rect_using_SXYA(a)
                        true_rebuild_indexx(a) = true_shad_xy_drawstak_count
                        true_rebuild_count(a) = sxya_plot_array_count
                        For b = 0 To sxya_plot_array_count - 1
                            chk_array("true_drawstak", 5, 1, False)
                            true_shad_xy_drawstakk(0, true_shad_xy_drawstak_count) = sxya_plot_array(0, b)
                            true_shad_xy_drawstakk(1, true_shad_xy_drawstak_count) = sxya_plot_array(1, b)

                            true_shad_xy_drawstak_count = true_shad_xy_drawstak_count + 1
                        Next b
                        true_rebuild_area(a) = getarrayPolygonArea_sxy()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds tree a's canopy outline into its draw stack while its rebuild flag is set, then draws it
    ''' at each of the tree's points.
    ''' </summary>
    Private Sub dsp_canopy_outline(ByVal a As Integer)
        Dim b, c As Integer
        If tree_centre_on_screen(a) = True And tree_data_loadedd(a) = True Then
            If canopy_rebuildd(a) = True Then

                canopy_rebuildd(a) = False

                ' This is the mtypa the caller unpacked for this tree.
                If fields_svr_mtypa = 0 Or fields_svr_mtypa = 1 Then
                    loadup_new_canopy_offsetzxx(a, False, 72, 0)
                    If xya_plot_array_count > 2 Then
                        If mapsett_rot_flag = True Then rotate_xya_array(mapsett_rot_angla)
                        canopy_rebuild_indexx(a) = canopy_shad_xy_drawstak_count
                        canopy_rebuild_count(a) = xya_plot_array_count
                        For b = 0 To xya_plot_array_count - 1
                            chk_array("canopy_drawstak", 5, 1, False)
                            ' Rows 1 and 2 of xya_plot_array go to rows 0 and 1 of the stack, as
                            ' for house shadows.
                            canopy_shad_xy_drawstakk(0, canopy_shad_xy_drawstak_count) = xya_plot_array(1, b)
                            canopy_shad_xy_drawstakk(1, canopy_shad_xy_drawstak_count) = xya_plot_array(2, b)
                            canopy_shad_xy_drawstak_count = canopy_shad_xy_drawstak_count + 1
                        Next b
                        canopy_rebuild_area(a) = getarrayPolygonArea()
                    End If
                End If
            End If
            If canopy_rebuild_indexx(a) >= 0 Then
                load_xya_from_drawstak(canopy_shad_xy_drawstakk, canopy_rebuild_indexx(a), canopy_rebuild_count(a), 1)
                ' One stored outline is drawn at each of the tree's points.
                For c = 0 To xyz_count - 1
                    draw_canopy_array(a, 0, xya_plot_array_count, xyz_array(0, c), xyz_array(1, c), show_canopy_hatch, False)
                Next c
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws tree a's symbol, and its text where shown, at each of its points.
    ''' </summary>
    Private Sub dsp_tree_symbols(ByVal a As Integer)
        Dim c As Integer
        For c = 0 To xyz_count - 1
            ' The radius is half the symbol size times map_units_factor; a size of 10 and a factor
            ' of 2 give 10.
            sx1 = size_tree_symb / 2
            If show_tree_sym_fill = True Then
                If use_cat_sym_fill_colors = False Then
                    gp_brush.Color = Color.FromArgb(Clayer_systcoll(4))
                    draw_donut_or_circlee(xyz_array(0, c), xyz_array(1, c), sx1 * map_units_factor, 0 * map_units_factor, gp_brush.Color)
                Else
                    ' When category fill colours are in use, a category colour of 0 means no fill.
                    If Not (tree_data_catt_col(a) = 0) Then
                        gp_brush.Color = Color.FromArgb(tree_data_catt_col(a))
                        draw_donut_or_circlee(xyz_array(0, c), xyz_array(1, c), sx1 * map_units_factor, 0 * map_units_factor, gp_brush.Color)
                    End If
                End If
            End If
            gp_pen.Color = Color.FromArgb(Clayer_systcoll(5))
            gp_pen.Width = 2
            If use_cat_sym_ring_cols = True Then
                If Not (tree_data_catt_col(a) = 0) Then gp_pen.Color = Color.FromArgb(tree_data_catt_col(a))
            End If
            ' The ring and the text get y negated, while the fill call above gets it unchanged.
            draw_circle_nostore(False, xyz_array(0, c), xyz_array(1, c) * -1, sx1 * map_units_factor)
            If show_tree_text = True Then
                Tree_txt = tree_data_tagg(a)
                ' With tag "T5", type "A" and category "B" the text is "AT5-B"; a disabled tree
                ' gives "#AT5-B", and a tree whose data did not load adds "Error" on a new line in
                ' red.
                If show_tree_text_type = True Then Tree_txt = tree_data_typa(a) & Tree_txt
                If show_tree_text_cat = True And tree_data_catt(a) <> "" Then Tree_txt = Tree_txt & "-" & tree_data_catt(a)
                gp_brush.Color = Color.FromArgb(Clayer_systcoll(6))
                ' The disabled check comes first, so a disabled tree never gets the Error line.
                If fields_svr_disabledd = True Then
                    Tree_txt = "#" & Tree_txt
                Else
                    If tree_data_loadedd(a) = False Then
                        If Not (Tree_txt = "") Then Tree_txt = Tree_txt & nl
                        Tree_txt = Tree_txt & "Error"
                        gp_brush.Color = Color.Red
                    End If
                End If
                ' Nothing is drawn for an empty text.
                If Not (Tree_txt = "") Then
                    sx1 = size_tree_textt
                    sx2 = ofs_tree_text
                    draw_tag_text(show_tree_text_bggg, show_tree_text_bggg, Tree_txt, xyz_array(0, c), xyz_array(1, c) * -1, sx1, sx2, False)
                End If
            End If
        Next c
    End Sub

    Private Sub lock_for_anim(ByVal stata As Boolean)
        ' Turned off on entering the animation menu, so other panels can't be used while animit
        ' loops through DoEvents; Button41 turns them back on.
        header_pana.Enabled = stata
        sidebar_pana.Enabled = stata
        list_pana.Enabled = stata
    End Sub
    Private Sub Button41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button41.Click
        ' Zero makes a running animit leave at its next check. The cleared flag makes the next
        ' dspar_ANIM rebuild AA_bit rather than read it.
        anim_runningg = 0
        AA_bit_flag = False
        If Not (AA_gra Is Nothing) Then AA_gra.Dispose()
        If Not (AA_bit Is Nothing) Then AA_bit.Dispose()
        anim_menu = False
        menu_yappi = 2
        lock_for_anim(True)
        update_map_menus()
        disp_screens(0, 1)

    End Sub

    Private Sub AnimationMenuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnimationMenuToolStripMenuItem.Click
        If check_demo_constraints() = False Then Exit Sub
        lock_for_anim(False)
        ' The first frame in the menu builds a fresh base map.
        AA_bit_flag = False
        ' The time on entering the animation menu is kept in the hold_*_ANIM fields.
        hold_cmin_ANIM = cmin
        hold_cday_ANIM = cday
        hold_cmonth_ANIM = cmonth
        menu_yappi = 3
        anim_menu = True
        update_map_menus()
        disp_screens(0, 1)
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        ' An interval of 0 would never change cmin, and Val gives 0 for text that isn't a number.
        If Val(iv_combo.Text) = 0 Then Exit Sub
        ' If a loop is already running, only its direction changes; calling animit again would
        ' nest a second loop inside DoEvents.
        If anim_runningg = 0 Then
            anim_runningg = 1
            animit()
        Else
            anim_runningg = 1
        End If

    End Sub
    Private Sub animit()
        ' Only a value of 0 ends the loop, and it is set by Button30, Button41 or Button38 while
        ' DoEvents runs inside dspar_ANIM or this loop. A negative value steps backward and a
        ' positive value steps forward.
        While anim_runningg <> 0
            ' A frame is drawn only when the sun position for this time can be computed, but the
            ' clock steps either way.
            If calc_alt_and_lan_check_sm2(True, time_is_local, cmin, cday, cmonth) = True Then
                set_to_reload_drawstak_display(True, True, False)
                dspar_ANIM()
            End If
            If anim_runningg < 0 Then
                ' cmin stays within 240 to 1200. Going back by 15 from 250 gives 235, below 240,
                ' so it jumps to 1200; going forward from 1190 gives 1205, above 1200, so it jumps
                ' to 240.
                cmin = cmin - Val(iv_combo.Text)
                If cmin < 240 Then cmin = 1200
            Else
                cmin = cmin + Val(iv_combo.Text)
                If cmin > 1200 Then cmin = 240
            End If
            Application.DoEvents()
        End While
    End Sub

    Private Sub Button30_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        ' The loop sees 0 at its next check, and the time reached stays in cmin.
        anim_runningg = 0
    End Sub

    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        If Val(iv_combo.Text) = 0 Then Exit Sub
        If anim_runningg = 0 Then
            anim_runningg = -1
            animit()
        Else
            anim_runningg = -1
        End If
    End Sub

    Private Sub Button38_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button38.Click
        anim_runningg = 0
        ' When this click arrives through DoEvents inside animit, make_avi still runs before the
        ' loop sees the 0.
        make_avi()

    End Sub

    Private Sub note_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles note_but.Click
        ' Using disposes the notes form once the modal dialog closes, and the note button is then
        ' updated.
        Using aa As New notes
            aa.ShowDialog()
        End Using
        set_note_butcol()
    End Sub

    Private Sub Label20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label20.Click
        helpme("anim_toolbar")
    End Sub


    Private Sub open_house_menu()
        ' menu_yappi picks the map menu that update_map_menus shows: 4 here, 3 for animation, and
        ' 2 from Button41 and Button49.
        menu_yappi = 4
        update_map_menus()
        disp_screens(0, 1)
    End Sub

    Private Sub Button39_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button39.Click
        open_house_menu()
    End Sub

    Private Sub Button49_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button49.Click
        menu_yappi = 2
        update_map_menus()
        disp_screens(0, 1)
    End Sub

    Private Sub Button50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button50.Click
        map_mode = 17000
        ' The pick count is reset with the new map_mode, so picking starts from no points.
        xyz_pick_count = 0
        inc_modar = False
        set_snap_on()
        disp_screens(0, 1)
    End Sub

    Private Sub Button43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button43.Click
        Dim house_idx As Integer = houses_current
        ' Moves to the next house and stops at the last one, with no wrap.
        house_idx = house_idx + 1
        If (house_idx < houses_count) Then
            set_Hcbmode_to_index(house_idx, -1)
        End If
    End Sub

    Private Sub Hcb_mode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hcb_mode.SelectedIndexChanged
        ' Selection changes are acted on only while ignore_Hcb_cb is False.
        If ignore_Hcb_cb = False Then
            set_Hcbmode_to_index(Hcb_mode.SelectedIndex, -1)
        End If
    End Sub

    Private Sub Button48_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button48.Click
        Dim house_idx As Integer = houses_current
        ' Moves to the previous house and stops at index 0.
        house_idx = house_idx - 1
        If (house_idx >= 0) Then
            set_Hcbmode_to_index(house_idx, -1)
        End If
    End Sub

    Private Sub Button42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button42.Click
        zoom_house()
    End Sub

End Class
End Namespace
