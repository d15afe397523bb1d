Imports System.IO
Imports allavex
Imports Xunit

' The rules carried by the main_mod helpers: record packing, text checks, geometry and array
' growth. Module state is shared, so each test sets what it reads.
Public Class HelperTests

    Private Shared Sub set_fields(ParamArray spec() As Object)
        ' spec alternates name and type. Each name is also used as the grid title. Every slot is
        ' grown and blanked before it is filled, so values left by earlier tests cannot carry
        ' over.
        fields_count = 0
        For i As Integer = 0 To spec.Length - 1 Step 2
            chk_field_array(5, False, fields_count)
            preset_blank_fields(fields_count)
            fields_name(fields_count) = spec(i)
            fields_gridtitle(fields_count) = spec(i)
            fields_typea(fields_count) = spec(i + 1)
            fields_count += 1
        Next
    End Sub

    Private Shared Sub set_data(ParamArray lines() As String)
        ' Unlike the dialog tests' helper, this one leaves current_index as it is.
        data_count = 0
        For Each l In lines
            chk_array("data", 5, 1, False)
            data(data_count) = l
            data_count += 1
        Next
    End Sub

#Region " records "
    <Fact>
    Public Sub Record_line_unpacks_and_repacks_unchanged()
        ' Records are name#value~ pairs. Entries with the SV prefix fill the unpack_svr_* values
        ' and are not counted, so 3 counts type, notes and empty. A value is split at its first #,
        ' so "a#b" stays whole and repacking gives the same string back.
        Dim line As String = "SVD#t~SVK#t~SVM#2~SVX#1x2y3z~type#A~notes#a#b~empty#~"
        unpack_data_linea(line)
        Assert.True(unpack_svr_disabledd)
        Assert.True(unpack_svr_marked)
        Assert.Equal(CShort(2), unpack_svr_mtypa)
        Assert.Equal("1x2y3z", unpack_svr_xyz)
        Assert.Equal(3, unpack_data_count)
        Assert.Equal("notes", unpack_data_name(1))
        Assert.Equal("a#b", unpack_data_data(1))
        Assert.Equal("", unpack_data_data(2))
        Assert.Equal(line, repack_data_line())
    End Sub

    <Fact>
    Public Sub Unpacking_a_record_clears_what_the_previous_record_set()
        ' Unpacking a record that lacks the SV entries must reset the flags, type and position set
        ' by the previous record.
        unpack_data_linea("SVD#t~SVK#t~SVM#3~SVX#1x1y1z~a#1~b#2~")
        unpack_data_linea("tag#T7~")
        Assert.False(unpack_svr_disabledd)
        Assert.False(unpack_svr_marked)
        Assert.Equal(CShort(0), unpack_svr_mtypa)
        Assert.Equal("", unpack_svr_xyz)
        Assert.Equal(1, unpack_data_count)
        Assert.Equal("tag#T7~", repack_data_line())
    End Sub

    <Fact>
    Public Sub Column_replace_sets_the_value_in_every_record_and_adds_it_where_missing()
        set_fields("category", 101S, "height", 101S, "crown_height", 106S)
        set_data("SVK#t~height#3~", "tag#T1~")
        ' Mode 8 writes height 9 into each record. It keeps existing entries such as SVK#t and
        ' appends height after the last pair where it is missing.
        modify_data_file(8, 0, "height", "9", "", False)
        Assert.Equal("SVK#t~height#9~", data(0))
        Assert.Equal("tag#T1~height#9~", data(1))
    End Sub

    <Fact>
    Public Sub Column_read_value_keeps_only_the_number()
        set_fields("category", 101S, "height", 101S, "crown_height", 106S)
        set_data("height#about 12.5m~tag#x~")
        ' Mode 9 strips the value down to its number, so "about 12.5m" becomes "12.5". The other
        ' entries are untouched.
        modify_data_file(9, 0, "height", "", "", False)
        Assert.Equal("height#12.5~tag#x~", data(0))
    End Sub

    <Fact>
    Public Sub Field_value_is_replaced_in_place_or_appended()
        unpack_data_linea("SVM#1~height#3~tag#T~")
        ' An existing name is replaced in place and keeps its position, while a new name is
        ' appended at the end. A name that is absent reads as "".
        repack_field_into_unpstak("height", "4")
        repack_field_into_unpstak("name", "Oak")
        Assert.Equal("4", get_raw_name_data("height", False))
        Assert.Equal("", get_raw_name_data("missing", False))
        Assert.Equal("SVM#1~height#4~tag#T~name#Oak~", repack_data_line())
    End Sub

    <Fact>
    Public Sub Record_is_loaded_into_fields_by_name()
        set_fields("tag", 101S, "height", 106S, "list", 120S)
        ' Fields are matched by name, so record order does not matter and "unknown" is ignored.
        ' The repeated list entries are joined with a terminating ~ each, giving "a~b~".
        set_data("height#12~unknown#z~list#a~list#b~tag#T3~")
        update_fields_userdata(0, 0, False)
        Assert.Equal("T3", fields_userdata(0))
        Assert.Equal("12", fields_userdata(1))
        Assert.Equal("a~b~", fields_userdata(2))
    End Sub
