Imports System.IO
Imports System.Reflection
Imports allavex
Imports Xunit

' The rules carried by the Form1 and map form helpers: map and work space limits, user circle
' crossings, snapping, the tree fields a database must hold, field edits, structure shadows, the
' ArborCAD import and the map statistics. Module state is shared, so each test sets what it reads.
Public Class FormHelperTests

    Private Shared Sub set_private(f As Form1, nam As String, vala As Object)
        ' Private instance fields of Form1 are set by reflection. A misspelt name makes GetField
        ' return Nothing, and the SetValue call then throws.
        GetType(Form1).GetField(nam, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, vala)
    End Sub

    Private Shared Sub clear_objects()
        ' Resets the counts and status flags of every object kind the limit and work-space
        ' routines read. Only the objects a test adds then take part.
        data_count = 0 : houses_count = 0 : areas_countt = 0 : pt_count = 0
        map_dxf_statas = False : lipoo_total = 0 : map_bitmap_status = False
    End Sub

    Private Shared Sub add_house(ParamArray xy() As Double)
        ' xy holds x,y pairs. Each pair fills the next vertex slot of a new structure at index
        ' houses_count, with x in column 0 and y in column 1. The count goes up only after all
        ' vertices are stored.
        chk_array("house", 1, 1, False)
        houses_pozz_count(houses_count) = 0
        For i As Integer = 0 To xy.Length - 1 Step 2
            houses_pozz(houses_pozz_count(houses_count), 0, houses_count) = xy(i)
            houses_pozz(houses_pozz_count(houses_count), 1, houses_count) = xy(i + 1)
            houses_pozz_count(houses_count) += 1
        Next
        houses_count += 1
    End Sub

    ''' <summary>Area of the outline left in xya_plot_array, in map units squared.</summary>
    Private Shared Function outline_area() As Double
        ' This is the shoelace sum over rows 1 (x) and 2 (y), with Mod wrapping the last vertex
        ' back to the first. Taking the absolute value makes clockwise and anticlockwise outlines
        ' give the same area; for example, the square 0,0 10,0 10,10 0,10 sums to 200 and gives
        ' 100.
        Dim s As Double = 0
        For i As Integer = 0 To xya_plot_array_count - 1
            Dim k As Integer = (i + 1) Mod xya_plot_array_count
            s += xya_plot_array(1, i) * xya_plot_array(2, k) - xya_plot_array(1, k) * xya_plot_array(2, i)
        Next
        Return Math.Abs(s) / 2
    End Function

    Private Shared Function outline_limit(row As Integer, want_max As Boolean) As Double
        ' Starts from vertex 0, so the outline must hold at least one vertex. want_max picks the
        ' largest value of the row, otherwise the smallest.
        Dim v As Double = xya_plot_array(row, 0)
        For i As Integer = 1 To xya_plot_array_count - 1
            If want_max Then v = Math.Max(v, xya_plot_array(row, i)) Else v = Math.Min(v, xya_plot_array(row, i))
        Next
        Return v
    End Function

#Region " map limits "
    <Fact>
    Public Sub Data_limits_cover_trees_lines_structures_areas_and_points_with_y_downward()
        Dim f As New Form1()
        clear_objects()
        map_units_factor = 1000
        chk_array("data", 5, 2, False)
        ' The tree at (1000, 2000) and the line from (0, 0) to (5000, -3000) join the structure,
        ' area and point in the limits.
        data(0) = "tag#1~SVX#1000x2000y0z~" : data(1) = "SVM#2~SVX#0x0y0z5000x-3000y0z~" : data_count = 2
        add_house(4000, 500, 6000, 500, 6000, 2500)
        chk_array("area", 5, 1, False)
        areas_pozz(0, 0, 0) = -2000 : areas_pozz(0, 1, 0) = 1000 : areas_pozz_count(0) = 1 : areas_countt = 1
        chk_array("pt", 5, 1, False)
        pt_pozz(0, 0) = 0 : pt_pozz(1, 0) = 8000 : pt_count = 1

        f.set_data_map_limitz()

        ' The x range runs from the area's -2000 to the structure's 6000. The y limits are the map
        ' y values negated: the point at y 8000 gives y1 -8000, and the line vertex at -3000 gives
        ' y2 3000.
        Assert.True(data_map_status)
        Assert.Equal(-2000.0, data_map_x1)
        Assert.Equal(6000.0, data_map_x2)
        Assert.Equal(-8000.0, data_map_y1)
        Assert.Equal(3000.0, data_map_y2)
    End Sub

    <Fact>
    Public Sub A_lone_tree_is_widened_by_ten_meters_and_no_objects_leave_no_data_limits()
        Dim f As New Form1()
        clear_objects()
        map_units_factor = 1000
        chk_array("data", 5, 1, False)
        data(0) = "SVX#100x200y0z~" : data_count = 1
        f.set_data_map_limitz()
        ' A lone tree has no extent, so it is widened by 10 m each way, which is 10000 map units
        ' at factor 1000. Its y of 200 is negated to -200 before widening.
        Assert.Equal(100.0 - 10000, data_map_x1)
        Assert.Equal(100.0 + 10000, data_map_x2)
        Assert.Equal(-200.0 - 10000, data_map_y1)
        Assert.Equal(-200.0 + 10000, data_map_y2)

        ' A record with no SVX position gives nothing to measure, so data_map_status becomes
        ' False.
        data(0) = "tag#1~" ' a row with no position
        f.set_data_map_limitz()
        Assert.False(data_map_status)
    End Sub

    <Fact>
    Public Sub Work_space_joins_data_map_and_image_but_not_an_unloaded_map()
        Dim f As New Form1()
        clear_objects()
        data_map_status = True : data_map_x1 = 0 : data_map_y1 = 0 : data_map_x2 = 10 : data_map_y2 = 10
        ' These map limits are set while map_dxf_statas is still False. They must be ignored, so
        ' the work space equals the data limits.
        dxf_map_x1 = -50 : dxf_map_y1 = 5 : dxf_map_x2 = 5 : dxf_map_y2 = 70
        f.update_work_spacee()
        Assert.True(work_map_status)
        Assert.Equal(0.0, work_map_x1)
        Assert.Equal(10.0, work_map_y2)

        ' Once the map counts as loaded (status set and one entity) and the image is on, the work
        ' space is the union of all three. x1 -50 and y2 70 come from the map, while y1 -20 and x2
        ' 90 come from the image.
        map_dxf_statas = True : lipoo_total = 1
        map_bitmap_status = True : bitmap_map_x1 = 1 : bitmap_map_y1 = -20 : bitmap_map_x2 = 90 : bitmap_map_y2 = 2
        f.update_work_spacee()
        Assert.Equal(-50.0, work_map_x1)
        Assert.Equal(-20.0, work_map_y1)
        Assert.Equal(90.0, work_map_x2)
        Assert.Equal(70.0, work_map_y2)

        clear_objects() : data_map_status = False
        f.update_work_spacee()
        Assert.False(work_map_status)
    End Sub

    <Fact>
    Public Sub Image_limits_follow_its_scale_and_turn_clockwise_about_the_rotation_centre()
        Dim f As New Form1()
        map_bitmap = New Bitmap(200, 100)
        map_bitmap_status = True
        ' A 200 by 100 image at scale 0.5 covers 100 by 50 map units centred on (300, 50). That
        ' gives x 250 to 350, and y -75 to -25 once the centre's y is negated.
        map_bitmap_scale_x = 0.5 : map_bitmap_scale_y = 0.5
        map_bitmap_x = 300 : map_bitmap_y = 50
        map_bitmap_rot_x = 0 : map_bitmap_rot_y = 0
        map_bitmap_rotate = 0
        f.set_bitmap_limits()
        Assert.Equal(250.0, bitmap_map_x1, 6)
        Assert.Equal(350.0, bitmap_map_x2, 6)
        Assert.Equal(-75.0, bitmap_map_y1, 6)
        Assert.Equal(-25.0, bitmap_map_y2, 6)

        ' A quarter turn about the origin takes the centre (300, 50) to (50, -300).
        map_bitmap_rotate = 90
        ' After the turn, width and height swap about the new centre. x becomes 50 ± 25 and y
        ' becomes the negated -300 ± 50.
        f.set_bitmap_limits()
        Assert.Equal(25.0, bitmap_map_x1, 6)
        Assert.Equal(75.0, bitmap_map_x2, 6)
        Assert.Equal(250.0, bitmap_map_y1, 6)
        Assert.Equal(350.0, bitmap_map_y2, 6)
        ' The image flag is shared, so it is cleared so that later work-space tests see no image.
        map_bitmap_status = False
    End Sub

    <Fact>
    Public Sub User_circles_cross_at_two_points_only_when_both_are_placed_and_meet()
        Dim f As New Form1()
        map_units_factor = 1
        ucircle_pickedd(0) = True : ucircle_x(0) = 0 : ucircle_y(0) = 0 : ucircle_diam(0) = 5
        ucircle_pickedd(1) = True : ucircle_x(1) = 8 : ucircle_y(1) = 0 : ucircle_diam(1) = 5
        ' With map_units_factor 1 and centres 8 apart, the expected crossings at x 4 and y ±3 lie
        ' 5 from each centre, a 3-4-5 triangle. Each circle's value of 5 is therefore met at a
        ' distance of 5 here.
        f.update_crossing_user_circles()
        Assert.True(uxcircle_stat(0) And uxcircle_stat(1))
        Assert.Equal(4.0, uxcircle_x(0), 6)
        Assert.Equal(4.0, uxcircle_x(1), 6)
        Assert.Equal(0.0, uxcircle_y(0) + uxcircle_y(1), 6)
        Assert.Equal(3.0, Math.Abs(uxcircle_y(0)), 6)

        ' At 20 apart the circles cannot meet, so both crossing flags must clear. With one circle
        ' not picked, no crossing is reported either.
        ucircle_x(1) = 20
        f.update_crossing_user_circles()
        Assert.False(uxcircle_stat(0) Or uxcircle_stat(1))

        ucircle_x(1) = 8 : ucircle_pickedd(1) = False
        f.update_crossing_user_circles()
        Assert.False(uxcircle_stat(0))
        map_units_factor = 1000
    End Sub

    <Fact>
    Public Sub A_pick_takes_the_locked_entity_only_while_snap_is_on_and_preferred()
        Dim f As New Form1()
        ' Locks the pick to an entity of type 20 at (123, -456). With a half screen of 100, view
        ' at 0 and zoom 1, pixel (110, 100) maps to x 10.
        set_private(f, "mouse_lock_typar", 20)
        set_private(f, "mouse_lock_true_x", 123.0)
        set_private(f, "mouse_lock_true_y", -456.0)
        screen_width_halff = 100 : screen_height_halff = 100
        pview_x = 0 : pview_y = 0 : zoom_rrate = 1

        set_private(f, "snap_mode_user_preff", True)
        f.set_snap_on()
        ' With snap on and the user preference set, the locked point is taken. Its y comes back
        ' negated as 456.
        f.get_snap_or_map_poz(110, 100)
        Assert.Equal(123.0, got_map_x)
        Assert.Equal(456.0, got_map_yy)

        ' With snap off, the raw map position is used and the entity type is 999. With the
        ' preference off, snap on alone does not take the lock either.
        f.set_snap_off()
        f.get_snap_or_map_poz(110, 100)
        Assert.Equal(10.0, got_map_x)
        Assert.Equal(CShort(999), got_map_tt)

        set_private(f, "snap_mode_user_preff", False)
        f.set_snap_on()
        f.get_snap_or_map_poz(110, 100)
        Assert.Equal(10.0, got_map_x)
    End Sub
#End Region

#Region " fields "
    <Fact>
    Public Sub Every_tree_field_is_ensured_once_and_a_present_field_keeps_its_settings()
        Dim f As New Form1()
        fields_count = 0
        chk_field_array(5, False, 0)
        preset_blank_fields(0)
        ' Starts from one field, height, with a non-default type of 105. The call must add every
        ' other tree field up to name_field_count and keep 105 on the height field that was
        ' already there.
        fields_name(0) = "height" : fields_typea(0) = 105 : fields_count = 1

        f.ensure_file_mandatory_correctorr()
        Assert.Equal(CInt(name_field_count), fields_count)
        For Each nam In {name_type, name_tag, name_uhgt, name_hgt, name_cat, name_name, name_chgt, name_n, name_e, name_s, name_w, name_un, name_ue, name_us, name_uw, name_xyz, name_ucp}
            Assert.True(get_field_index_from_name(nam) >= 0, nam)
        Next
        Assert.Equal(CShort(105), fields_typea(get_field_index_from_name(name_hgt)))
        Assert.Equal(CShort(100), fields_typea(get_field_index_from_name(name_xyz)))
        Assert.Equal(CShort(130), fields_typea(get_field_index_from_name(name_cat)))
        Assert.True(fields_mandatory(1, get_field_index_from_name(name_chgt)))

        ' A second call finds every field present and adds none.
        f.ensure_file_mandatory_correctorr()
        Assert.Equal(CInt(name_field_count), fields_count)
    End Sub

    <Fact>
    Public Sub Ultimate_fields_are_mandatory_only_while_their_setting_is_used()
        Dim f As New Form1()
        fields_count = 0
        f.ensure_file_mandatory_correctorr()
        ' The canopy setting alone makes the directional ultimate fields mandatory in row 1. The
        ' height setting alone does the same for name_uhgt. Row 0 of the same field stays False.
        USE_canopy_ULTt = True : USE_height_ULT = False
        f.set_ultimate_mandatory()
        Assert.True(fields_mandatory(1, get_field_index_from_name(name_uw)))
        Assert.False(fields_mandatory(1, get_field_index_from_name(name_uhgt)))
        USE_canopy_ULTt = False : USE_height_ULT = True
        f.set_ultimate_mandatory()
        Assert.False(fields_mandatory(1, get_field_index_from_name(name_un)))
        Assert.True(fields_mandatory(1, get_field_index_from_name(name_uhgt)))
        Assert.False(fields_mandatory(0, get_field_index_from_name(name_uhgt)))
        USE_height_ULT = False
    End Sub

    <Fact>
    Public Sub A_list_field_offers_its_list_and_the_choice_is_stored_in_the_record()
        Dim f As New Form1()
        fields_count = 0
        f.ensure_file_mandatory_correctorr()
        Dim k As Integer = get_field_index_from_name(name_type)
        ' The type field's list is stored as ~-terminated entries. edit_the_fieldy is expected to
        ' return False and to load the strip with one item per entry.
        fields_controldata1(k) = "Oak~Ash~"
        chk_array("data", 5, 1, False)
        data(0) = "type#Oak~tag#4~" : data_count = 1 : current_index = 0

        Assert.False(f.edit_the_fieldy(k))
        Assert.Equal(2, f.axon_strip.Items.Count)
        Assert.Equal("Ash", f.axon_strip.Items(1).Text)
        ' A click on the strip reaches the form through the strip's ItemClicked event.
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.axon_strip, {New ToolStripItemClickedEventArgs(f.axon_strip.Items(1))})
        ' After the click, the record is rewritten with type "Ash", and the tag already in it is
        ' kept.
        unpack_data_linea(data(0))
        Assert.Equal("Ash", get_raw_name_data(name_type, False))
        Assert.Equal("4", get_raw_name_data(name_tag, False))
        ' The strip is hidden and current_index is cleared so that later tests find no open edit.
        f.axon_strip.Hide()
        current_index = -1
    End Sub
#End Region

#Region " structure shadows "
    <Fact>
    Public Sub An_L_shaped_structure_shadow_fills_only_what_the_walls_sweep()
        Dim f As New Form1()
        clear_objects()
        map_units_factor = 1
        ' An L of footprint 300, that is 20 by 20 less a 10 by 10 notch. The second structure is
        ' the same outline in the other winding order and must give the same shadow. The third has
        ' only two vertices.
        add_house(0, 0, 20, 0, 20, 10, 10, 10, 10, 20, 0, 20)
        add_house(0, 20, 10, 20, 10, 10, 20, 10, 20, 0, 0, 0) ' the same outline clockwise
        add_house(0, 0, 5, 0)
        houses_heightt(0) = 5 : houses_heightt(1) = 5 : houses_heightt(2) = 5
        ' With the sun 45 degrees up, a 5 m wall casts a 5 m shadow. At factor 1 that is 5 map
        ' units.
        alt_in_rad = CSng(Math.PI / 4) : dt_angle_rad = 0 ' sun at 45 degrees, shadow due north

        For h As Integer = 0 To 1
            f.Process_house_shadow(h)
            ' Footprint 300 plus the 5 m sweep of both north walls: the notch is not filled in.
            Assert.Equal(400.0, outline_area(), 4)
            ' Shadow outlines hold y negated. So the top at map y 20 plus the 5 shadow appears as
            ' -25, and the base at 0 as 0.
            Assert.Equal(20.0, outline_limit(1, True), 4)
            Assert.Equal(-25.0, outline_limit(2, False), 4)
            Assert.Equal(0.0, outline_limit(2, True), 4)
        Next

        ' Towards the north-west the shadow of the lower arm runs into the upper arm: the overlap
        ' (a triangle of legs a) is counted once, where a = 5 / Sqrt(2) is each offset component.
        dt_angle_rad = CSng(7 * Math.PI / 4)
        f.Process_house_shadow(0)
        Dim a As Double = 5 / Math.Sqrt(2)
        Assert.Equal(300 + 40 * a - a * a / 2, outline_area(), 3)

        f.Process_house_shadow(2)
        ' The two-vertex structure encloses nothing, so it leaves no outline points.
        Assert.Equal(0, xya_plot_array_count)
        map_units_factor = 1000
    End Sub

    <Fact>
    Public Sub A_structure_at_midsummer_noon_in_London_casts_its_shadow_north()
        Dim f As New Form1()
        clear_objects()
        map_units_factor = 1000
        mapsett_rot_flag = False
        lat_in_rad = CSng(51.5 * Math.PI / 180) : long_in_rad = 0
        cyeara = 2019
        ' Solar noon on 21 June: the sun stands due south, about 62 degrees up.
        Assert.True(calc_alt_and_lan_check_sm2(False, False, 720, 20, 5))
        Assert.InRange(alt_in_rad * 180 / Math.PI, 61.5, 62.4)
        add_house(0, 0, 10000, 0, 10000, 10000, 0, 10000)
        houses_heightt(0) = 10
        f.Process_house_shadow(0)
        ' Shadow length is height divided by tan(altitude), times 1000 for map units. At about 62
        ' degrees, tan is about 1.88, giving roughly 5.3 m or 5300 units.
        Dim shad As Double = 10 / Math.Tan(alt_in_rad) * 1000
        Assert.Equal(0.0, outline_limit(1, False), 0)
        Assert.Equal(10000.0, outline_limit(1, True), 0)
        Assert.Equal(-(10000 + shad), outline_limit(2, False), 0)
        ' With the sun due south, the outline is the square stretched north by the shadow. Its
        ' area must match 10000 × (10000 + shad) to within one part in 100000.
        Assert.InRange(outline_area() / (10000 * (10000 + shad)), 0.99999, 1.00001)
    End Sub
#End Region

#Region " ArborCAD import "
    <Fact>
    Public Sub ArborCAD_rows_become_tree_records_with_positions_in_map_units()
        Dim f As New Form1()
        clear_objects()
        map_units_factor = 1000
        add_house(0, 0, 5, 0, 5, 5)
        Dim p As String = Path.Combine(Path.GetTempPath(), "h3b_" & Guid.NewGuid().ToString("N") & ".axc")
        ' Row 1 has a single X and Y, giving a point. Row 2 has space-separated lists of four X
        ' and four Y values, giving a multi-vertex entity.
        File.WriteAllLines(p, {"Tag,Name,Height,Crown Height,North_Canopy,Category,Notes,X,Y",
                               "1,Oak,12,3,4.5,A,old,10.5,20",
                               "2,Hedge,3,1,1,B,,0 5 5 0,0 0 5 0"})
        f.load_arborcad_filee(p)
        File.Delete(p)

        Assert.Equal(2, data_count)
        ' The structure added before the load is expected to be gone afterwards.
        Assert.Equal(0, houses_count)
        unpack_data_linea(data(0))
        Assert.Equal("1", get_raw_name_data(name_tag, False))
        Assert.Equal("Oak", get_raw_name_data(name_name, False))
        ' Crown height and North_Canopy land in the tree fields, while the test expects nothing
        ' under "Notes". Point coordinates 10.5 and 20 are scaled by 1000.
        Assert.Equal("3", get_raw_name_data(name_chgt, False))
        Assert.Equal("4.5", get_raw_name_data(name_n, False))
        Assert.Equal("", get_raw_name_data("Notes", False))
        Assert.Equal(CShort(0), unpack_svr_mtypa)
        Assert.Equal("10500x20000y0z", unpack_svr_xyz)
        unpack_data_linea(data(1))
        ' The list row becomes type 2 with four vertices, each value scaled by 1000, so 5 becomes
        ' 5000.
        Assert.Equal(CShort(2), unpack_svr_mtypa)
        decode_xyz_field_stringy(unpack_svr_xyz)
        Assert.Equal(4, xyz_count)
        Assert.Equal(5000.0, xyz_array(1, 2))
    End Sub
#End Region

#Region " map form "
    <Fact>
    Public Sub Map_stats_count_entities_by_kind_and_visible_layers()
        Dim d As New dxf_form()
        map_dxf_statas = True
        lipoo_total = 3
        ' Entities are counted by kind code: the two of code 20 are expected as lines and the one
        ' of code 10 as a circle. Only one of the two layers has its visible flag set.
        chk_array("lipodk", 3, -1, True) : lipkode(0) = 20 : lipkode(1) = 10 : lipkode(2) = 20
        total_nlayers = 2
        chk_array("dxf_layers", 2, -1, True) : nlayers_stata(0) = True : nlayers_stata(1) = False
        lipod_xy_stak_totall = 5 : lipoo_text_total = 0
        dxf_map_x1 = 0 : dxf_map_x2 = 12.25 : dxf_map_y1 = -3 : dxf_map_y2 = 1
        Dim st As String = d.get_map_stats()
        Assert.Contains("Entities: 3", st)
        Assert.Contains("Lines: 2", st)
        Assert.Contains("Circles: 1", st)
        ' With no text entities, the text line is left out of the statistics entirely.
        Assert.DoesNotContain("Text:", st)
        Assert.Contains("Layers: 2 (1 visible)", st)
        Assert.Contains("Vertices: 5", st)

        map_dxf_statas = False
        Assert.Equal("No Map Loaded.", d.get_map_stats())
        ' These totals are shared, so they are reset for later tests.
        lipoo_total = 0 : total_nlayers = 0 : current_nlayers = -1
    End Sub

    <Fact>
    Public Sub A_file_name_becomes_a_legal_layer_name_or_nothing()
        Dim d As New dxf_form()
        ' Spaces, hyphens and periods each become an underscore.
        Assert.Equal("Road_Edge_2012_v3", d.force_to_layer_spec("Road Edge-2012.v3"))
        ' The result for a name with parentheses must pass text_chk type 1. A name of only
        ' separators gives an empty string.
        Assert.True(text_chk(1, d.force_to_layer_spec("(Wood) land"), "", True, False))
        Assert.Equal("", d.force_to_layer_spec("--.--"))
    End Sub

    <Fact>
    Public Sub The_map_form_work_area_is_the_loaded_map()
        Dim d As New dxf_form()
        work_map_status = False
        map_dxf_statas = True : lipoo_total = 1
        dxf_map_x1 = -1 : dxf_map_x2 = 9 : dxf_map_y1 = -7 : dxf_map_y2 = 3
        ' dokwork takes the loaded map's limits as the work area as they stand, with no y
        ' negation: y2 is the map's 3. With no map loaded, the status stays False.
        d.dokwork()
        Assert.True(work_map_status)
        Assert.Equal(-1.0, work_map_x1)
        Assert.Equal(3.0, work_map_y2)

        work_map_status = False
        map_dxf_statas = False
        d.dokwork()
        Assert.False(work_map_status)
        lipoo_total = 0
    End Sub
#End Region

End Class
