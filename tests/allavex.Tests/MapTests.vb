Imports System.Reflection
Imports allavex
Imports Xunit

' The map jobs: the redraw (dspar) with its draw stacks and the tree data it reads, what it puts
' on the map and in the STATISTICS box, and the map buttons. Module state is shared, so each test
' sets what it reads. The site is London at solar noon on 21 June, when the sun stands due south
' about 62 degrees up.
Public Class MapTests

    ''' <summary>
    ''' Each tree record is name#value pairs ended by ~, and tests append an SVX position to it.
    ''' With uc_percent 80, each 3 m canopy side gives a 2.4 m upper crown (3 × 0.8), as the
    ''' tree-data test checks.
    ''' </summary>
    Private Const tree_rec As String = "tag#1~height#10~crown_height#2~north_canopy#3~east_canopy#3~south_canopy#3~west_canopy#3~uc_percent#80~"

    ''' <summary>
    ''' Builds a fresh form and resets the shared module state it reads: a site at latitude 51.5,
    ''' the clock at minute 720, and the view centred on the origin at zoom 100. Records are stored
    ''' as given, so a record with no SVX part is a tree with no position yet.
    ''' </summary>
    Private Shared Function new_site(ParamArray records() As String) As Form1
        ' Only the test's own form draws.
        ignore_dsp_map_edit_list = True
        Dim f As New Form1()
        fields_count = 0
        f.ensure_file_mandatory_correctorr()
        data_count = 0
        For Each r As String In records
            ' chk_array runs before each store so that data has room at index data_count.
            chk_array("data", 5, 1, False)
            data(data_count) = r
            data_count += 1
        Next
        houses_count = 0 : areas_countt = 0 : pt_count = 0
        ' A value of -1 means nothing is current. The add-button test relies on current_index
        ' being -1.
        areas_current = -1 : houses_current = -1 : pt_current = -1 : current_index = -1
        map_dxf_statas = False : lipoo_total = 0 : map_bitmap_status = False
        ' 1000 units make a metre. A click 50 px right and 20 px up at 0.1 m a pixel is stored as
        ' 5000x2000y, that is 5 m east and 2 m north.
        map_units_factor = 1000 : mapsett_rot_flag = False
        USE_canopy_ULTt = False : USE_height_ULT = False
        lat_in_rad = CSng(51.5 * Math.PI / 180) : long_in_rad = 0 : cyeara = 2019 : def_zonee = 0 : def_hour = 0
        ' cday 20 and cmonth 5 count from zero, so they give 21 June. months(5) is set to June on
        ' the next line for the same reason.
        cmin = 720 : cday = 20 : cmonth = 5 : time_is_local = False
        months(5) = "June" : months_dc(5) = 30
        set_system_col_defaults() : set_system_opa_defaults()
        show_title = False : show_SUNtitle = False : show_area_shad_overlap = False : show_trace_shadd = False
        ' Only the true shadow and the canopy are drawn, so pixel checks see just those two
        ' layers.
        show_true_shad = True : show_true_shadd_hatch = True : show_canopy = True : show_canopy_hatch = False
        latlong_SETi = True
        f.set_data_map_limitz()
        f.GetType().GetMethod("setup_true_trace_canopy_arrayz", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
        set_to_reload_canopy_and_tree_data()
        ' Marks every stack and all tree data for reload, so the first disp_map_screen rebuilds
        ' everything instead of keeping outlines from an earlier test.
        set_to_reload_drawstak_display(True, True, True)
        ' The tests read zoom 100 as 0.1 m a pixel and zoom 200 as 0.2 m a pixel.
        pview_x = 0 : pview_y = 0 : pzoom_ratee = 100
        ignore_dsp_map_screen = False
        Return f
    End Function

    Private Shared Sub set_private(f As Form1, nam As String, vala As Object)
        ' GetField returns Nothing for an unknown name, so a misspelt name ends in a null
        ' reference at SetValue.
        GetType(Form1).GetField(nam, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, vala)
    End Sub

    Private Shared Function get_private(f As Form1, nam As String) As Object
        Return GetType(Form1).GetField(nam, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Private Shared Sub click(c As Control)
        ' Calls the protected OnClick so the button's Click handlers run without a shown window or
        ' real mouse input.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>The map pixel dy pixels below (negative: above) and dx right of the view centre.</summary>
    Private Shared Function map_pixel(dx As Integer, dy As Integer) As Color
        ' Screen y grows downward, so a negative dy is north of the centre on the map.
        Return m_bit.GetPixel(screen_width_halff + dx, screen_height_halff + dy)
    End Function

    ''' <summary>
    ''' Colours are compared as ARGB integers because Color equality also compares names, and a
    ''' colour read back with GetPixel never equals a named colour.
    ''' </summary>
    Private Shared ReadOnly white As Integer = Color.White.ToArgb()

#Region " the redraw "
    <Fact>
    Public Sub The_map_draws_a_trees_noon_shadow_north_of_it_and_none_south()
        Dim f As Form1 = new_site(tree_rec & "SVX#0x0y0z~")
        ' The sun is about 62 degrees up, so a 10 m tree casts a shadow of about 10 / tan 62° ≈
        ' 5.3 m. The point 6 m north at -60 px is therefore shaded, while 6 m south lies past the
        ' 3 m crown and stays white.
        f.disp_map_screen()
        ' At 0.1 m a pixel the 3 m crown reaches 30 px; its shadow falls about 53 px further north.
        Assert.NotEqual(white, map_pixel(0, -60).ToArgb())
        Assert.Equal(white, map_pixel(0, 60).ToArgb())
        ' Checks that the picture box shows the very bitmap the pixels are read from.
        Assert.Same(m_bit, f.mpb.Image)
    End Sub

    <Fact>
    Public Sub Draw_stacks_hold_each_outline_once_and_a_reload_empties_only_the_stacks_asked_for()
        ' Two trees 20 m apart (20000 units), so their outlines cannot merge.
        Dim f As Form1 = new_site(tree_rec & "SVX#0x0y0z~", tree_rec & "SVX#20000x0y0z~")
        f.disp_map_screen()
        Assert.Equal(0, true_rebuild_indexx(0))
        Assert.True(true_rebuild_count(0) > 2)
        ' Tree 1's outline begins right where tree 0's ends, and the total equals the sum of both
        ' counts, so each outline is stored once and back to back.
        Assert.Equal(true_rebuild_count(0), true_rebuild_indexx(1))
        Assert.Equal(true_rebuild_count(0) + true_rebuild_count(1), true_shad_xy_drawstak_count)
        Assert.Equal(144, canopy_shad_xy_drawstak_count)
        ' A second draw reuses the outlines.
        Dim held As Integer = true_shad_xy_drawstak_count
        f.disp_map_screen()
        Assert.Equal(held, true_shad_xy_drawstak_count)
        Assert.Equal(144, canopy_shad_xy_drawstak_count)

        trace_rebuild(0) = False
        ' trace_rebuild(0) was cleared just before, so its staying False shows this reload leaves
        ' the trace flags alone. Only the true-shadow stack is emptied, and the canopy stack keeps
        ' its 144 entries.
        set_to_reload_drawstak_display(False, True, False)
        setup_display_arrayz()
        Assert.Equal(0, true_shad_xy_drawstak_count)
        Assert.Equal(-1, true_rebuild_indexx(1))
        ' An index of -1 together with a rebuild flag marks tree 1's outline to be built again on
        ' the next draw.
        Assert.True(true_rebuildd(1))
        Assert.Equal(144, canopy_shad_xy_drawstak_count)
        Assert.False(trace_rebuild(0))

        set_to_reload_canopy_and_tree_data()
        ' After this, the canopy stack is empty with its index at -1, while tree 1's data reads as
        ' loaded.
        setup_display_arrayz()
        Assert.Equal(0, canopy_shad_xy_drawstak_count)
        Assert.Equal(-1, canopy_rebuild_indexx(0))
        Assert.True(tree_data_loadedd(1))
    End Sub

    <Fact>
    Public Sub The_trace_shadow_covers_the_days_shadows_from_west_round_to_east()
        Dim f As Form1 = new_site(tree_rec & "SVX#0x0y0z~")
        ' The noon-only map leaves 6 m west and 3 m north clear, so a shaded pixel there after the
        ' next draw can only come from the trace.
        f.disp_map_screen()
        Assert.Equal(white, map_pixel(-60, -30).ToArgb())
        show_trace_shadd = True : show_trace_shadd_hatch = True
        f.disp_map_screen()
        Assert.True(trace_rebuild_count(0) > 2)
        ' Morning shadows fall north-west and late afternoon ones east.
        Assert.NotEqual(white, map_pixel(-60, -30).ToArgb())
        Assert.NotEqual(white, map_pixel(60, -30).ToArgb())
        ' The trace flags are shared module state, so they are reset for the other tests.
        show_trace_shadd = False : show_trace_shadd_hatch = False
    End Sub

    <Fact>
    Public Sub Tree_data_takes_the_ultimate_values_in_use_and_an_upper_crown_of_uc_percent()
        new_site(tree_rec & "ultimate_height#15~ultimate_north#5~ultimate_east#6~ultimate_south#7~ultimate_west#8~")
        ' The ultimate values are present but both USE flags are off, so the current height 10 and
        ' canopy 3 are used.
        setup_tree_datar(0)
        Assert.True(tree_data_loadedd(0))
        Assert.Equal(10.0F, tree_data_hgt(0))
        Assert.Equal(2.0F, tree_data_lhgtt(0))
        Assert.Equal(3.0F, tree_data_north_lower(0))
        Assert.Equal(2.4F, tree_data_north_upperr(0), 4)
        Assert.Equal("1", tree_data_tagg(0))

        USE_canopy_ULTt = True : USE_height_ULT = True
        ' With both flags on, the ultimate values replace the current ones: height 15, and west
        ' upper 8 × 0.8 = 6.4.
        setup_tree_datar(0)
        Assert.Equal(15.0F, tree_data_hgt(0))
        Assert.Equal(5.0F, tree_data_north_lower(0))
        Assert.Equal(6.0F, tree_data_east_lower(0))
        Assert.Equal(7.0F, tree_data_south_lower(0))
        Assert.Equal(6.4F, tree_data_west_upper(0), 4)
        USE_canopy_ULTt = False : USE_height_ULT = False
    End Sub

    <Fact>
    Public Sub A_disabled_or_faulty_tree_stays_unloaded_and_a_no_shadow_category_casts_none()
        ' The first record carries SVD#t ahead of the tree fields. The second has a crown height
        ' equal to its 10 m height. The third is in category Oak. All three stand at the origin.
        Dim f As Form1 = new_site("SVD#t~" & tree_rec & "SVX#0x0y0z~",
                                  Replace(tree_rec, "crown_height#2", "crown_height#10") & "SVX#0x0y0z~",
                                  tree_rec & "category#Oak~SVX#0x0y0z~")
        Dim ci As Integer = get_field_index_from_name(name_cat)
        ' Category lists are ~-separated and matched by position. Oak, the first entry, takes the
        ' first colour and the first value of controldata4, which tree_data_catt_nsgggg reports as
        ' 1.
        fields_controldata1(ci) = "Oak~Ash~" : fields_controldata22(ci) = "-65536~-16776961~"
        fields_controldata33(ci) = "1~5~" : fields_controldata4(ci) = "1~0~"
        f.disp_map_screen()
        Assert.False(tree_data_loadedd(0))
        Assert.False(tree_data_loadedd(1))
        Assert.True(tree_data_loadedd(2))
        Assert.Equal(-65536, tree_data_catt_col(2))
        Assert.Equal(1, tree_data_catt_nsgggg(2))
        ' Tree 2 has no outline in the true stack, so the point north of the origin stays white.
        Assert.Equal(-1, true_rebuild_indexx(2))
        Assert.Equal(white, map_pixel(0, -60).ToArgb())
    End Sub

    <Fact>
    Public Sub Stopping_the_map_only_stops_a_draw_in_progress()
        ' The program's own main form, the one the module code draws.
        Dim forms As Object = GetType(Form1).Assembly.GetType("My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim main_form As Form1 = forms.GetType().GetProperty("Form1").GetValue(forms)
        main_form.map_running = False
        stop_ffs = False
        main_mod.map_running = False
        ' With neither flag set, stop_ffs stays False. Setting either the module flag or the form
        ' flag makes stop_da_mapp set it.
        stop_da_mapp()
        Assert.False(stop_ffs)
        main_mod.map_running = True
        stop_da_mapp()
        Assert.True(stop_ffs)
        main_mod.map_running = False
        stop_ffs = False
        main_form.map_running = True
        stop_da_mapp()
        Assert.True(stop_ffs)
        ' Both flags and stop_ffs are shared, so they are cleared again.
        main_form.map_running = False
        stop_ffs = False
    End Sub
#End Region

#Region " what the map shows "
    <Fact>
    Public Sub Statistics_box_reports_the_sun_and_the_current_tree()
        Dim f As Form1 = new_site(tree_rec & "SVX#0x0y0z~")
        ' Makes tree 0 current so the STATISTICS box reports on it.
        current_index = 0 : current_vertex = 0
        f.disp_map_screen()
        Dim st As String = f.opu_tb.Text
        ' Allows 61.x or 62.x around the expected altitude of about 62 degrees.
        Assert.Matches("Altitude: 6[12]\.\d", st)
        Assert.Contains("TREE: 1", st)
        Assert.Contains("Height: 10m", st)
        Assert.Contains("Shadow Area:", st)
        Assert.Contains("Shadow Length: 7", st)
    End Sub

    <Fact>
    Public Sub The_sun_icon_stands_on_the_sun_side_of_the_current_tree()
        Dim f As Form1 = new_site(tree_rec & "SVX#0x0y0z~")
        current_index = 0 : current_vertex = 0
        pzoom_ratee = 200
        ' A 66 px square of plain yellow, so any yellow pixel on the map must come from the icon.
        Dim sun As New Bitmap(66, 66)
        Graphics.FromImage(sun).Clear(Color.Yellow)
        f.ss_image = sun
        show_sun_symbol = True
        f.disp_map_screen()
        ' 13 m south of the tree at 0.2 m a pixel.
        Assert.Equal(Color.Yellow.ToArgb(), map_pixel(0, 65).ToArgb())
        Assert.NotEqual(Color.Yellow.ToArgb(), map_pixel(0, -65).ToArgb())
    End Sub

    <Fact>
    Public Sub Area_overlap_reports_the_shaded_share_of_the_current_area()
        Dim f As Form1 = new_site(tree_rec & "SVX#0x0y0z~")
        chk_array("area", 5, 2, False)
        ' Area 0 lies 3 to 9 m north of the tree, its south part in the shadow that ends near 7.7 m;
        ' area 1 as far south.
        Dim ys() As Double = {3000, 9000, -9000, -3000}
        For a As Integer = 0 To 1
            ' areas_pozz is indexed by corner, axis (0 for x, 1 for y) and area. Each area is 4 m
            ' wide (±2000 units). areas_builtt False makes the area get built on the next draw.
            areas_pozz(0, 0, a) = -2000 : areas_pozz(0, 1, a) = ys(a * 2)
            areas_pozz(1, 0, a) = 2000 : areas_pozz(1, 1, a) = ys(a * 2)
            areas_pozz(2, 0, a) = 2000 : areas_pozz(2, 1, a) = ys(a * 2 + 1)
            areas_pozz(3, 0, a) = -2000 : areas_pozz(3, 1, a) = ys(a * 2 + 1)
            areas_pozz_count(a) = 4 : areas_builtt(a) = False : areas_namea(a) = "A" & a
        Next
        areas_countt = 2
        show_area_shad_overlap = True
        ' The overlap flag is set before this call and cleared again before the first draw.
        LOCKBIT_make_lookup_table()
        areas_current = 0
        show_area_shad_overlap = False
        f.disp_map_screen()
        ' Takes the colours without the overlay: 3.5 m north lies in the shadow, and 8.5 m north
        ' lies beyond its end near 7.7 m.
        Dim shaded As Color = map_pixel(0, -35), clear As Color = map_pixel(0, -85)
        show_area_shad_overlap = True
        f.disp_map_screen()
        Dim m = System.Text.RegularExpressions.Regex.Match(f.opu_tb.Text, "Shadowed: .*\((\d+)%\)")
        Assert.True(m.Success)
        ' If the shadow spanned the full 4 m width, the share would be about (7.7 − 3) / 6 ≈ 78%.
        ' The wide range allows for the outline's shape.
        Assert.InRange(CInt(m.Groups(1).Value), 30, 90)
        ' The yellow goes over the shaded part only.
        Assert.NotEqual(shaded, map_pixel(0, -35))
        Assert.Equal(clear, map_pixel(0, -85))
        areas_current = 1
        f.disp_map_screen()
        ' Area 1 lies south of the tree, where there is no noon shadow.
        Assert.Contains("(0%)", f.opu_tb.Text)
    End Sub

    <Fact>
    Public Sub Distance_overlay_measures_out_from_the_current_tree()
        Dim f As Form1 = new_site(tree_rec & "SVX#0x0y0z~")
        current_index = 0 : current_vertex = 0
        f.disp_map_screen()
        ' Checks first that the point is not red without the overlay, so the red afterwards comes
        ' from radial_measure.
        Assert.NotEqual(Color.Red.ToArgb(), map_pixel(100, 0).ToArgb())
        set_private(f, "radial_measure", True)
        f.disp_map_screen()
        ' The 20 m radius runs east through 10 m, 100 px at 0.1 m a pixel.
        Assert.Equal(Color.Red.ToArgb(), map_pixel(100, 0).ToArgb())
    End Sub

    <Fact>
    Public Sub Lat_long_box_shows_until_the_site_is_set_and_zoom_lock_is_flagged()
        Dim f As Form1 = new_site(tree_rec & "SVX#0x0y0z~")
        latlong_SETi = False
        set_private(f, "inc_modar", True)
        f.disp_map_screen()
        Dim r As Rectangle = get_private(f, "latlong_rect")
        Assert.False(r.IsEmpty)
        ' The lat-long rectangle must be non-empty and lie wholly inside the picture box.
        Assert.True(New Rectangle(0, 0, f.mpb.Width, f.mpb.Height).Contains(r))
        Assert.Equal(Color.Orange.ToArgb(), m_bit.GetPixel(f.mpb.Width \ 2 - 28, 4).ToArgb())
        latlong_SETi = True
        ' Both settings are restored, and the rectangle and the orange pixel near the top centre
        ' must then be gone.
        set_private(f, "inc_modar", False)
        f.disp_map_screen()
        Assert.True(CType(get_private(f, "latlong_rect"), Rectangle).IsEmpty)
        Assert.NotEqual(Color.Orange.ToArgb(), m_bit.GetPixel(f.mpb.Width \ 2 - 28, 4).ToArgb())
    End Sub
#End Region

#Region " map buttons "
    <Fact>
    Public Sub Zoom_buttons_step_the_zoom_as_the_wheel_does()
        Dim f As Form1 = new_site()
        pzoom_ratee = 2
        click(f.Button14)
        ' Button14 divides the zoom by 1.4. Two presses of Button15 then give 2 / 1.4 × 1.4 × 1.4
        ' = 2.8, checked to 9 places.
        Assert.Equal(2 / 1.4, pzoom_ratee, 9)
        click(f.Button15)
        click(f.Button15)
        Assert.Equal(2 * 1.4, pzoom_ratee, 9)
    End Sub

    <Fact>
    Public Sub Pick_button_plots_the_current_object_where_the_map_is_clicked_and_add_arms_a_new_one()
        Dim f As Form1 = new_site(tree_rec)
        f.disp_map_screen()
        ' Stops the combo box's own handler from reacting to the item being added and selected.
        set_private(f, "ignore_cb_cb", True)
        f.cb_mode.Items.Add("1")
        f.cb_mode.SelectedIndex = 0
        current_index = 0
        fields_svr_disabledd = False
        click(f.Button16)
        Assert.Equal(95S, get_private(f, "map_mode"))
        ' A left mouse-up 50 px right of and 20 px above the centre plots the current tree there.
        ' Data y is north, unlike screen y.
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.mpb, New Object() {New MouseEventArgs(MouseButtons.Left, 1, screen_width_halff + 50, screen_height_halff - 20, 0)})
        ' unpack_data_linea fills unpack_svr_xyz from the stored record.
        unpack_data_linea(data(0))
        Assert.Equal("5000x2000y0z", unpack_svr_xyz)

        current_index = -1
        ' With no current object, Button17 sets map_mode 1095 rather than 95.
        click(f.Button17)
        Assert.Equal(1095S, get_private(f, "map_mode"))
    End Sub

    <Fact>
    Public Sub Zoom_object_button_centres_the_map_on_the_current_object()
        Dim f As Form1 = new_site(tree_rec & "SVX#5000x7000y0z~")
        current_index = 0
        click(f.Button27)
        Assert.Equal(5000.0, pview_x)
        ' The view's y is the negated data y, matching the screen's downward y.
        Assert.Equal(-7000.0, pview_y)
    End Sub

    <Fact>
    Public Sub Finished_button_closes_the_shape_being_picked()
        Dim f As Form1 = new_site()
        chk_array("area", 5, 1, False)
        areas_pozz_count(0) = 0 : areas_namea(0) = "A" : areas_countt = 1 : areas_current = 0
        ' Puts the form in the mode the finish button acts on, with three picked corners of a 4 m
        ' by 3 m triangle.
        set_private(f, "map_mode", 14001S)
        chk_array("xyz_pick", 5, 3, False)
        xyz_pick_count = 3
        xyz_pick_arrayy(0, 0) = 0 : xyz_pick_arrayy(1, 0) = 0
        xyz_pick_arrayy(0, 1) = 4000 : xyz_pick_arrayy(1, 1) = 0
        xyz_pick_arrayy(0, 2) = 4000 : xyz_pick_arrayy(1, 2) = 3000
        click(f.map_ml_fin_but)
        Assert.Equal(3, areas_pozz_count(0))
        Assert.Equal(3000.0, areas_pozz(2, 1, 0))
        ' The picked points become area 0's three corners, and map_mode returns to 0.
        Assert.Equal(0S, get_private(f, "map_mode"))
    End Sub
#End Region

End Class