#End Region

#Region " text "
    <Fact>
    Public Sub Name_checks_accept_and_reject_by_type()
        ' Type 7 takes parentheses, brackets and underscores but refuses a hyphen.
        Assert.True(text_chk(7, "Oak (old)[1]_x", "", True, False))
        Assert.False(text_chk(7, "Oak-1", "", True, False))
        ' Type 1 accepts a space, type 2 does not.
        Assert.True(text_chk(1, "Oak tree_1", "", True, False))
        Assert.False(text_chk(1, "Oak-1", "", True, False))
        Assert.False(text_chk(2, "Oak tree", "", True, False))
        Assert.True(text_chk(2, "Oak_1", "", True, False))
        ' text_chk_org type 7 takes a period but no space.
        Assert.True(text_chk_org(7, "Layer.1", "", True))
        Assert.False(text_chk_org(7, "Layer 1", "", True))
    End Sub

    <Fact>
    Public Sub Free_text_rejects_separators_and_control_characters()
        ' Type 3 takes commas, parentheses, hyphens and £. It refuses # and ~, the record
        ' separators, as well as |, ^ and tab.
        Assert.True(text_chk(3, "Oak, 5 (old) - £", "", True, False))
        For Each bad In {"a#b", "a~b", "a|b", "a^b", "a" & vbTab & "b"}
            Assert.False(text_chk(3, bad, "", True, False), bad)
        Next
    End Sub

    <Fact>
    Public Sub Number_checks_accept_and_reject_by_type()
        ' Type 4 accepts only whole numbers, type 5 unsigned decimals and type 6 signed decimals
        ' with the sign in front. Type 6 refuses an empty string.
        Assert.True(text_chk(4, "123", "", True, False))
        Assert.False(text_chk(4, "1.5", "", True, False))
        Assert.True(text_chk(5, "1.5", "", True, False))
        Assert.False(text_chk(5, "-1", "", True, False))
        Assert.True(text_chk(6, "-1.5", "", True, False))
        Assert.False(text_chk(6, "1-5", "", True, False))
        Assert.False(text_chk(6, "", "", True, False))
    End Sub

    <Fact>
    Public Sub Number_lists_count_values_and_give_error_codes()
        ' Returns the count of comma-separated values, with spaces allowed. The False argument
        ' makes negatives fail. The codes are -1 for a second decimal point, -2 for a trailing
        ' comma, -3 for a value that is not a number, and 0 for empty input.
        Assert.Equal(CShort(3), chk_mult_negnumber_string_is_lega("1,-2, 3", True))
        Assert.True(chk_mult_negnumber_string_is_lega("1,-2", False) < 0)
        Assert.Equal(CShort(-1), chk_mult_negnumber_string_is_lega("1.2.3", True))
        Assert.Equal(CShort(-2), chk_mult_negnumber_string_is_lega("1,2,", True))
        Assert.Equal(CShort(-3), chk_mult_negnumber_string_is_lega("1,x", True))
        Assert.Equal(CShort(0), chk_mult_negnumber_string_is_lega("", True))
    End Sub

    <Fact>
    Public Sub Multi_line_text_is_listed_as_its_first_three_lines()
        set_fields("notes", 103S)
        fields_userdata(0) = "a,b,c,d"
        ' Type 103 text is split at its commas into lines. Only the first three are joined with nl
        ' for display, while glesut_ret_line_count still reports all 4.
        Dim shown As String = get_list_edit_screen_usertext(0, True)
        Assert.Equal("a" & nl & "b" & nl & "c", shown)
        Assert.Equal(4, glesut_ret_line_count)
    End Sub

    <Fact>
    Public Sub Notes_line_breaks_survive_the_one_line_form()
        Dim notes As String = "first" & vbCrLf & "second" & vbLf & "third"
        ' CR LF and a lone LF both become the "^" marker, and converting back gives nl between
        ' lines. clean_text removes CR and tab.
        Dim stored As String = clean_text(conv_1310_into_woop(notes, "^"))
        Assert.Equal("first^second^third", stored)
        Assert.Equal("first" & nl & "second" & nl & "third", conv_woop_into_1310(stored, "^"))
        Assert.Equal("ab", clean_text("a" & vbCr & vbTab & "b"))
    End Sub

    <Fact>
    Public Sub Category_lists_unpack_from_the_category_field()
        set_fields("category", 130S)
        ' The four ~ lists run in parallel, so entry i of each gives category i's text, colour,
        ' index and the value read into cat_list_nsgg.
        fields_controldata1(0) = "A~B~"
        fields_controldata22(0) = "255~0~"
        fields_controldata33(0) = "1~7~"
        fields_controldata4(0) = "0~1~"
        unpack_cat_list()
        Assert.Equal(CShort(2), cat_list_count)
        Assert.Equal("B", cat_list_text(1))
        Assert.Equal(255, cat_list_colrs(0))
        Assert.Equal(7, cat_list_ccii(1))
        Assert.Equal(1, cat_list_nsgg(1))
    End Sub

    <Fact>
    Public Sub List_box_unloads_into_the_form_the_combo_reader_takes()
        Dim lb As New System.Windows.Forms.ListBox
        lb.Items.Add("Oak")
        lb.Items.Add("Ash")
        ' Each item is followed by the separator, and unpack_combo_line reads that same form back.
        Dim packed As String = unload_listbox(lb, "~")
        Assert.Equal("Oak~Ash~", packed)
        unpack_combo_line(packed)
        Assert.Equal(2, unpack_combo_count)
        Assert.Equal("Ash", unpack_combo_data(1))
    End Sub
