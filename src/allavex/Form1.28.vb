Imports System.Math

Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the map at the view disp_map_screen stored (view_xx, view_yy, zoom_rrate) into m_bit,
    ''' which the picture box then shows; c_bit keeps a clean copy that the mouse handlers restore
    ''' before drawing their markers. The draw stacks hold each shadow and canopy outline once, and
    ''' an outline is built again only while its rebuild flag is set. A newer view requested while
    ''' the map layers draw ends this pass early, and disp_map_screen draws again.
    ''' </summary>
    Private Sub dspar()
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        If mpb.Width <= 30 Or mpb.Height <= 30 Then Exit Sub
        Dim a, c As Integer

        map_running = True
        doing_a_current_hatched_true_shadoww = -1
        doing_a_current_hatched_trace_shadow = -1
        map_units_factor_inverse = 1000 / map_units_factor
        treeop_text = ""
        targop_text = ""
        houseop_text = ""

        m_bit_height = mpb.Height
        m_bit_width = mpb.Width
        screen_width_halff = m_bit_width / 2
        screen_height_halff = m_bit_height / 2

        ' The box keeps showing the last finished map while this one is drawn, since DoEvents
        ' repaints it.
        If Not (c_bit Is Nothing) Then mpb.Image = c_bit
        new_map_bitmap(Color.Azure)
        update_area_statz()
        update_house_stats()
        If work_map_status = True Then
            ' The work space is white on the azure ground, clipped to the bitmap.
            sx1 = (work_map_x1 - view_xx) / zoom_rrate + screen_width_halff
            sy1 = (work_map_y1 - view_yy) / zoom_rrate + screen_height_halff
            sx2 = (work_map_x2 - view_xx) / zoom_rrate + screen_width_halff
            sy2 = (work_map_y2 - view_yy) / zoom_rrate + screen_height_halff
            If sx1 < 0 Then sx1 = 0
            If sy1 < 0 Then sy1 = 0
            If sx2 > m_bit_width Then sx2 = m_bit_width
            If sy2 > m_bit_height Then sy2 = m_bit_height
            If sx2 > sx1 And sy2 > sy1 Then m_gra.FillRectangle(Brushes.White, sx1, sy1, sx2 - sx1, sy2 - sy1)
        End If
        mouse_over_old_select = -1
        justdraw = False
        do_bitmap_dspar()
        display_dxf_map()
        If run_statar <> 0 Then
            map_running = False
            Exit Sub
        End If

        'DRAW SHADOW
        If (show_structure_shadow_hatch Or show_structure_shadow_line) = True And houses_count <> 0 Then
            If calc_alt_and_lan_check_sm2(False, time_is_local, cmin, cday, cmonth) = True Then
                For a = 0 To houses_count - 1
                    If houses_legall(a) = 0 And is_house_on_screen(a) = True Then dsp_house_shadow(a)
                Next a
            End If
            ' Structures stand on their own shadow, so their footprint is cleared of it.
            For a = 0 To houses_count - 1
                draw_an_housee(a, True, False, False)
            Next a
        End If

        For a = 0 To areas_countt - 1
            draw_an_areA(a, False, False)
        Next a

        If (show_structure_hatchh Or show_structure_line) = True Then
            For a = 0 To houses_count - 1
                draw_an_housee(a, False, False, False)
            Next a
        End If

        For a = 0 To pt_count - 1
            draw_an_PT(a, False)
        Next a

        For a = 0 To data_count - 1
            update_tree_proximityy(a)
        Next a

        'DRAW trace SHADOW
        If show_trace_shadd = True Then
            For a = 0 To data_count - 1
                If tree_data_catt_nsgggg(a) = 0 And load_tree_xyz(a) = True Then dsp_trace_shadow(a)
            Next a
        End If

        'DRAW true SHADOW
        If show_true_shad = True And data_count <> 0 Then
            universal_alt_azi_statuss = calc_alt_and_lan_check_sm2(True, time_is_local, cmin, cday, cmonth)
            For a = 0 To data_count - 1
                If tree_data_catt_nsgggg(a) = 0 Then
                    unpack_data_linea(data(a))
                    fields_svr_disabledd = unpack_svr_disabledd
                    fields_svr_mtypa = unpack_svr_mtypa
                    ' A closed line keeps its shadow outline in map position, not about a vertex.
                    If fields_svr_mtypa = 3 And fields_svr_disabledd = False Then draw_true_line_closed_shadoww(a)
                    If load_tree_xyz(a) = True Then
                        If tree_centre_on_screen(a) = True And tree_data_loadedd(a) = True Then rebuild_true_shadow(a)
                        draw_true_shadoww(a)
                    End If
                End If
            Next a
        End If

        If show_canopy = True Then
            For a = 0 To data_count - 1
                unpack_data_linea(data(a))
                fields_svr_mtypa = unpack_svr_mtypa
                If (fields_svr_mtypa = 0 Or fields_svr_mtypa = 1) Then
                    decode_xyz_field_stringy(unpack_svr_xyz)
                    dsp_canopy_outline(a)
                End If
            Next a
        End If

        ' The current tree's shadows are hatched over the others.
        If doing_a_current_hatched_trace_shadow >= 0 Then
            a = doing_a_current_hatched_trace_shadow
            load_xya_from_drawstak(trace_shad_xy_drawstakk, trace_rebuild_index(a), trace_rebuild_count(a), 1)
            draw_trace_arrayy(0, xya_plot_array_count, 10, doing_a_current_shadow_x, doing_a_current_shadow_y, True)
        End If
        If doing_a_current_hatched_true_shadoww >= 0 Then
            a = doing_a_current_hatched_true_shadoww
            load_xya_from_drawstak(true_shad_xy_drawstakk, true_rebuild_indexx(a), true_rebuild_count(a), 1)
            draw_true_shadow_array(a, 0, xya_plot_array_count, doing_a_current_shadow_x, doing_a_current_shadow_y, True, True, False)
        End If

        For a = 0 To data_count - 1
            unpack_data_linea(data(a))
            fields_svr_disabledd = unpack_svr_disabledd
            fields_svr_mtypa = unpack_svr_mtypa
            decode_xyz_field_stringy(unpack_svr_xyz)
            If xyz_count <> 0 And tree_centre_on_screen(a) = True Then
                ' Lines join their vertices, and a closed line returns to the first.
                If fields_svr_mtypa >= 2 And xyz_count > 1 Then
                    gp_pen.Width = 2
                    gp_pen.Color = Color.FromArgb(Clayer_systcoll(5))
                    For c = 1 To xyz_count - 1
                        draw_line(-1, False, xyz_array(0, c - 1), xyz_array(1, c - 1) * -1, xyz_array(0, c), xyz_array(1, c) * -1, 0, 0)
                    Next c
                    If fields_svr_mtypa = 3 Then draw_line(-1, False, xyz_array(0, xyz_count - 1), xyz_array(1, xyz_count - 1) * -1, xyz_array(0, 0), xyz_array(1, 0) * -1, 0, 0)
                End If
                dsp_tree_symbols(a)
                ' The current vertex of the current tree carries the pick marker.
                If current_index = a Then
                    If current_vertex < 0 Or current_vertex >= xyz_count Then current_vertex = 0
                    get_pix_poz_in_xx1_yy1(xyz_array(0, current_vertex), xyz_array(1, current_vertex) * -1)
                    dsp_picked_location(CInt(xx1), CInt(yy1))
                End If
            End If
        Next a

        If show_area_shad_overlap = True And areas_current >= 0 Then
            If areas_legall(areas_current) = 0 Then draw_area_shadow_overlap()
        End If

        If radial_measure = True And current_index >= 0 Then
            If load_tree_xyz(current_index) = True Then
                If current_vertex < 0 Or current_vertex >= xyz_count Then current_vertex = 0
                do_radial_measure_gfx(current_vertex)
            End If
        End If

        do_user_circle(0)
        do_user_circle(1)
        do_user_xcircles()
        For a = 0 To 3
            If blip_status(a) = True Then draw_picked_marker_cood_pixelrad(blip_x(a), blip_y(a) * -1, 0, blip_text(a))
        Next a
        ' The image base point, the handle that opens the image menu.
        If map_bitmap_status = True Then
            If rotate_menu = True Then
                draw_picked_marker_cood_pixelrad(map_bitmap_rot_x, map_bitmap_rot_y * -1, 2, "")
            Else
                draw_picked_marker_cood_pixelrad(map_bitmap_rot_x, map_bitmap_rot_y * -1, 1, "")
            End If
        End If
        dsp_build_items(False)

        If show_sun_symbol = True And current_index >= 0 Then
            If load_tree_xyz(current_index) = True Then
                If current_vertex < 0 Or current_vertex >= xyz_count Then current_vertex = 0
                dsp_sun_iconn(xyz_array(0, current_vertex), xyz_array(1, current_vertex))
            End If
        End If

        do_title_border_ashadd()
        do_title_sun_box()
        draw_latlong_box()
        If inc_modar = True Then draw_lock_mess(False)

        If Not (c_bit Is Nothing) Then c_bit.Dispose()
        If Not (c_gra Is Nothing) Then c_gra.Dispose()
        c_bit = New Bitmap(m_bit_width, m_bit_height)
        c_gra = Graphics.FromImage(c_bit)
        c_gra.DrawImage(m_bit, 0, 0)
        mpb.Image = m_bit
        mpb.Refresh()
        map_running = False

        dsp_statistics()
        update_timelab()
    End Sub

    ''' <summary>
    ''' Copies scount stack points from sindex into rows 1 and 2 of xya_plot_array, where the
    ''' drawing routines read them; ysign -1 turns a house shadow's stored y back.
    ''' </summary>
    Private Sub load_xya_from_drawstak(ByVal stak(,) As Double, ByVal sindex As Integer, ByVal scount As Integer, ByVal ysign As Integer)
        xya_plot_array_count = 0
        chk_array("xya_redim", scount, -1, True)
        For b As Integer = sindex To sindex + scount - 1
            xya_plot_array(0, xya_plot_array_count) = 0
            xya_plot_array(1, xya_plot_array_count) = stak(0, b)
            ' House shadow Y is negated when copied back for drawing.
            ' The trace and canopy stacks are copied back unchanged.
            xya_plot_array(2, xya_plot_array_count) = stak(1, b) * ysign
            xya_plot_array_count = xya_plot_array_count + 1
        Next b
    End Sub

    ''' <summary>
    ''' Unpacks record tindex and decodes its vertices into xyz_array. True for a tree (type 0 or
    ''' 1) that is not disabled.
    ''' </summary>
    Private Function load_tree_xyz(ByVal tindex As Integer) As Boolean
        unpack_data_linea(data(tindex))
        fields_svr_marked = unpack_svr_marked
        fields_svr_disabledd = unpack_svr_disabledd
        fields_svr_mtypa = unpack_svr_mtypa
        fields_svr_xyz = unpack_svr_xyz
        If fields_svr_disabledd = True Then Return False
        If fields_svr_mtypa <> 0 And fields_svr_mtypa <> 1 Then Return False
        decode_xyz_field_stringy(fields_svr_xyz)
        Return True
    End Function

    ''' <summary>
    ''' Paints in yellow the part of the current area that the drawn tree and structure shadows
    ''' cover, and puts the shaded share in the area's statistics. The mask is built in P_bit at
    ''' 100 pixels to the meter squared, as the analyser measures it.
    ''' </summary>
    Private Sub draw_area_shadow_overlap()
        setup_an_P_area(areas_current)
        For a As Integer = 0 To data_count - 1
            If true_rebuild_indexx(a) >= 0 And tree_data_catt_nsgggg(a) = 0 Then
                If load_tree_xyz(a) = True Then
                    For c As Integer = 0 To xyz_count - 1
                        draw_an_P_true_shadow(a, c)
                    Next c
                End If
            End If
        Next a
        For a As Integer = 0 To houses_count - 1
            If house_rebuild_index(a) >= 0 Then draw_an_P_house_AREA(a)
        Next a
        Dim shaded As Single = countup_Pixy() / 100
        If shaded > areas_areakk(areas_current) Then shaded = areas_areakk(areas_current)
        targop_text = "Shadowed: " & Round(shaded, 1) & m2 & " (" & get_area_overlap_percentage(areas_areakk(areas_current), shaded) & "%)" & nl
        draw_overlay_image()
    End Sub

    ''' <summary>
    ''' Until the site's latitude and longitude are set, a box at the top right says so; a click
    ''' in it (latlong_rect) opens the setting.
    ''' </summary>
    Private Sub draw_latlong_box()
        If latlong_SETi = True Then
            latlong_rect = Rectangle.Empty
            Exit Sub
        End If
        tp = "Latitude / Longitude not set" & nl & "Click here to set"
        sizeoftext = TextRenderer.MeasureText(tp, pb_txt10)
        latlong_rect = New Rectangle(mpb.Width - sizeoftext.Width - 12, 18, sizeoftext.Width + 8, sizeoftext.Height + 6)
        m_gra.FillRectangle(Brushes.LightYellow, latlong_rect)
        m_gra.DrawRectangle(Pens.Red, latlong_rect)
        m_gra.DrawString(tp, pb_txt10, Brushes.DarkRed, latlong_rect.X + 4, latlong_rect.Y + 3)
    End Sub

    ''' <summary>
    ''' Fills the STATISTICS box: the sun at the map's time, then the current tree, structure,
    ''' area and point.
    ''' </summary>
    Private Sub dsp_statistics()
        calc_altyt(time_is_local, cmin, cday, cmonth)
        Dim sun_text As String = "SUN" & nl & "Altitude: " & Round(alt_in_rad / one_degree, 1) & Chr(176) & nl & "Azimuth: " & Round(azi_in_rad / one_degree, 1) & Chr(176) & nl
        If current_index >= 0 And current_index < data_count Then
            update_fields_userdata(current_index, 1, False)
            treeop_text = "TREE: " & unload_ptt & nl & "Disabled: " & true_yes(fields_svr_disabledd) & nl
            If tree_data_loadedd(current_index) = True Then
                treeop_text = treeop_text & "Height: " & tree_data_hgt(current_index) & "m" & nl
                treeop_text = treeop_text & "Crown Height: " & tree_data_lhgtt(current_index) & "m" & nl
                treeop_text = treeop_text & "Widest Crown: " & Round(get_bigg_cany(current_index, False) / map_units_factor, 2) & "m" & nl
                If canopy_rebuild_area(current_index) >= 0 Then treeop_text = treeop_text & "Canopy Area: " & Round(canopy_rebuild_area(current_index), 1) & m2 & nl
                If true_rebuild_indexx(current_index) >= 0 Then treeop_text = treeop_text & "Shadow Area: " & Round(true_rebuild_area(current_index), 1) & m2 & nl
                get_shad_lennn(current_index)
                If shadow_max_length > 0 Then treeop_text = treeop_text & "Shadow Length: " & Round(shadow_max_length, 1) & "m" & nl
            Else
                treeop_text = treeop_text & "Error" & nl
            End If
        End If
        If houses_current >= 0 And houses_current < houses_count Then
            houseop_text = "STRUCTURE: " & houses_namea(houses_current) & nl & "Height: " & houses_heightt(houses_current) & "m" & nl & "Valid: " & zero_yes(houses_legall(houses_current)) & nl
            If houses_legall(houses_current) = 0 Then houseop_text = houseop_text & "Area: " & Round(houses_areakk(houses_current), 1) & m2 & nl
            If house_rebuild_index(houses_current) >= 0 Then houseop_text = houseop_text & "Shadow Area: " & Round(houses_rebuild_area(houses_current), 1) & m2 & nl
        End If
        If areas_current >= 0 And areas_current < areas_countt Then
            targop_text = "AREA: " & areas_namea(areas_current) & nl & "Valid: " & zero_yes(areas_legall(areas_current)) & nl & targop_text
            If areas_legall(areas_current) = 0 Then targop_text = targop_text & "Area: " & Round(areas_areakk(areas_current), 1) & m2 & nl & "Perimeter: " & Round(areas_perimm(areas_current), 1) & "m" & nl
        End If
        If pt_current >= 0 And pt_current < pt_count Then targop_text = targop_text & "POINT: " & pt_namea(pt_current) & nl
        txt_wind(True, "")
        txt_wind(False, sun_text)
        If treeop_text <> "" Then txt_wind(False, treeop_text)
        If houseop_text <> "" Then txt_wind(False, houseop_text)
        If targop_text <> "" Then txt_wind(False, targop_text)
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        zoomin()
        disp_screens(False, True)
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        zoomout()
        disp_screens(False, True)
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        inc_modar = False
        set_snap_on()
        disp_screens(False, True)
        map_mode = 1095
        update_map_menus()
    End Sub

End Class
End Namespace