#End Region

#Region " geometry "
    <Fact>
    Public Sub Bearing_runs_clockwise_from_plus_y_in_each_quadrant()
        ' Bearings are in degrees, clockwise from +y. Coincident points give NaN rather than an
        ' arbitrary angle.
        Assert.Equal(45, get_bearing(0, 0, 1, 1), 6)
        Assert.Equal(135, get_bearing(0, 0, 1, -1), 6)
        Assert.Equal(225, get_bearing(0, 0, -1, -1), 6)
        Assert.Equal(315, get_bearing(0, 0, -1, 1), 6)
        Assert.Equal(90, get_bearingd(2, 2, 5, 2), 6)
        Assert.True(Double.IsNaN(get_bearing(1, 1, 1, 1)))
    End Sub

    <Fact>
    Public Sub Bearing_and_distance_give_back_the_offsets()
        ' From (10, 20) to (13, 16), the offsets are 3 and -4 at distance 5. Feeding that bearing
        ' and distance back through the offset functions must return them.
        Dim b As Double = get_bearing(10, 20, 13, 16)
        Dim d As Double = get_distance_double(10, 20, 13, 16)
        Assert.Equal(5, d, 9)
        Assert.Equal(3, get_ofst_x_dub(b, d), 9)
        Assert.Equal(-4, get_ofst_y_dub(b, d), 9)
        Assert.Equal(5.0F, get_distance_single(0, 0, -3, 4), 5)
        Assert.Equal(5, get_dist(-3, 4), 9)
    End Sub

    <Fact>
    Public Sub Outline_point_uses_the_extent_of_its_quadrant()
        ' The four extents give north 1, south 2, east 3 and west 4, and each angle uses the
        ' extent of its own direction. Results come back in the shared pixel_x and pixel_y.
        get_xy_dub(0, 1, 2, 3, 4)
        Assert.Equal(1, pixel_y, 9)
        get_xy_dub(90, 1, 2, 3, 4)
        Assert.Equal(3, pixel_x, 9)
        get_xy_dub(180, 1, 2, 3, 4)
        Assert.Equal(-2, pixel_y, 9)
        get_xy_dub(270, 1, 2, 3, 4)
        Assert.Equal(-4, pixel_x, 9)
    End Sub

    <Fact>
    Public Sub Summer_time_days_follow_the_zone()
        ' The expected days are one less than the Sunday named, so they count from 0. With zone 0,
        ' the zone is taken from def_zonee.
        set_dstt(1, 2024)
        Assert.Equal(CByte(30), bst_start) ' Sunday 31 March
        Assert.Equal(CByte(26), bst_end) ' Sunday 27 October
        set_dstt(2, 2024)
        Assert.Equal(CByte(6), bst_start) ' Sunday 7 April
        def_zonee = 1
        set_dstt(0, 2025)
        Assert.Equal(CByte(29), bst_start) ' Sunday 30 March
    End Sub

    <Fact>
    Public Sub Tree_shadow_is_checked_against_the_area_box()
        ReDim tree_limitar_left(0), tree_limita_right(0), tree_limita_top(0), tree_limita_bott(0)
        ' Tree extents run from -1 to +1 in x and -2 to +2 in y about the given point, checked
        ' against the box 10 to 20. At x 9.5 the right edge 10.5 reaches 10. At y 21 the bottom
        ' edge 19 falls inside, but at y 23 it is 21, which is outside.
        tree_limitar_left(0) = -1 : tree_limita_right(0) = 1 : tree_limita_bott(0) = -2 : tree_limita_top(0) = 2
        chk_array("area", 1, -1, True)
        areas_lowest_x(0) = 10 : areas_highest_x(0) = 20 : areas_lowest_y(0) = 10 : areas_highest_y(0) = 20
        Assert.False(is_shadow_potentially_over_BITMAP_target(0, 0, 15, 0))
        Assert.True(is_shadow_potentially_over_BITMAP_target(0, 9.5, 15, 0))
        Assert.True(is_shadow_potentially_over_BITMAP_target(0, 15, 21, 0))
        Assert.False(is_shadow_potentially_over_BITMAP_target(0, 15, 23, 0))
    End Sub

    <Fact>
    Public Sub An_upright_rectangle_area_is_not_self_crossing_and_is_measured()
        map_units_factor = 1000
        chk_array("area", 1, -1, True)
        Dim xy() As Double = {0, 0, 10000, 0, 10000, 5000, 0, 5000}
        For i As Integer = 0 To 3
            ' 10000 by 5000 map units at factor 1000 is 10 m by 5 m, giving the expected 50 square
            ' metres. A legality code of 0 marks an outline that does not cross itself.
            areas_pozz(i, 0, 0) = xy(2 * i) : areas_pozz(i, 1, 0) = xy(2 * i + 1)
        Next
        areas_pozz_count(0) = 4 : areas_builtt(0) = False : areas_countt = 1
        update_area_statz()
        ' areas_countt is reset straight after, so later tests see no areas.
        areas_countt = 0
        Assert.Equal(0, CInt(areas_legall(0)))
        Assert.Equal(50.0, areas_areakk(0), 6)
    End Sub

    <Fact>
    Public Sub House_shadow_centre_is_read_with_y_negated()
        map_units_factor = 1
        ReDim houses_rebuild_widdy(0), houses_rebuild_hgtyy(0), houses_rebuild_centar(1, 0)
        houses_rebuild_widdy(0) = 2 : houses_rebuild_hgtyy(0) = 2
        chk_array("area", 1, -1, True)
        areas_centar(0, 0) = 15 : areas_centar(1, 0) = 15 : areas_widdy(0) = 10 : areas_hgtyy(0) = 10
        ' The structure centre stored at y -15 is expected to fall on the area centred at y 15,
        ' and the one at +15 is not. So the structure centre is held with y negated.
        houses_rebuild_centar(0, 0) = 15 : houses_rebuild_centar(1, 0) = -15
        Assert.True(is_house_potentially_over_target(0, 0))
        houses_rebuild_centar(1, 0) = 15
        Assert.False(is_house_potentially_over_target(0, 0))
        map_units_factor = 1000
    End Sub

    <Fact>
    Public Sub Overlap_percentage_is_rounded_and_capped()
        ' 50 of 200 gives 25. An overlap larger than the area is capped at 100, and a zero area
        ' gives 0.
        Assert.Equal(CSByte(25), get_area_overlap_percentage(200, 50))
        Assert.Equal(CSByte(100), get_area_overlap_percentage(200, 250))
        Assert.Equal(CSByte(0), get_area_overlap_percentage(0, 5))
    End Sub
#End Region

#Region " arrays and files "
    <Fact>
    Public Sub Array_group_grows_from_its_count_and_keeps_its_contents()
        ReDim data(0)
        data_count = 0
        ' The data group grows from its current count. Starting from an upper bound of 0, it
        ' reaches 3. At count 1 the bound stays 3; at count 2 it grows to 5. Entries already
        ' stored are kept.
        chk_array("data", 3, 1, False)
        Assert.Equal(3, data.GetUpperBound(0))
        data(2) = "kept"
        data_count = 1
        chk_array("data", 3, 1, False)
        Assert.Equal(3, data.GetUpperBound(0))
        data_count = 2
        chk_array("data", 3, 1, False)
        Assert.Equal(5, data.GetUpperBound(0))
        Assert.Equal("kept", data(2))
    End Sub

    <Fact>
    Public Sub Forced_size_sets_every_array_of_the_group()
        lipoo_total = 0
        ' With force True, every array of the group gets exactly the given upper bound, even when
        ' shrinking to 0. For the 2D plot array, only the second dimension is set, while rows 0 to
        ' 2 stay.
        chk_array("lipodk", 7, -1, True)
        Assert.Equal(7, lipkode.GetUpperBound(0))
        Assert.Equal(7, liplayy.GetUpperBound(0))
        Assert.Equal(7, lipodixx.GetUpperBound(0))
        Assert.Equal(7, lipodizz.GetUpperBound(0))
        chk_array("lipodk", 0, -1, True)
        Assert.Equal(0, lipodizz.GetUpperBound(0))
        chk_array("xya_redim", 12, -1, True)
        Assert.Equal(2, xya_plot_array.GetUpperBound(0))
        Assert.Equal(12, xya_plot_array.GetUpperBound(1))
    End Sub

    <Fact>
    Public Sub Long_list_grows_its_array_while_it_is_read()
        ' Forty values are read, and the test expects the array to grow as needed with the last
        ' value at index 39.
        unpack_list_strings(String.Join(",", Enumerable.Range(1, 40)))
        Assert.Equal(40, unpack_listval_count)
        Assert.Equal("40", unpack_listval(39))
    End Sub

    <Fact>
    Public Sub Field_slots_grow_and_copy_as_a_whole()
        set_fields("a", 101S, "b", 106S)
        fields_mandatory(1, 1) = True
        fields_unitz(1) = 0.5
        ' Forcing the slots to 2 × 2 + 2 gives an upper bound of 6. copy_f1 copies each attribute
        ' tested, including mandatory flags and units. preset_blank_fields then resets name, units
        ' and data error to their blank values.
        chk_field_array(2 * fields_count + 2, True, fields_count)
        Assert.Equal(6, fields_mandatory.GetUpperBound(1))
        copy_f1(1, 4)
        Assert.Equal("b", fields_name(4))
        Assert.Equal(CShort(106), fields_typea(4))
        Assert.True(fields_mandatory(1, 4))
        Assert.Equal(0.5F, fields_unitz(4))
        preset_blank_fields(4)
        Assert.Equal("", fields_name(4))
        Assert.Equal(1.0F, fields_unitz(4))
        Assert.Equal(CShort(-1), fields_data_error(4))
    End Sub

    <Fact>
    Public Sub Writer_overwrites_or_appends_and_reader_reads_back()
        Dim p As String = Path.Combine(Path.GetTempPath(), "h3a_" & Guid.NewGuid().ToString("N") & ".txt")
        ' create_sw replaces the file, so "old" is gone, while create_sw_append adds after "a".
        ' Peek returning -1 confirms no third line.
        Assert.True(create_sw(p))
        sw.WriteLine("old")
        sw.Close()
        Assert.True(create_sw(p))
        sw.WriteLine("a")
        sw.Close()
        Assert.True(create_sw_append(p))
        sw.WriteLine("b")
        sw.Close()
        Assert.True(open_sr(p, "Test"))
        Assert.Equal("a", sr.ReadLine())
        Assert.Equal("b", sr.ReadLine())
        Assert.Equal(-1, sr.Peek())
        sr.Close()
        File.Delete(p)
    End Sub
#End Region

End Class
