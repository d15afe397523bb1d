' Computes the sun's position and the shadows cast by trees whose crowns have a lower and an upper
' level, and holds the layer, display, analysis and polygon state used with them. For one moment,
' calc_alt_and_lan_check_sm2 runs calc_altyt to set the sun altitude and shadow direction,
' pre_setup_tree_vars turns a tree's heights into shadow lengths, and the setup routines turn
' those into stem offsets and crown radii. For a whole day, process_into_alizon_tracee repeats
' those steps minute by minute. It stamps each moment's crown shape into per-column minimum and
' maximum y buckets, then walks the buckets into one closed outline in sxya_plot_array. Nearly
' every result travels through module-level fields rather than return values, so each step must
' run after the one that sets what it reads. The remaining routines validate house and area
' polygons, compute their area and perimeter, rotate point arrays, test segment crossings and draw
' markers.
Namespace allavex
Module shadow

    ''' <summary>
    ''' Sixteen layer slots share one index across the systcol, name, cci and opa constant groups;
    ''' the values here are decimal integer strings, the same textual form the ToArgb.ToString
    ''' defaults further down produce.
    ''' </summary>
    Friend Const KON_Clayer_systcol_0 As String = "-7876885"
    Friend Const KON_Clayer_systcol_1 As String = "-16776961"
    Friend Const KON_Clayer_systcol_2 As String = "-29696"
    Friend Const KON_Clayer_systcol_3 As String = "-47872"
    Friend Const KON_Clayer_systcol_4 As String = "-8388480"
    Friend Const KON_Clayer_systcol_5 As String = "-16777216"
    Friend Const KON_Clayer_systcol_6 As String = "-16777216"
    Friend Const KON_Clayer_systcol_7 As String = "-21846"
    Friend Const KON_Clayer_systcol_8 As String = "-65536"
    Friend Const KON_Clayer_systcol_9 As String = "-16751616"
    Friend Const KON_Clayer_systcol_10 As String = "-16760832"
    Friend Const KON_Clayer_systcol_11 As String = "-16777216"
    Friend Const KON_Clayer_systcol_12 As String = "-6737204"
    Friend Const KON_Clayer_systcol_13 As String = "-8388480"
    Friend Const KON_Clayer_systcol_14 As String = "-9868951"
    Friend Const KON_Clayer_systcol_15 As String = "-12566464"

    ''' <summary>
    ''' Default layer names for slots 0 to 15, copied slot by slot into Clayer_layername by
    ''' set_layer_name_defaults.
    ''' </summary>
    Friend Const KON_Clayer_name_0 As String = "ArbShad_shadow_hatch"
    Friend Const KON_Clayer_name_1 As String = "ArbShad_shadow_line"
    Friend Const KON_Clayer_name_2 As String = "ArbShad_target_hatch"
    Friend Const KON_Clayer_name_3 As String = "ArbShad_target_line"
    Friend Const KON_Clayer_name_4 As String = "ArbShad_symbol_fill"
    Friend Const KON_Clayer_name_5 As String = "ArbShad_symbol_ring"
    Friend Const KON_Clayer_name_6 As String = "ArbShad_tree_text"
    Friend Const KON_Clayer_name_7 As String = "ArbShad_trace_hatch"
    Friend Const KON_Clayer_name_8 As String = "ArbShad_trace_line"
    Friend Const KON_Clayer_name_9 As String = "ArbShad_canopy_hatch"
    Friend Const KON_Clayer_name_10 As String = "ArbShad_canopy_line"
    Friend Const KON_Clayer_name_11 As String = "ArbShad_target_text"
    Friend Const KON_Clayer_name_12 As String = "ArbShad_struct_hatch"
    Friend Const KON_Clayer_name_13 As String = "ArbShad_struct_line"
    Friend Const KON_Clayer_name_14 As String = "ArbShad_struct_shad_hatch"
    Friend Const KON_Clayer_name_15 As String = "ArbShad_struct_shad_line"

    ''' <summary>
    ''' Per-slot Short defaults copied into Clayer_cciii by set_layer_col_defaults, index for index.
    ''' </summary>
    Friend Const KON_Clayer_cci_0 As Short = 150
    Friend Const KON_Clayer_cci_1 As Short = 5
    Friend Const KON_Clayer_cci_2 As Short = 30
    Friend Const KON_Clayer_cci_3 As Short = 20
    Friend Const KON_Clayer_cci_4 As Short = 204
    Friend Const KON_Clayer_cci_5 As Short = 7
    Friend Const KON_Clayer_cci_6 As Short = 7
    Friend Const KON_Clayer_cci_7 As Short = 11
    Friend Const KON_Clayer_cci_8 As Short = 1
    Friend Const KON_Clayer_cci_9 As Short = 82
    Friend Const KON_Clayer_cci_10 As Short = 84
    Friend Const KON_Clayer_cci_11 As Short = 7
    Friend Const KON_Clayer_cci_12 As Short = 200
    Friend Const KON_Clayer_cci_13 As Short = 204
    Friend Const KON_Clayer_cci_14 As Short = 8
    Friend Const KON_Clayer_cci_15 As Short = 252


    ''' <summary>
    ''' Every slot's default opacity value is 100; set_system_opa_defaults copies them into
    ''' Clayer_opa.
    ''' </summary>
    Friend Const KON_Clayer_opa_0 As Short = 100
    Friend Const KON_Clayer_opa_1 As Short = 100
    Friend Const KON_Clayer_opa_2 As Short = 100
    Friend Const KON_Clayer_opa_3 As Short = 100
    Friend Const KON_Clayer_opa_4 As Short = 100
    Friend Const KON_Clayer_opa_5 As Short = 100
    Friend Const KON_Clayer_opa_6 As Short = 100
    Friend Const KON_Clayer_opa_7 As Short = 100
    Friend Const KON_Clayer_opa_8 As Short = 100
    Friend Const KON_Clayer_opa_9 As Short = 100
    Friend Const KON_Clayer_opa_10 As Short = 100
    Friend Const KON_Clayer_opa_11 As Short = 100
    Friend Const KON_Clayer_opa_12 As Short = 100
    Friend Const KON_Clayer_opa_13 As Short = 100
    Friend Const KON_Clayer_opa_14 As Short = 100
    Friend Const KON_Clayer_opa_15 As Short = 100

    ''' <summary>
    ''' Module-wide scratch fields shared between routines instead of passed. sort_time,
    ''' process_crowns_TRACEshade and modify_trace_resultt all overwrite cas1_short, and the trace
    ''' and polygon routines reuse loop1_short and loop2_short. A value held in one of these does
    ''' not survive a call into another routine here.
    ''' </summary>
    Friend actual_x, actual_y, actual_w, actual_h As Integer
    Friend apixel_x, apixel_y As Single
    Friend aloop1_short, aloop2_short, aloop3_short As Short
    Friend loop1_short, loop2_short, loop3_short As Short
    Friend cas1_short As Short
    Friend acas1_single, acas2_single, acas_x_single, acas_y_single, _
    acas_x1_single, acas_y1_single As Single
    Friend acas1_byte As Byte
    Friend acam1_short As Short
    Friend cas1_single, cas2_single, cas_x_single, cas_y_single, _
        cas_x1_single, cas_y1_single As Single
    Friend cas1_string As String
    Friend cas1_boolean As Boolean
    Friend cas1_byte As Byte
    ''' <summary>
    ''' Width of one trace bucket: an x offset is divided by mmval and rounded to a bucket number.
    ''' With 500, the 1001 buckets numbered -500 to 500 cover x offsets of roughly -250,000 to
    ''' 250,000.
    ''' </summary>
    Private mmval As Single = 500
    Friend x1, y1, x2, y2 As Single
    Friend rr, gg, bb As Byte
    Friend loc_area As Byte
    Friend placee As String

    Friend gp_colour As Color = Color.Blue

    Friend newSCAN_time_start As Short = 0
    Friend newSCAN_time_end As Short = 8
    Friend newSCAN_months_start As Short = 0
    Friend newSCAN_months_end As Short = 11
    Friend newSCAN_trees_INC As Boolean = False
    Friend newSCAN_scan_INC As Boolean = False
    Friend newSCAN_time_INC As Boolean = False
    Friend newSCAN_month_INC As Boolean = False

    Friend map_colourr As String = Color.Gray.ToArgb.ToString
    Friend scan_batch_name As String = ""
    Friend start_time As Integer = 480
    Friend end_time As Integer = 1200
    Friend start_month As Integer = 0
    Friend end_month As Integer = 11
    Friend scan_rate As Integer = 15
    Friend scan_with_local_time As Boolean = True
    Friend scan_current_treee As Boolean = False
    Friend scan_current_house As Boolean = False

    ''' <summary>
    ''' The scan index arrays start with a single element, their counts at 0 and their current
    ''' indexes at -1, so nothing is selected until they are filled.
    ''' </summary>
    Friend scan_house_index(0) As Integer
    Friend scan_house_count As Integer = 0
    Friend scan_house_current_true_index As Integer = -1
    Friend scan_tree_index(0) As Integer
    Friend scan_tree_count As Integer = 0
    Friend scan_tree_current_true_index As Integer = -1

    Friend scan_target_filename(0) As String
    Friend scan_target_type(0) As Short
    Friend scan_target_indexx(0) As Integer
    Friend scan_target_count As Integer = 0

    Friend universal_alt_azi_statuss As Boolean = False
    Friend USE_canopy_ULTt As Boolean = False
    Friend USE_height_ULT As Boolean = False

    Friend Const low_bound As Short = 120
    Friend Const upp_bound As Short = 1320

    Friend target_hght_stat As Byte

    ''' <summary>
    ''' Sun altitude, in radians, at or below which calc_alt_and_lan_check_sm2 and
    ''' premodify_trace_result report no usable shadow. A low sun therefore never reaches the height
    ''' / Tan(altitude) division.
    ''' </summary>
    Friend Const alt_limit As Single = 0.10471976F


    ''' <summary>
    ''' Sine and cosine of the current whole degree; only fill_angle_arrayy sets and reads them.
    ''' </summary>
    Dim sin_wogo, cos_wogo As Single
    ''' <summary>
    ''' Set by calc_altyt to 60 inside the summer window of the def_zonee rule, else 0; it is
    ''' subtracted from the clock minutes before the sun position is worked out.
    ''' </summary>
    Friend summ_time As Byte

    ''' <summary>
    ''' Defaults copied into ana_range_11, ana_range_2 and ana_range_3 by
    ''' set_ana_default_kolars_and_range.
    ''' </summary>
    Friend Const DEFAULT_ana_range_1 As Short = 50
    Friend Const DEFAULT_ana_range_2 As Short = 100
    Friend Const DEFAULT_ana_range_3 As Short = 200


    Friend Const ana_grid_title1_def As String = "Tree Shadow Overlap Graph"
    Friend Const ana_grid_title2_def As String = "Tree Shadow Free Area Graph"

    ''' <summary>
    ''' Analysis colours held as text; set_ana_default_kolars_and_range fills them from the DEFAULT_
    ''' fields below.
    ''' </summary>
    Friend ana_grid_text_colour, ana_key_text_colour, ana_grid_lines_colour, ana_key_lines_colour As String
    Friend ana_area0_colour As String
    Friend ana_area1_colour As String
    Friend ana_area2_colour As String
    Friend ana_area3_colourr As String

    Friend ana_percy0_colour As String
    Friend ana_percy25_colour As String
    Friend ana_percy50_colour As String
    Friend ana_percy75_colour As String
    Friend ana_percy100_colour As String

    Friend ana_range_11, ana_range_2, ana_range_3 As Short

    ''' <summary>
    ''' Each default is evaluated once when the module initialises, as the ToArgb integer of a named
    ''' colour written as decimal text.
    ''' </summary>
    Friend DEFAULT_ana_grid_text_colour As String = Color.Black.ToArgb.ToString
    Friend DEFAULT_ana_key_text_colour As String = Color.Black.ToArgb.ToString
    Friend DEFAULT_ana_grid_lines_colour As String = Color.Gray.ToArgb.ToString
    Friend DEFAULT_ana_key_lines_colour As String = Color.Black.ToArgb.ToString

    Friend DEFAULT_ana_area0_colour As String = Color.LightGreen.ToArgb.ToString
    Friend DEFAULT_ana_area1_colour As String = Color.Green.ToArgb.ToString
    Friend DEFAULT_ana_area2_colour As String = Color.Yellow.ToArgb.ToString
    Friend DEFAULT_ana_area3_colourr As String = Color.Red.ToArgb.ToString

    Friend DEFAULT_ana_percy0_colour As String = Color.Gainsboro.ToArgb.ToString
    Friend DEFAULT_ana_percy25_colour As String = Color.Yellow.ToArgb.ToString
    Friend DEFAULT_ana_percy50_colour As String = Color.Green.ToArgb.ToString
    Friend DEFAULT_ana_percy75_colour As String = Color.Blue.ToArgb.ToString
    Friend DEFAULT_ana_percy100_colourr As String = Color.Red.ToArgb.ToString

    Friend ana_grid_title1 As String = ana_grid_title1_def
    Friend ana_grid_title2 As String = ana_grid_title2_def

    ''' <summary>
    ''' Outputs of get_shad_lennn, in tree-data units after the final division by 1000. Both are
    ''' reset to 0 at the start of each call, so they read 0 when the tree has no position, the sun
    ''' is too low or the shadow is too long.
    ''' </summary>
    Friend shadow_max_length As Double = 0
    Friend shadow_st_length As Double = 0

    ''' <summary>
    ''' Measures how far the stem top's shadow and the farthest point of the upper crown's shadow
    ''' lie from the tree base, for the moment in cmin, cday and cmonth. The tree's data row is
    ''' unpacked first, and every early exit leaves both lengths at 0.
    ''' </summary>
    Friend Sub get_shad_lennn(tindex As Integer)

        shadow_max_length = 0
        shadow_st_length = 0

        ' The unpack_svr values read right after unpack_data_linea are copied into the fields_svr
        ' fields; the xyz text is then decoded and xyz_count is checked before any sun work.
        unpack_data_linea(data(tindex))
        fields_svr_marked = unpack_svr_marked
        fields_svr_disabledd = unpack_svr_disabledd
        fields_svr_mtypa = unpack_svr_mtypa
        fields_svr_xyz = unpack_svr_xyz

        decode_xyz_field_stringy(fields_svr_xyz)
        If xyz_count = 0 Then Exit Sub

        ' First argument False applies the map rotation, so dt_angle_rad is in map orientation.
        ' time_is_local True selects the sidereal hour angle in calc_altyt rather than the plain
        ' clock one.
        If calc_alt_and_lan_check_sm2(False, time_is_local, cmin, cday, cmonth) = False Then Exit Sub

        ' Sets hgt_uc, hgt_lc, shad_thgt and shad_shgt; False means one of the shadows exceeds the
        ' length limits in pre_setup_tree_vars.
        If pre_setup_tree_vars(tindex) = False Then Exit Sub

        ' Only the stem offsets are needed here, so setup_tree_varz is used instead of
        ' setup_tree_trace_varz.
        setup_tree_varz(tindex)

        Dim cc1, ccx, ccy As Double
        cc1 = 0 : ccx = 0 : ccy = 0

        ' Samples the upper crown edge at each whole degree around the stem-top shadow. get_xy_dub
        ' gets the four upper extents, and its pixel_x, pixel_y are multiplied by 1000 to match
        ' tree_stem_tx, tree_stem_ty, which carry the ×1000 factor from hgt_uc. Example: top
        ' offset (3000, 4000) plus crown point (0.5, 0) gives (3500, 4000), about 5315 from the
        ' base.
        For loop1_short = 0 To 359
            get_xy_dub(loop1_short, tree_data_north_upperr(tindex), tree_data_south_upper(tindex), tree_data_east_upper(tindex), tree_data_west_upper(tindex))
            xx2 = tree_stem_tx + (pixel_x * 1000)
            yy2 = tree_stem_ty + (pixel_y * 1000)
            cas2_single = ((xx2 ^ 2) + (yy2 ^ 2)) ^ 0.5
            ' Strictly greater, so the first degree wins among equal distances. If every sample
            ' sits at distance 0, cc1 stays 0 and the block below is skipped.
            If cas2_single > cc1 Then
                cc1 = cas2_single
                ccx = xx2
                ccy = yy2

            End If

        Next

        ' The stem-top length ignores the crown: a (3000, 4000) offset gives 5000, reported as 5.
        xx2 = tree_stem_tx
        yy2 = tree_stem_ty
        shadow_st_length = ((xx2 ^ 2) + (yy2 ^ 2)) ^ 0.5
        shadow_st_length = shadow_st_length / 1000

        ' Leaves xx1, yy1 at the map position of the farthest crown point. That is the first xyz
        ' vertex with its second coordinate negated, plus the offset scaled by map_units_factor;
        ' the y offset is subtracted to match the negation.
        If cc1 > 0 Then

            xx1 = xyz_array(0, 0) ' North
            yy1 = xyz_array(1, 0) * -1 ' West

            xx2 = (ccx / 1000) * map_units_factor
            yy2 = (ccy / 1000) * map_units_factor


            xx1 += xx2
            yy1 -= yy2


            ' Continuing the example, 5315.1 / 1000 gives a shadow_max_length of about 5.32.
            xx2 = ccx
            yy2 = ccy
            shadow_max_length = ((xx2 ^ 2) + (yy2 ^ 2)) ^ 0.5
            shadow_max_length = shadow_max_length / 1000

        End If


    End Sub

    ''' <summary>
    ''' Twelve entries, 0 to 11, matching the 0-based month index calc_altyt uses (it adds 1 before
    ''' its day count).
    ''' </summary>
    Friend months(11) As String

    Friend months_dc(11) As Byte

    ''' <summary>
    ''' Appends an English ordinal suffix to a day number. Only 1, 21 and 31 take st, only 2 and 22
    ''' nd, and only 3 and 23 rd, so 11, 12, 13 and 0 all get th.
    ''' </summary>
    Friend Function day_term(ByVal itime As Byte) As String
        '-----------------------------------------
        '-----------------------------------------
        If itime = 1 Or itime = 21 Or itime = 31 Then
            day_term = itime & "st"
        ElseIf itime = 2 Or itime = 22 Then
            day_term = itime & "nd"
        ElseIf itime = 3 Or itime = 23 Then
            day_term = itime & "rd"
        Else
            day_term = itime & "th"
        End If
        Exit Function
    End Function

    Friend tree_hgt_m, tree_hgt_p, tree_sprd_m, tree_sprd_p As Byte

    Friend angle_array(1, 1, 360) As Integer

    '--------------------------------------------------------------------
    '--------------------------------------------------------------------
    Friend Function get_deg(ByVal tummy As Single) As Short

        ' Divides by Rad1 and truncates toward zero, so -2.7 becomes -2, not -3. The quotient is
        ' taken as a Single first, as get_min takes it, so a whole degree such as 52 is not cut to 51.
        get_deg = Fix(CSng(tummy / Rad1))
        Exit Function
    End Function
    '--------------------------------------------------------------------
    '--------------------------------------------------------------------
    Friend Function get_longitude_term(ByVal lirad As Object) As String

        ' lirad is an Object, so the comparisons are late bound: a negative value gives " W", zero
        ' gives an empty string and anything positive gives " E".
        If lirad < 0 Then
            get_longitude_term = " W"
        ElseIf lirad = 0 Then
            get_longitude_term = ""
        Else
            get_longitude_term = " E"
        End If
    End Function
    '--------------------------------------------------------------------
    '--------------------------------------------------------------------
    Friend Function get_degrees(ByVal tummy As Double) As String

        ' Formats a radian angle as whole degrees and rounded minutes: the magnitude is divided by
        ' Rad1, floored, and the fraction times 60 is rounded. Example: 51.9999 after the division
        ' gives minutes 59.994, which round to 60, so the result is 52 degrees and 00 minutes.
        Dim eut As Single
        Dim sngg As Single
        ' eut keeps the signed input, because tummy is replaced by its absolute value on the next
        ' line and the sign is only needed for the leading "-".
        eut = tummy
        tummy = Math.Abs(tummy / Rad1)
        sngg = Int(tummy)
        ' Minutes that round to 60 carry into the degree.
        If Math.Round((tummy - sngg) * 60, 0) = 60 Then sngg = sngg + 1 : tummy = sngg
        If eut < 0 Then
            get_degrees = "-"
        Else
            get_degrees = ""
        End If
        get_degrees = get_degrees & sngg & Chr(176) & " "


        ' Minutes below 10 get a leading zero, so 5 minutes print as 05 after Chr(176) and a
        ' space.
        tummy = (tummy - sngg) * 60
        tummy = Math.Round(tummy, 0)
        If tummy < 10 Then
            get_degrees = get_degrees & "0"
        End If

        get_degrees = get_degrees & tummy & Chr(152)


    End Function

    ''' <summary>
    ''' Default moment read by get_shad_lennn: cday, cmonth (0-based, as calc_altyt shows), cyeara,
    ''' and cmin as minutes after midnight, so 720 is noon.
    ''' </summary>
    Friend cday As Byte = 20
    Friend cmonth As Byte = 5
    Friend cyeara As Short = 2019
    Friend cmin As Single = 720
    Friend time_is_local As Boolean = True
    ''' <summary>
    ''' def_zonee selects a summer-time rule in calc_altyt (1 or 2; any other value gives no summer
    ''' shift), and def_hour is removed as whole hours. Both rules compare the day against
    ''' bst_start.
    ''' </summary>
    Friend def_zonee As Byte = 1
    Friend def_hour As Short = 0
    Friend bst_start As Byte = 0
    Friend bst_end As Byte = 0

    ''' <summary>
    ''' Site latitude and longitude read by calc_altyt: lat_in_rad goes straight into Sin and Cos,
    ''' and long_in_rad is divided by Rad1 before joining the sidereal angle.
    ''' </summary>
    Friend lat_in_rad As Single = 0.89884454F
    Friend long_in_rad As Single = -0.0014544411F

    ''' <summary>
    ''' Intermediates of calc_altyt kept at module level: sday the day count, ker the base-time
    ''' hours, and lass, cub, jadd, geb and bun angles in degrees.
    ''' </summary>
    Private sday, ker As Single
    Private geb, lass, cub, jadd, bun As Double
    Private calt_spare_x, calt_spare_y, calt_pro_1, calt_pro_2 As Single
    '---------------------------------------------------------
    '---------------------------------------------------------
    Friend Sub calc_altyt(ByVal do_local As Boolean, ByVal ctim As Single, ByVal cda As Byte, ByVal cmon As Byte)


        ' Computes declination, altitude and azimuth of the sun for clock minutes ctim on day cda
        ' of 0-based month cmon in cyeara, at lat_in_rad and long_in_rad, leaving them in
        ' dec_in_rad, alt_in_rad and azi_in_rad. It follows the common low-precision solar
        ' formulas. With do_local False the hour angle comes straight from the clock, otherwise
        ' from sidereal angle minus right ascension. A runtime error shows a message box and
        ' leaves the outputs as far as they got.
        On Error GoTo oerror
Checkit:
        'add west if negative
        summ_time = 0

        ' Rule 1 is summer from after day bst_start of month index 2 until day bst_start of month
        ' index 9, plus all of indexes 3 to 8; rule 2 starts a month later, at index 3. Example:
        ' rule 1, cmon 2, cda 28, bst_start 25 gives 60.
        If def_zonee = 1 Then
            If cmon = 2 And cda > bst_start Then summ_time = 60
            If cmon = 9 And cda <= bst_start Then summ_time = 60
            If cmon > 2 And cmon < 9 Then summ_time = 60
        End If
        If def_zonee = 2 Then
            If cmon = 3 And cda > bst_start Then summ_time = 60
            If cmon = 9 And cda <= bst_start Then summ_time = 60
            If cmon > 3 And cmon < 9 Then summ_time = 60
        End If

        ' Clock minutes become base-time hours, with def_hour removed as hours and summer time as
        ' minutes. ctim 720, def_hour 0 and summer on give (720 - 60) / 60 = 11.
        ker = (ctim + (def_hour * 60 * -1) - summ_time) / 60

        ' Whole-day count from the 367 × year calendar formula, shifted by a fixed constant, plus
        ' the hour fraction ker / 24. cmon + 1 turns the 0-based month into a calendar month, and
        ' every angle below grows linearly with sday.
        sday = 367 * cyeara - Int(7 * (cyeara + Int((cmon + 1 + 9) / 12)) / 4) + Int(275 * (cmon + 1) / 9) + cda + 1 - 730531.5 + ker / 24
        lass = 280.461 + 0.9856474 * sday
        ' Int floors toward minus infinity, so the reduction lands in 0 up to 360 even for
        ' negative values: -30 gives Int(-0.083) = -1 and becomes 330.
        lass = lass - (Int(lass / 360) * 360)
        cub = 357.528 + 0.9856003 * sday
        cub = cub - (Int(cub / 360) * 360)
        ' Ecliptic longitude: mean longitude lass plus a two-term correction from the mean anomaly
        ' cub, with the degree arguments scaled by Rad for Math.Sin, then reduced to 0 up to 360.
        jadd = lass + 1.915 * Math.Sin(cub * Rad) + 0.02 * Math.Sin(2 * cub * Rad)
        jadd = jadd - (Int(jadd / 360) * 360)

        ' Obliquity, drifting slightly with sday.
        geb = 23.439 - 0.0000004 * sday

        ' Declination from obliquity and ecliptic longitude; Asin keeps it between -90 and 90
        ' degrees, in radians.
        dec_in_rad = Math.Asin(Math.Sin(geb * Rad) * Math.Sin(jadd * Rad))

        calt_spare_y = Math.Cos(geb * Rad) * Math.Sin(jadd * Rad)
        calt_spare_x = Math.Cos(jadd * Rad)

        ' Right ascension from Atan(y / x), then put into its quadrant: x < 0 adds 180, and y < 0
        ' with x > 0 adds 360, so bun ends in 0 to 360 degrees. Example: y -1, x 1 gives -45, then
        ' 315.
        calt_pro_1 = Math.Atan(calt_spare_y / calt_spare_x)
        calt_pro_1 = calt_pro_1 / Rad

        bun = calt_pro_1

        If calt_spare_x < 0 Then bun = calt_pro_1 + 180
        If calt_spare_y < 0 And calt_spare_x > 0 Then bun = calt_pro_1 + 360


        ' Sidereal angle in degrees for sday, plus the longitude divided by Rad1. The loop only
        ' lifts negative values; anything over 360 is fine because the hour angle is reduced after
        ' bun is subtracted.
        sx1dub = 280.46061837 + (360.98564736629 * sday) + long_in_rad / Rad1

        Do Until sx1dub >= 0
            sx1dub = sx1dub + 360
        Loop

        If do_local = False Then
            ' Clock hour angle: whole hours minus 12 plus the minutes as a fraction, times 15
            ' degrees per hour. ctim 900 gives (15 - 12 + 0) × 15 = 45 degrees, and 720 gives 0.
            h_a = ((Int(ctim / 60) - 12) + ((ctim - Int(ctim / 60) * 60) / 60)) * 15 * Rad
        Else
            ' Sidereal hour angle: sidereal angle minus right ascension, scaled by Rad and reduced
            ' with Int into 0 up to Pi2. The loop catches any value still negative.
            h_a = (sx1dub - bun) * Rad
            h_a = h_a - (Int(h_a / Pi2) * Pi2)

            Do Until h_a >= 0
                h_a = h_a + Pi2
            Loop
        End If


        ' Altitude from sin(alt) = sin(dec) sin(lat) + cos(dec) cos(lat) cos(H).
        alt_in_rad = (Math.Sin(dec_in_rad) * Math.Sin(lat_in_rad)) + _
        (Math.Cos(dec_in_rad) * Math.Cos(lat_in_rad) * Math.Cos(h_a))
        alt_in_rad = Math.Asin(alt_in_rad)

        ' Azimuth parts are y = -cos(dec) cos(lat) sin(H) and x = sin(dec) - sin(lat) sin(alt).
        ' Both equal the sine and cosine of the azimuth times the positive factor cos(alt)
        ' cos(lat), so their ratio gives the azimuth counted from north toward east, with a
        ' positive hour angle putting it in the western half.
        calt_spare_y = -Math.Cos(dec_in_rad) * Math.Cos(lat_in_rad) * Math.Sin(h_a)


        calt_spare_x = Math.Sin(dec_in_rad) - Math.Sin(lat_in_rad) * Math.Sin(alt_in_rad)

        ' Same quadrant repair as for bun: x < 0 adds Pi, and y < 0 with x > 0 adds Pi2, giving 0
        ' up to Pi2. Example: y -0.5, x 0.5 gives -Pi/4, then 7Pi/4, to the north-west.
        azi_in_rad = Math.Atan(calt_spare_y / calt_spare_x)

        If calt_spare_x < 0 Then azi_in_rad = azi_in_rad + Pi


        If calt_spare_y < 0 And calt_spare_x > 0 Then azi_in_rad = azi_in_rad + Pi2

        Exit Sub

oerror:
        MsgBox("error in calc alt")

    End Sub

    Friend trace_array_stat As Boolean = False
    ''' <summary>
    ''' Bucket occupancy for the day trace: row 0 flags a bucket holding a minimum-y point, row 1 a
    ''' maximum-y point, and the column is the bucket number plus 500. process_into_alizon_tracee
    ''' clears columns 0 to 1000, so 1001 columns must exist by then.
    ''' </summary>
    Friend narySTAT(1, 0) As Boolean
    Friend ALIZON_nary(1, 0) As Integer

    ''' <summary>
    ''' Per bucket column (bucket + 500) and row (0 lowest y, 1 highest y): the extreme y offset and
    ''' the x offset of the sample that set it. The stamping routines always write both together, so
    ''' each row keeps a matching x, y pair; 1001 columns are needed here too.
    ''' </summary>
    Friend alizon_y_m2(0, 1) As Integer
    Friend alizon_x_m2(0, 1) As Integer

    ''' <summary>
    ''' Lowest and highest bucket numbers stamped since the reset to 999 and -999; the smoothing and
    ''' the outline walk only this range.
    ''' </summary>
    Private ali_lowest, ali_highest As Integer


    Private sx1t As Double
    ''' <summary>
    ''' Hour angle in radians, written by calc_altyt on each call.
    ''' </summary>
    Private h_a As Double

    '--------------------------------------------------------------------
    '--------------------------------------------------------------------
    Friend Sub process_into_alizon_tracee(ByVal do_local As Boolean, tindex As Integer)

        ' Builds the outline swept by one tree's shadow across day cday of cmonth, between
        ' trace_start_hourr and trace_end_hour, and leaves it in sxya_plot_array in map units. It
        ' rasterises the full crown outline at the first and last usable minutes and stamps the
        ' two crown rings for each minute between. It then optionally thins the buckets and reads
        ' the lower edge out, followed by the upper edge. When no minute qualifies,
        ' sxya_plot_array_count is left at 0.
        Dim trace_minute As Single
        Dim start_time_horizon As Single
        Dim altd As Single

        ' Clears both occupancy rows over every bucket, -500 to 500 stored as 0 to 1000, before
        ' any stamping.
        For loop1_short = 0 To 1000
            narySTAT(0, loop1_short) = False
            narySTAT(1, loop1_short) = False
        Next

        ' Sentinels outside the bucket range, so the first stamped bucket replaces both at once.
        ali_lowest = 999
        ali_highest = -999
        sxya_plot_array_count = 0

        start_time_horizon = -1
        altd = -1

        ' First usable minute: the sun must be above alt_limit and both shadow lengths within the
        ' limits of pre_setup_tree_vars. Exit For keeps start_time_horizon at that minute; if none
        ' passes it stays -1 and nothing else runs.
        For trace_minute = trace_start_hourr * 60 To trace_end_hour * 60 - 1

            ' Every trace call passes True for ignore_rotate_north, so the trace is built in
            ' unrotated, north-up directions.
            If calc_alt_and_lan_check_sm2(True, do_local, trace_minute, cday, cmonth) = True Then
                If pre_setup_tree_vars(tindex) = True Then
                    start_time_horizon = trace_minute
                    Exit For
                End If
            End If
        Next


        '-------------------------------------------------------
        If start_time_horizon >= 0 Then
            If calc_alt_and_lan_check_sm2(True, do_local, start_time_horizon, cday, cmonth) = True Then
                If pre_setup_tree_vars(tindex) = True Then

                    ' setup_tree_trace_varz sets the stem offsets and the cs_* crown radii that
                    ' fill_angle_arrayy reads later. create_new_shadow_outlinee then writes this
                    ' moment's outline into sxya_plot_array for process_crowns_TRACEshade to stamp
                    ' into the buckets.
                    setup_tree_trace_varz(tindex)
                    create_new_shadow_outlinee(False, tindex, tree_stem_bx, tree_stem_by, tree_stem_tx, tree_stem_ty)
                    If process_crowns_TRACEshade() = True Then

                        ' Last usable minute: the scan starts at 840 and stops at the first minute
                        ' that fails either check. trace_minute - 1 is one before that failure, or
                        ' the range's last minute when none fails, since a completed For leaves
                        ' its counter one past the end.
                        For trace_minute = 14 * 60 To trace_end_hour * 60 - 1
                            If calc_alt_and_lan_check_sm2(True, do_local, trace_minute, cday, cmonth) = False Then Exit For
                            If pre_setup_tree_vars(tindex) = False Then Exit For
                        Next
                        trace_minute = trace_minute - 1
                        altd = trace_minute

                        ' The end-of-range outline is stamped into the same buckets as the start
                        ' outline, so both extreme moments are in the trace.
                        calc_alt_and_lan_check_sm2(True, do_local, trace_minute, cday, cmonth)
                        pre_setup_tree_vars(tindex)
                        setup_tree_trace_varz(tindex)
                        create_new_shadow_outlinee(False, tindex, tree_stem_bx, tree_stem_by, tree_stem_tx, tree_stem_ty)
                        If process_crowns_TRACEshade() = True Then
                            ' Uses the cs_* radii from the setup_tree_trace_varz call just above:
                            ' slot 0 gets the lower ring (0 percent) and slot 1 the upper ring
                            ' (100 percent), both as offsets from their ring's centre.
                            fill_angle_arrayy(0, 0)
                            fill_angle_arrayy(100, 1)


                            ' Minutes strictly between the two ends already stamped.
                            ' premodify_trace_result recomputes the base offset and the
                            ' base-to-top offset, reusing hgt_uc and hgt_lc from the last
                            ' pre_setup_tree_vars call; the upper ring is then stamped at the full
                            ' offset and the lower ring at the base.
                            For trace_minute = start_time_horizon + 1 To altd - 1
                                '-------------------------
                                If premodify_trace_result(do_local, trace_minute) = True Then

                                    modify_trace_resultt(100, 1)
                                    modify_trace_resultt(0, 0)

                                End If

                                x1 = trace_minute - 720
                                x1 = Math.Abs(x1 / 60)
                                If x1 >= 1 Then
                                End If
                            Next

                            ' Thinning runs only when the stamped bucket numbers span more than 8:
                            ' ali_lowest -3 and ali_highest 6 differ by 9 and are thinned.
                            If ali_highest - ali_lowest > 8 Then
                                do_trace_smoothh()
                            End If

                            'make outline/hatch array
                            '============ STARTY =========
                            sxya_plot_array_count = 0
                            ' The outline is a closed walk: row 0 minima from the lowest bucket
                            ' up, then row 1 maxima from the highest bucket back down, so the two
                            ' edges meet at both ends. Buckets cleared by thinning are skipped,
                            ' and offsets are divided by 1000 and scaled by map_units_factor.
                            For loop1_short = ali_lowest To ali_highest
                                If narySTAT(0, (loop1_short + 500)) = True Then
                                    x1 = alizon_x_m2((loop1_short + 500), 0)
                                    y1 = alizon_y_m2((loop1_short + 500), 0)
                                    sxya_plot_array(0, sxya_plot_array_count) = x1 / 1000 * map_units_factor
                                    sxya_plot_array(1, sxya_plot_array_count) = y1 / 1000 * map_units_factor
                                    sxya_plot_array_count += 1
                                End If
                            Next

                            For cas1_short = ali_highest To ali_lowest Step -1
                                If narySTAT(1, (cas1_short + 500)) = True Then
                                    x1 = alizon_x_m2((cas1_short + 500), 1)
                                    y1 = alizon_y_m2((cas1_short + 500), 1)
                                    sxya_plot_array(0, sxya_plot_array_count) = x1 / 1000 * map_units_factor
                                    sxya_plot_array(1, sxya_plot_array_count) = y1 / 1000 * map_units_factor
                                    sxya_plot_array_count += 1
                                End If
                            Next
                            '========== ENDY ==========

                        End If
                    End If
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Runs calc_altyt and returns False when the sun is at or below alt_limit, leaving
    ''' dt_angle_rad from its previous call. Otherwise dt_angle_rad becomes the shadow direction,
    ''' azimuth minus Pi wrapped into 0 up to Pi2. Example: azimuth Pi/2 gives -Pi/2, wrapped to
    ''' 3Pi/2, so an eastern sun casts westward.
    ''' </summary>
    Friend Function calc_alt_and_lan_check_sm2(ByVal ignore_rotate_north As Boolean, ByVal do_local As Boolean, ByVal pooper As Single, ByVal gd As Byte, ByVal gm As Byte) As Boolean
        '----------------------------------------------------------------------
        '----------------------------------------------------------------------

        calc_altyt(do_local, pooper, gd, gm)

        If alt_in_rad <= alt_limit Then
            calc_alt_and_lan_check_sm2 = False
            Exit Function
        End If

        dt_angle_rad = azi_in_rad - Pi
        If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + Pi2

        If ignore_rotate_north = False Then
            ' The rotation is scaled by Rad like the degree angles in calc_altyt; the single
            ' subtraction of Pi2 keeps the result in range only for rotations below a full turn.
            If mapsett_rot_flag = True Then
                dt_angle_rad = dt_angle_rad + (mapsett_rot_angla * Rad)
                If dt_angle_rad >= Pi2 Then dt_angle_rad = dt_angle_rad - Pi2
            End If
        End If

        calc_alt_and_lan_check_sm2 = True

    End Function

    ''' <summary>
    ''' Shared sun and shadow state: alt_in_rad, dec_in_rad and azi_in_rad from calc_altyt,
    ''' dt_angle_rad the shadow direction, and hgt_uc, hgt_lc the tree's upper and lower heights
    ''' times 1000.
    ''' </summary>
    Friend alt_in_rad, dec_in_rad, azi_in_rad, dt_angle_rad, hgt_uc, hgt_lc As Single
    ''' <summary>
    ''' Crown radii times 1000: cs_n to cs_w at the lower level, and cs_n1 to cs_w1 the drop per
    ''' percent toward the upper level. setup_tree_trace_varz sets them and fill_angle_arrayy reads
    ''' them.
    ''' </summary>
    Private cs_n, cs_s, cs_e, cs_w, cs_n1, cs_s1, cs_e1, cs_w1 As Single


    ''' <summary>
    ''' Shadow lengths in the same ×1000 units as the heights: shad_thgt from the upper height,
    ''' shad_shgt from the lower.
    ''' </summary>
    Friend shad_shgt, shad_thgt As Single
    '----------------------------------------------------------------------
    '----------------------------------------------------------------------
    Friend Sub set_point_area_mod_valsxxxxxxxxxxxxxxxxxxxxxx(ByVal hgty As Single) ' total width top and bottom
        '----------------------------------------------------------------------
        '----------------------------------------------------------------------

        If hgty <> 0 Then
            ' Moves the height reference to a ground level hgty, in tree units compared after
            ' ×1000, then recomputes both shadow lengths from the current alt_in_rad; hgty 0
            ' changes nothing. Reaching the lower height cuts off the part below: the lower height
            ' becomes 0 and sx2 the kept fraction, applied to sx1 four times. Example: hgt_lc
            ' 2000, hgt_uc 10000, hgty 4 give sx2 0.75 and hgt_uc 6000.
            If (hgty * 1000) >= hgt_lc Then
                Dim THGT, LHGT As Single
                THGT = hgt_uc - hgt_lc
                LHGT = (hgty * 1000) - hgt_lc

                sx2 = LHGT / THGT
                sx2 = 1 - sx2
                hgt_uc = THGT - LHGT
                hgt_lc = 0
            ElseIf hgty >= 0 Then
                hgt_uc = hgt_uc - (hgty * 1000)
                hgt_lc = hgt_lc - (hgty * 1000)
                sx2 = 1
            Else
                hgt_uc = hgt_uc + Math.Abs(hgty * 1000)
                hgt_lc = hgt_lc + Math.Abs(hgty * 1000)
                sx2 = 1

            End If

            ' Shadow length is height / Tan(altitude); at 45 degrees a height of 6000 casts 6000.
            shad_thgt = hgt_uc / Math.Tan(alt_in_rad)
            shad_shgt = hgt_lc / Math.Tan(alt_in_rad)

            sx1 = sx1 * sx2
            sx1 = sx1 * sx2
            sx1 = sx1 * sx2
            sx1 = sx1 * sx2


        End If

    End Sub
    '----------------------------------------------------------------------
    '----------------------------------------------------------------------
    Friend Function pre_setup_tree_vars(tindex As Integer) As Boolean
        '----------------------------------------------------------------------

        hgt_uc = tree_data_hgt(tindex) * 1000
        ' Turns tree tindex's upper and lower heights into ×1000 values and their shadow lengths
        ' at the current alt_in_rad. It returns False when the upper shadow exceeds 1,000,000 or
        ' the lower 250,000; a height of 10 (10,000) is rejected only when Tan(alt) falls below
        ' 0.01. hgt_uc and hgt_lc stay set even on False, and premodify_trace_result reads them
        ' later.
        hgt_lc = tree_data_lhgtt(tindex) * 1000

        shad_thgt = hgt_uc / Math.Tan(alt_in_rad)

        If shad_thgt > 1000000 Then
            pre_setup_tree_vars = False
            Exit Function
        End If

        shad_shgt = hgt_lc / Math.Tan(alt_in_rad)

        If shad_shgt > 250000 Then
            pre_setup_tree_vars = False
            Exit Function
        End If

        pre_setup_tree_vars = True


    End Function

    Friend show_true_shad As Boolean = True
    Friend show_true_shadd_hatch As Boolean = True
    Friend true_bold_linea As Boolean = False
    Friend use_cat_sym_ring_cols As Boolean = False
    Friend use_cat_sym_fill_colors As Boolean = True
    Friend use_cat_trueLine_cols As Boolean = False
    Friend use_cat_truefill_cols As Boolean = False
    Friend use_cat_canopy_line_cols As Boolean = False
    Friend use_cat_canopy_fill_cols As Boolean = False
    Friend show_target_text As Boolean = True
    Friend show_target_hatchh As Boolean = True
    Friend target_bold_line As Boolean = False

    ''' <summary>
    ''' Sixteen layer slots, index-aligned across the name, cci, opacity and system colour arrays;
    ''' clayer_countt matches that count.
    ''' </summary>
    Friend Clayer_layername(15) As String
    Friend Clayer_cciii(15) As Short
    Friend Clayer_opa(15) As Short
    Friend clayer_countt As Short = 16

    Friend show_trace_shadd As Boolean = False
    Friend show_trace_shadd_hatch As Boolean = False
    Friend trace_bold_line As Boolean = False
    Friend show_tree_text As Boolean = True
    Friend show_tree_sym_fill As Boolean = True
    Friend show_tree_text_bggg As Boolean = True
    Friend show_area_text_bgg As Boolean = True
    Friend show_area_shad_overlap As Boolean = False

    ''' <summary>
    ''' set_system_col_defaults overwrites these with 1, 1.5 and 0.5, so ofs_tree_text and
    ''' size_tree_symb change from their initial values when it runs.
    ''' </summary>
    Friend ofs_tree_text As Single = 0.3F
    Friend size_tree_textt As Single = 1
    Friend size_tree_symb As Single = 1
    Friend size_target_text As Single = 1

    Friend show_canopy As Boolean = True
    Friend show_canopy_hatch As Boolean = False
    Friend canopy_bold_line As Boolean = False
    Friend show_structure_text As Boolean = False
    Friend show_structure_hatchh As Boolean = True
    Friend show_structure_shadow_hatch As Boolean = True
    Friend show_structure_line As Boolean = True
    Friend show_structure_shadow_line As Boolean = False

    ''' <summary>
    ''' Restores every slot's opacity from its KON_Clayer_opa constant.
    ''' </summary>
    Friend Sub set_system_opa_defaults()

        Clayer_opa(0) = KON_Clayer_opa_0
        Clayer_opa(1) = KON_Clayer_opa_1
        Clayer_opa(2) = KON_Clayer_opa_2
        Clayer_opa(3) = KON_Clayer_opa_3
        Clayer_opa(4) = KON_Clayer_opa_4
        Clayer_opa(5) = KON_Clayer_opa_5
        Clayer_opa(6) = KON_Clayer_opa_6
        Clayer_opa(7) = KON_Clayer_opa_7
        Clayer_opa(8) = KON_Clayer_opa_8
        Clayer_opa(9) = KON_Clayer_opa_9
        Clayer_opa(10) = KON_Clayer_opa_10
        Clayer_opa(11) = KON_Clayer_opa_11
        Clayer_opa(12) = KON_Clayer_opa_12
        Clayer_opa(13) = KON_Clayer_opa_13
        Clayer_opa(14) = KON_Clayer_opa_14
        Clayer_opa(15) = KON_Clayer_opa_15

    End Sub

    ''' <summary>
    ''' Restores Clayer_cciii slot by slot from the KON_Clayer_cci constants.
    ''' </summary>
    Friend Sub set_layer_col_defaults()
        Clayer_cciii(0) = KON_Clayer_cci_0
        Clayer_cciii(1) = KON_Clayer_cci_1
        Clayer_cciii(2) = KON_Clayer_cci_2
        Clayer_cciii(3) = KON_Clayer_cci_3
        Clayer_cciii(4) = KON_Clayer_cci_4
        Clayer_cciii(5) = KON_Clayer_cci_5
        Clayer_cciii(6) = KON_Clayer_cci_6
        Clayer_cciii(7) = KON_Clayer_cci_7
        Clayer_cciii(8) = KON_Clayer_cci_8
        Clayer_cciii(9) = KON_Clayer_cci_9
        Clayer_cciii(10) = KON_Clayer_cci_10
        Clayer_cciii(11) = KON_Clayer_cci_11
        Clayer_cciii(12) = KON_Clayer_cci_12
        Clayer_cciii(13) = KON_Clayer_cci_13
        Clayer_cciii(14) = KON_Clayer_cci_14
        Clayer_cciii(15) = KON_Clayer_cci_15

    End Sub

    ''' <summary>
    ''' Restores the sixteen layer names from the KON_Clayer_name constants.
    ''' </summary>
    Friend Sub set_layer_name_defaults()
        Clayer_layername(0) = KON_Clayer_name_0
        Clayer_layername(1) = KON_Clayer_name_1
        Clayer_layername(2) = KON_Clayer_name_2
        Clayer_layername(3) = KON_Clayer_name_3
        Clayer_layername(4) = KON_Clayer_name_4
        Clayer_layername(5) = KON_Clayer_name_5
        Clayer_layername(6) = KON_Clayer_name_6
        Clayer_layername(7) = KON_Clayer_name_7
        Clayer_layername(8) = KON_Clayer_name_8
        Clayer_layername(9) = KON_Clayer_name_9
        Clayer_layername(10) = KON_Clayer_name_10
        Clayer_layername(11) = KON_Clayer_name_11
        Clayer_layername(12) = KON_Clayer_name_12
        Clayer_layername(13) = KON_Clayer_name_13
        Clayer_layername(14) = KON_Clayer_name_14
        Clayer_layername(15) = KON_Clayer_name_15
    End Sub

    Friend Clayer_systcoll(15) As String

    ''' <summary>
    ''' Restores the system colour strings and also resets the tree text size, symbol size and text
    ''' offset, so it changes more than colours.
    ''' </summary>
    Friend Sub set_system_col_defaults()

        Clayer_systcoll(0) = KON_Clayer_systcol_0
        Clayer_systcoll(1) = KON_Clayer_systcol_1
        Clayer_systcoll(2) = KON_Clayer_systcol_2
        Clayer_systcoll(3) = KON_Clayer_systcol_3
        Clayer_systcoll(4) = KON_Clayer_systcol_4
        Clayer_systcoll(5) = KON_Clayer_systcol_5
        Clayer_systcoll(6) = KON_Clayer_systcol_6
        Clayer_systcoll(7) = KON_Clayer_systcol_7
        Clayer_systcoll(8) = KON_Clayer_systcol_8
        Clayer_systcoll(9) = KON_Clayer_systcol_9
        Clayer_systcoll(10) = KON_Clayer_systcol_10
        Clayer_systcoll(11) = KON_Clayer_systcol_11
        Clayer_systcoll(12) = KON_Clayer_systcol_12
        Clayer_systcoll(13) = KON_Clayer_systcol_13
        Clayer_systcoll(14) = KON_Clayer_systcol_14
        Clayer_systcoll(15) = KON_Clayer_systcol_15

        size_tree_textt = 1
        size_tree_symb = 1.5
        ofs_tree_text = 0.5

    End Sub

    ''' <summary>
    ''' Sets tree tindex's limit rectangle to the bounding box of the current sxya_plot_array
    ''' outline, in the same map units. Point 0 seeds all four limits, so at least one point is
    ''' required; a single point collapses the box onto it. top takes the largest y and bott the
    ''' smallest.
    ''' </summary>
    Friend Sub setup_tree_prox_rect_using_SXYA(tindex As Integer)

        Dim pnt_index As Integer

        tree_limitar_left(tindex) = sxya_plot_array(0, 0)
        tree_limita_right(tindex) = sxya_plot_array(0, 0)
        tree_limita_top(tindex) = sxya_plot_array(1, 0)
        tree_limita_bott(tindex) = sxya_plot_array(1, 0)
        For pnt_index = 1 To sxya_plot_array_count - 1

            If sxya_plot_array(0, pnt_index) < tree_limitar_left(tindex) Then tree_limitar_left(tindex) = sxya_plot_array(0, pnt_index)
            If sxya_plot_array(0, pnt_index) > tree_limita_right(tindex) Then tree_limita_right(tindex) = sxya_plot_array(0, pnt_index)
            If sxya_plot_array(1, pnt_index) < tree_limita_bott(tindex) Then tree_limita_bott(tindex) = sxya_plot_array(1, pnt_index)
            If sxya_plot_array(1, pnt_index) > tree_limita_top(tindex) Then tree_limita_top(tindex) = sxya_plot_array(1, pnt_index)
        Next


    End Sub

    ''' <summary>
    ''' Sets the stem base and stem top offsets from dt_angle_rad (x by Sin, y by Cos, so angle 0
    ''' points along +y) and the crown radii for fill_angle_arrayy. Example: lower north 4 and upper
    ''' north 3 give cs_n 4000 and cs_n1 10, so 50 percent yields 3500. shad_shgt and shad_thgt must
    ''' already hold this moment's lengths.
    ''' </summary>
    Friend Sub setup_tree_trace_varz(tindex As Integer)

        tree_stem_by = Math.Cos(dt_angle_rad) * shad_shgt
        tree_stem_bx = Math.Sin(dt_angle_rad) * shad_shgt
        tree_stem_ty = Math.Cos(dt_angle_rad) * shad_thgt
        tree_stem_tx = Math.Sin(dt_angle_rad) * shad_thgt

        cs_n = tree_data_north_lower(tindex) * 1000
        cs_s = tree_data_south_lower(tindex) * 1000
        cs_e = tree_data_east_lower(tindex) * 1000
        cs_w = tree_data_west_lower(tindex) * 1000

        cs_n1 = (cs_n - (tree_data_north_upperr(tindex) * 1000)) / 100
        cs_s1 = (cs_s - (tree_data_south_upper(tindex) * 1000)) / 100
        cs_e1 = (cs_e - (tree_data_east_upper(tindex) * 1000)) / 100
        cs_w1 = (cs_w - (tree_data_west_upper(tindex) * 1000)) / 100


    End Sub
    ''' <summary>
    ''' The same stem offsets as setup_tree_trace_varz, without the crown radii; dt_angle_rad,
    ''' shad_shgt and shad_thgt must already be set for the moment.
    ''' </summary>
    Friend Sub setup_tree_varz(tindex As Integer)


        tree_stem_by = Math.Cos(dt_angle_rad) * shad_shgt
        tree_stem_bx = Math.Sin(dt_angle_rad) * shad_shgt

        tree_stem_ty = Math.Cos(dt_angle_rad) * shad_thgt
        tree_stem_tx = Math.Sin(dt_angle_rad) * shad_thgt

        '--------------------------------------------------------------------
        Exit Sub
        '--------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Thins buckets from ali_lowest to ali_highest - 1 (the top bucket is not visited), counting
    ''' only buckets whose row-1 flag is set. Each group keeps one row-0 point, the lowest y, and
    ''' one row-1 point, the highest y, each at the bucket where it occurred. The first filled
    ''' bucket stands alone because percy starts at 0; after that percy restarts at 12, so in a run
    ''' from 30, buckets 31 to 43 collapse to one.
    ''' </summary>
    Friend Sub do_trace_smoothh()

        Dim ccy1, ccy2, cent1, cent2, ali1 As Integer
        Dim percy As Integer
        Dim cup1y, cup2y As Integer

        cent1 = -1
        cent2 = -1
        cup1y = -1
        cup2y = -1

        ccy1 = ali_highest + 500
        ccy2 = ali_lowest + 500
        percy = 0

        For ali1 = ccy2 To ccy1 - 1

            ' Columns 481 to 519 (buckets -19 to 19) are never thinned: reaching one flushes the
            ' pending group and leaves that bucket's own flags as they are.
            If ali1 > 480 And ali1 < 520 Then
                If cup1y >= 0 Then
                    narySTAT(1, cup1y) = True
                    alizon_y_m2(cup1y, 1) = cup2y
                End If
                If cent1 >= 0 Then
                    narySTAT(0, cent1) = True
                    alizon_y_m2(cent1, 0) = cent2
                End If
                cent1 = -1
                cup1y = -1
                Continue For
            End If

            If narySTAT(1, ali1) = True Then

                If narySTAT(0, ali1) = True Then

                    If cent1 < 0 Then
                        cent1 = ali1
                        cent2 = alizon_y_m2(ali1, 0)
                    Else
                        If alizon_y_m2(ali1, 0) < cent2 Then
                            cent2 = alizon_y_m2(ali1, 0)
                            cent1 = ali1
                        End If
                    End If
                    narySTAT(0, ali1) = False
                End If

                If narySTAT(1, ali1) = True Then
                    If cup1y < 0 Then
                        cup1y = ali1
                        cup2y = alizon_y_m2(ali1, 1)
                    Else
                        If alizon_y_m2(ali1, 1) > cup2y Then
                            cup2y = alizon_y_m2(ali1, 1)
                            cup1y = ali1
                        End If
                    End If
                    narySTAT(1, ali1) = False
                End If

                ' When the countdown passes zero, the group's extremes are written back and
                ' flagged at their own buckets, then the trackers reset for the next group.
                percy = percy - 1
                If percy < 0 Then
                    If cup1y >= 0 Then
                        narySTAT(1, cup1y) = True
                        alizon_y_m2(cup1y, 1) = cup2y
                    End If
                    If cent1 >= 0 Then
                        narySTAT(0, cent1) = True
                        alizon_y_m2(cent1, 0) = cent2
                    End If
                    cent1 = -1
                    cup1y = -1
                    percy = 12
                End If
            End If

        Next

        ' Flushes the last, possibly shorter group, so the far end of the range keeps its points.
        If cup1y >= 0 Then
            narySTAT(1, cup1y) = True
            alizon_y_m2(cup1y, 1) = cup2y
        End If
        If cent1 >= 0 Then
            narySTAT(0, cent1) = True
            alizon_y_m2(cent1, 0) = cent2
        End If

    End Sub

    ''' <summary>
    ''' Another thinning pass over the same range. From the first flagged bucket on, it takes groups
    ''' of 15 buckets, clears each visited flag, and writes the lowest row-0 y and the highest row-1
    ''' y of each group back into alizon_y_m2 at the bucket where each occurred.
    ''' </summary>
    Friend Sub smoothit_trace_shadda()

        Dim ccy1, ccy2, ali1 As Integer
        Dim percy As Integer
        Dim cent1, cent2 As Integer
        Dim cup1y, cup2y As Integer

        cent1 = -1
        cent2 = -1
        cup1y = -1
        cup2y = -1

        ccy1 = ali_highest + 500
        ccy2 = ali_lowest + 500

        ali1 = ccy2
        Do Until ali1 >= ccy1
            If narySTAT(0, ali1) = True Or narySTAT(1, ali1) = True Then

                ali1 = ali1 + 1

                Do Until ali1 >= ccy1
                    For percy = 0 To 14
                        If ali1 >= ccy1 Then Exit For
                        If narySTAT(0, ali1) = True Then
                            If cent1 < 0 Then
                                cent1 = ali1
                                cent2 = alizon_y_m2(ali1, 0)
                            Else
                                If alizon_y_m2(ali1, 0) < cent2 Then
                                    cent2 = alizon_y_m2(ali1, 0)
                                    cent1 = ali1
                                End If
                            End If
                            narySTAT(0, ali1) = False
                        End If
                        If narySTAT(1, ali1) = True Then
                            If cup1y < 0 Then
                                cup1y = ali1
                                cup2y = alizon_y_m2(ali1, 1)
                            Else
                                If alizon_y_m2(ali1, 1) > cup2y Then
                                    cup2y = alizon_y_m2(ali1, 1)
                                    cup1y = ali1
                                End If
                            End If
                            narySTAT(1, ali1) = False
                        End If
                        ali1 = ali1 + 1
                    Next
                    If cup1y >= 0 Then
                        alizon_y_m2(cup1y, 1) = cup2y
                    End If
                    If cent1 >= 0 Then
                        alizon_y_m2(cent1, 0) = cent2
                    End If
                    cup1y = -1
                    cent1 = -1

                Loop
            Else
                ali1 = ali1 + 1
            End If
        Loop


    End Sub


    ''' <summary>
    ''' Formats minutes after midnight as hours, a dot and two-digit minutes: 485 gives 8.05 and
    ''' 1200 gives 20.00. Its working values stay behind in the shared cas1_short and cas1_string.
    ''' </summary>
    Friend Function sort_time(ByVal itime As Short) As String

        cas1_short = itime - Int(itime / 60) * 60
        cas1_string = Int(itime / 60) & "."

        If cas1_short < 10 Then
            cas1_string = cas1_string & "0" & cas1_short
        Else
            cas1_string = cas1_string & cas1_short
        End If


        sort_time = cas1_string
    End Function
    '--------------------------------------------------------------------
    '--------------------------------------------------------------------
    Friend Function process_crowns_TRACEshade() As Boolean
        '--------------------------------------------------------------------

        Dim l1, l2, ox1, oy1, xdiff, ydiff, incx, incy As Double
        ' Stamps the closed outline in sxya_plot_array into the trace buckets; every edge,
        ' including last point back to point 0, is sampled after conversion by
        ' map_units_factor_inverse. Each sample's x picks a bucket, and per bucket row 0 keeps the
        ' smallest y and row 1 the largest, with that sample's x. Fewer than two points returns
        ' False and stamps nothing.
        Dim dista As Single
        Dim l3 As Integer
        '--------------------------------------------------------------------
        If sxya_plot_array_count < 2 Then
            process_crowns_TRACEshade = False
            '------------------------------
            Exit Function
            '------------------------------
        End If

        cas1_short = 0



        For loop1_short = 0 To sxya_plot_array_count - 1
            loop2_short = loop1_short + 1
            If loop2_short = sxya_plot_array_count Then loop2_short = 0

            ox1 = (sxya_plot_array(0, loop1_short) - 0) * map_units_factor_inverse
            oy1 = (sxya_plot_array(1, loop1_short) - 0) * map_units_factor_inverse
            l1 = sxya_plot_array(0, loop2_short) - sxya_plot_array(0, loop1_short)
            l2 = sxya_plot_array(1, loop2_short) - sxya_plot_array(1, loop1_short)

            xdiff = l1 * map_units_factor_inverse
            ydiff = l2 * map_units_factor_inverse 'in model space y is negative

            ' The edge length over 50 gives the step count, and assigning the Single to an Integer
            ' rounds to nearest. An edge of 1240 (24.8) gets 25 samples 49.6 apart; any edge
            ' shorter than 75 gets one sample at its start.
            dista = CSng(get_dist(xdiff, ydiff)) / 50

            l3 = dista
            If l3 < 1 Then l3 = 1

            incx = xdiff / l3
            incy = ydiff / l3

            ' Only the start of each step is sampled; an edge's end point is stamped as the next
            ' edge's start.
            For cas1_short = 0 To l3 - 1

                pixel_x = ox1 + (incx * cas1_short)
                ' Fix truncates toward zero after adding 0.5, so positives round to nearest while
                ' negatives lean toward zero: x 1240 gives bucket 2 (2.98), x -1240 gives bucket
                ' -1 (-1.98).
                acas_x1_single = Fix(pixel_x / mmval + 0.5)

                pixel_y = oy1 + (incy * cas1_short)
                ' y keeps full resolution apart from the same rounding; only x is bucketed, and
                ' samples outside buckets -500 to 500 are dropped.
                acas_y1_single = Fix(pixel_y + 0.5)

                '-------------------------------------------------------------
                If acas_x1_single >= -500 And acas_x1_single <= 500 Then
                    '--------------------------------------------

                    If acas_x1_single < ali_lowest Then ali_lowest = acas_x1_single
                    If acas_x1_single > ali_highest Then ali_highest = acas_x1_single

                    ' The first sample in a bucket sets both rows. Later samples replace row 0
                    ' only with a smaller y and row 1 only with a larger y, so each column ends
                    ' with the span of y seen there.
                    If narySTAT(0, 500 + acas_x1_single) = False Then
                        alizon_y_m2(500 + acas_x1_single, 0) = acas_y1_single
                        alizon_x_m2(500 + acas_x1_single, 0) = Fix(pixel_x)
                        narySTAT(0, 500 + acas_x1_single) = True
                    Else
                        If acas_y1_single < alizon_y_m2(500 + acas_x1_single, 0) Then
                            alizon_y_m2(500 + acas_x1_single, 0) = acas_y1_single
                            alizon_x_m2(500 + acas_x1_single, 0) = Fix(pixel_x)
                        End If
                    End If

                    If narySTAT(1, 500 + acas_x1_single) = False Then
                        alizon_y_m2(500 + acas_x1_single, 1) = acas_y1_single
                        alizon_x_m2(500 + acas_x1_single, 1) = Fix(pixel_x)
                        narySTAT(1, 500 + acas_x1_single) = True
                    Else
                        If acas_y1_single > alizon_y_m2(500 + acas_x1_single, 1) Then
                            alizon_y_m2(500 + acas_x1_single, 1) = acas_y1_single
                            alizon_x_m2(500 + acas_x1_single, 1) = Fix(pixel_x)
                        End If
                    End If
                End If

                '---------------
            Next
        Next

        '-----------------------
        process_crowns_TRACEshade = True
        Exit Function
        '---------------------------------------------------------------------------------
    End Function
    '--------------------------------------------------------------------
    '--------------------------------------------------------------------
    Friend Function process_crowns_TRACEshade_org() As Boolean
        '--------------------------------------------------------------------

        Dim l1, l2, ox1, oy1, xdiff, ydiff, incx, incy As Double
        ' The same stamping as process_crowns_TRACEshade, except that buckets are 200 x units wide
        ' instead of mmval, so buckets -500 to 500 cover only about -100,000 to 100,000.
        Dim dista As Single
        Dim l3 As Integer
        '--------------------------------------------------------------------
        If sxya_plot_array_count < 2 Then
            process_crowns_TRACEshade_org = False
            '------------------------------
            Exit Function
            '------------------------------
        End If

        cas1_short = 0


        For loop1_short = 0 To sxya_plot_array_count - 1
            loop2_short = loop1_short + 1
            If loop2_short = sxya_plot_array_count Then loop2_short = 0

            ox1 = (sxya_plot_array(0, loop1_short) - 0) * map_units_factor_inverse
            oy1 = (sxya_plot_array(1, loop1_short) - 0) * map_units_factor_inverse
            l1 = sxya_plot_array(0, loop2_short) - sxya_plot_array(0, loop1_short)
            l2 = sxya_plot_array(1, loop2_short) - sxya_plot_array(1, loop1_short)

            xdiff = l1 * map_units_factor_inverse
            ydiff = l2 * map_units_factor_inverse 'in model space y is negative

            dista = CSng(get_dist(xdiff, ydiff)) / 50

            l3 = dista
            If l3 < 1 Then l3 = 1

            incx = xdiff / l3
            incy = ydiff / l3

            For cas1_short = 0 To l3 - 1

                pixel_x = ox1 + (incx * cas1_short)
                acas_x1_single = Fix(pixel_x / 200 + 0.5)


                pixel_y = oy1 + (incy * cas1_short)

                acas_y1_single = Fix(pixel_y + 0.5)

                '-------------------------------------------------------------
                If acas_x1_single >= -500 And acas_x1_single <= 500 Then
                    '--------------------------------------------

                    If acas_x1_single < ali_lowest Then ali_lowest = acas_x1_single
                    If acas_x1_single > ali_highest Then ali_highest = acas_x1_single

                    If narySTAT(0, 500 + acas_x1_single) = False Then
                        alizon_y_m2(500 + acas_x1_single, 0) = acas_y1_single
                        alizon_x_m2(500 + acas_x1_single, 0) = Fix(pixel_x)
                        narySTAT(0, 500 + acas_x1_single) = True
                    Else
                        If acas_y1_single < alizon_y_m2(500 + acas_x1_single, 0) Then
                            alizon_y_m2(500 + acas_x1_single, 0) = acas_y1_single
                            alizon_x_m2(500 + acas_x1_single, 0) = Fix(pixel_x)
                        End If
                    End If

                    If narySTAT(1, 500 + acas_x1_single) = False Then
                        alizon_y_m2(500 + acas_x1_single, 1) = acas_y1_single
                        alizon_x_m2(500 + acas_x1_single, 1) = Fix(pixel_x)
                        narySTAT(1, 500 + acas_x1_single) = True
                    Else
                        If acas_y1_single > alizon_y_m2(500 + acas_x1_single, 1) Then
                            alizon_y_m2(500 + acas_x1_single, 1) = acas_y1_single
                            alizon_x_m2(500 + acas_x1_single, 1) = Fix(pixel_x)
                        End If
                    End If
                End If


                '---------------
            Next
        Next

        '-----------------------
        process_crowns_TRACEshade_org = True
        Exit Function
        '---------------------------------------------------------------------------------
    End Function

    '----------------------------------------------------------------------
    '----------------------------------------------------------------------
    Friend Sub rotate_angle_array(ByVal akle As Integer, arr_dspp As Short)
        '----------------------------------------------------------------------

        Dim bear_dub, dist_dub As Double

        ' Rotates the 360 points in slot arr_dspp of angle_array about the origin by akle degrees.
        ' Each point becomes a bearing and distance, the bearing is shifted and wrapped, and
        ' get_xy_dub with four equal radii returns the point, rounded to whole numbers. akle is
        ' wrapped once, so -360 to 719 land in range; NaN values become 0.
        If akle < 0 Then akle = akle + 360
        If akle >= 360 Then akle = akle - 360

        For loop2_short = 0 To 359

            '---------------------------------------------------------------

            bear_dub = get_bearing(0, 0, angle_array(0, arr_dspp, loop2_short), angle_array(1, arr_dspp, loop2_short))
            bear_dub = Math.Round(bear_dub, 3)
            If Double.IsNaN(bear_dub) = True Then bear_dub = 0


            dist_dub = get_distance_double(0, 0, angle_array(0, arr_dspp, loop2_short), angle_array(1, arr_dspp, loop2_short))
            dist_dub = Math.Round(dist_dub, 3)
            If Double.IsNaN(dist_dub) = True Then dist_dub = 0


            bear_dub += akle
            If bear_dub >= 360 Then bear_dub = bear_dub - 360
            If bear_dub < 0 Then bear_dub = bear_dub + 360


            get_xy_dub(bear_dub, dist_dub, dist_dub, dist_dub, dist_dub)
            If Double.IsNaN(pixel_x) = True Then pixel_x = 0
            If Double.IsNaN(pixel_y) = True Then pixel_y = 0




            angle_array(0, arr_dspp, loop2_short) = Math.Round(pixel_x)
            angle_array(1, arr_dspp, loop2_short) = Math.Round(pixel_y)

            '---------------------
        Next


    End Sub
    '----------------------------------------------------------------------
    '----------------------------------------------------------------------
    Friend Sub fill_angle_arrayy(ByVal top_percy As Integer, ByVal arr_dspp As Short)
        '----------------------------------------------------------------------

        For loop2_short = 0 To 359

            ' Fills slot arr_dspp of angle_array with a crown ring top_percy percent of the way
            ' from the lower radii (0) to the upper (100), as x = sin × radius and y = cos ×
            ' radius, so degree 0 points along +y and 90 along +x. Example: cs_n 4000, cs_n1 10
            ' and top_percy 50 give y 3500 at degree 0. Int floors, so -0.4 becomes -1.
            sin_wogo = Math.Sin(loop2_short * Rad)
            cos_wogo = Math.Cos(loop2_short * Rad)

            ' Degrees 271 to 359 use west and north, 181 to 270 west and south, 91 to 180 east and
            ' south, and 0 to 90 east and north.
            If loop2_short > 270 Then
                pixel_x = sin_wogo * (cs_w - (cs_w1 * top_percy))
                pixel_y = cos_wogo * (cs_n - (cs_n1 * top_percy))
            ElseIf loop2_short > 180 Then
                pixel_x = sin_wogo * (cs_w - (cs_w1 * top_percy))
                pixel_y = cos_wogo * (cs_s - (cs_s1 * top_percy))
            ElseIf loop2_short > 90 Then
                pixel_x = sin_wogo * (cs_e - (cs_e1 * top_percy))
                pixel_y = cos_wogo * (cs_s - (cs_s1 * top_percy))
            Else
                pixel_x = sin_wogo * (cs_e - (cs_e1 * top_percy))
                pixel_y = cos_wogo * (cs_n - (cs_n1 * top_percy))
            End If

            angle_array(0, arr_dspp, loop2_short) = Int(pixel_x)
            angle_array(1, arr_dspp, loop2_short) = Int(pixel_y)


        Next

    End Sub

    ''' <summary>
    ''' Restores every analysis colour and the three range values from their DEFAULT_ fields; the
    ''' graph titles are left as they are.
    ''' </summary>
    Friend Sub set_ana_default_kolars_and_range()

        ana_grid_text_colour = DEFAULT_ana_grid_text_colour
        ana_key_text_colour = DEFAULT_ana_key_text_colour
        ana_grid_lines_colour = DEFAULT_ana_grid_lines_colour
        ana_key_lines_colour = DEFAULT_ana_key_lines_colour

        ana_percy0_colour = DEFAULT_ana_percy0_colour
        ana_percy25_colour = DEFAULT_ana_percy25_colour
        ana_percy50_colour = DEFAULT_ana_percy50_colour
        ana_percy75_colour = DEFAULT_ana_percy75_colour
        ana_percy100_colour = DEFAULT_ana_percy100_colourr

        ana_area0_colour = DEFAULT_ana_area0_colour
        ana_area1_colour = DEFAULT_ana_area1_colour
        ana_area2_colour = DEFAULT_ana_area2_colour
        ana_area3_colourr = DEFAULT_ana_area3_colourr

        ana_range_11 = DEFAULT_ana_range_1
        ana_range_2 = DEFAULT_ana_range_2
        ana_range_3 = DEFAULT_ana_range_3

    End Sub
    '----------------------------------------------------------------------
    '----------------------------------------------------------------------
    Friend Function premodify_trace_result(ByVal dolocal As Boolean, ByVal pooper As Single) As Boolean
        '----------------------------------------------------------------------


        calc_altyt(dolocal, pooper, cday, cmonth)

        ' Per-minute step of the day trace: returns False for a sun at or below alt_limit and sets
        ' dt_angle_rad without map rotation. It recomputes both shadow lengths from the hgt_uc and
        ' hgt_lc left by the last pre_setup_tree_vars, with the same 1,000,000 and 250,000 limits.
        ' On True, tree_stem_bx, tree_stem_by hold the base offset and cas_x1_single,
        ' cas_y1_single the base-to-top offset that modify_trace_resultt scales by percent.
        If alt_in_rad <= alt_limit Then
            premodify_trace_result = False
            Exit Function
        End If

        dt_angle_rad = azi_in_rad - Pi
        If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + Pi2


        shad_thgt = hgt_uc / Math.Tan(alt_in_rad)

        If shad_thgt > 1000000 Then
            premodify_trace_result = False
            Exit Function
        End If

        shad_shgt = hgt_lc / Math.Tan(alt_in_rad)

        If shad_shgt > 250000 Then
            premodify_trace_result = False
            Exit Function
        End If

        tree_stem_by = Math.Cos(dt_angle_rad) * shad_shgt
        tree_stem_bx = Math.Sin(dt_angle_rad) * shad_shgt

        cas_x1_single = Math.Sin(dt_angle_rad) * (shad_thgt - shad_shgt)
        cas_y1_single = Math.Cos(dt_angle_rad) * (shad_thgt - shad_shgt)

        premodify_trace_result = True



    End Function

    ''' <summary>
    ''' Draws the rectangle lefty to righty by topy to botty, given in thousandths relative to map
    ''' point ssx, ssy, as four screen lines with gp_pen. Each corner is divided by 1000, scaled by
    ''' map_units_factor, shifted by the map point, negated in y, offset by view_xx, view_yy,
    ''' divided by zoom_rrate and moved by half the screen. Example: lefty 2000, factor 1, ssx 10,
    ''' view_xx 0, zoom 0.5, half width 400 gives x 424.
    ''' </summary>
    Friend Sub plot_a_tree_related_rect_sm2(ByVal ssx As Double, ByVal ssy As Double,
                                       ByVal lefty As Single, ByVal righty As Single, ByVal topy As Single, ByVal botty As Single,
                                       ByVal di As Color, widd As Short)

        Dim rx1, ry1, rx2, ry2, rx3, ry3, rx4, ry4 As Single

        'coverts to top down view conversion


        xx1 = (lefty / 1000) * map_units_factor
        yy1 = (topy / 1000) * map_units_factor


        xx1 += ssx
        yy1 += ssy


        yy1 = yy1 * -1


        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate


        rx1 = xx1 + screen_width_halff
        ry1 = yy1 + screen_height_halff

        xx1 = (lefty / 1000) * map_units_factor
        yy1 = (botty / 1000) * map_units_factor

        '==============================================================================
        xx1 += ssx
        yy1 += ssy

        yy1 = yy1 * -1

        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate


        rx2 = xx1 + screen_width_halff
        ry2 = yy1 + screen_height_halff
        '================================================================================

        '================================================================================
        xx1 = (righty / 1000) * map_units_factor
        yy1 = (topy / 1000) * map_units_factor

        xx1 += ssx
        yy1 += ssy

        yy1 = yy1 * -1

        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate


        rx3 = xx1 + screen_width_halff
        ry3 = yy1 + screen_height_halff

        '================================================================================
        xx1 = (righty / 1000) * map_units_factor
        yy1 = (botty / 1000) * map_units_factor

        xx1 += ssx
        yy1 += ssy

        yy1 = yy1 * -1

        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate


        rx4 = xx1 + screen_width_halff
        ry4 = yy1 + screen_height_halff

        '================================================================================

        gp_pen.Width = widd
        gp_pen.Color = di

        ' Lines join left-top to left-bottom, left-top to right-top, right-top to right-bottom and
        ' right-bottom to left-bottom, closing the box; gp_pen keeps the width and colour
        ' afterwards.
        m_gra.DrawLine(gp_pen, rx1, ry1, rx2, ry2)
        m_gra.DrawLine(gp_pen, rx1, ry1, rx3, ry3)
        m_gra.DrawLine(gp_pen, rx3, ry3, rx4, ry4)
        m_gra.DrawLine(gp_pen, rx4, ry4, rx2, ry2)


    End Sub


    ''' <summary>
    ''' Draws tree tia's limit rectangle, stored in map units by setup_tree_prox_rect_using_SXYA,
    ''' around xyz vertex vertx with a width-2 pen. The limits are multiplied by the Integer copy of
    ''' map_units_factor_inverse before plot_a_tree_related_rect_sm2 divides by 1000 and scales by
    ''' map_units_factor.
    ''' </summary>
    Friend Sub do_prox(tia As Integer, ik As Color, vertx As Integer)

        Dim cli1 As Integer

        cli1 = map_units_factor_inverse
        plot_a_tree_related_rect_sm2(xyz_array(0, vertx), xyz_array(1, vertx),
        tree_limitar_left(tia) * cli1,
        tree_limita_right(tia) * cli1,
        tree_limita_top(tia) * cli1,
        tree_limita_bott(tia) * cli1, ik, 2)


    End Sub

    ''' <summary>
    ''' Converts a point given in thousandths relative to ssx, ssy to the screen exactly as the
    ''' rectangle routine does. It then draws a fixed 6-pixel circle whose top-left corner sits on
    ''' the point, and a circle centred on it with diameter circdia × 2 through the same scaling.
    ''' Example: circdia 1500, factor 1, zoom 0.5 gives 3000, then 3, then 6 pixels.
    ''' </summary>
    Friend Sub plot_a_tree_related_point_sm2(ByVal ssx As Double, ByVal ssy As Double,
                                       ByVal pntx As Single, _
                                       ByVal pnty As Single, ByVal di As Color, widd As Short, circdia As Single)

        xx1 = (pntx / 1000) * map_units_factor
        yy1 = (pnty / 1000) * map_units_factor


        xx1 += ssx
        yy1 += ssy


        yy1 = yy1 * -1


        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate

        sx1 = xx1 + screen_width_halff
        sy1 = yy1 + screen_height_halff

        xx2 = circdia * 2

        xx2 = (xx2 / 1000) * map_units_factor
        xx2 = xx2 / zoom_rrate

        ' Diameters under one pixel are raised to 1; nh1, half the diameter, shifts the bounding
        ' box so the circle is centred on the point.
        nw1 = xx2
        If nw1 < 1 Then nw1 = 1


        nh1 = nw1 / 2


        gp_pen.Width = widd
        gp_pen.Color = di

        m_gra.DrawEllipse(gp_pen, sx1, sy1, 6, 6)

        m_gra.DrawEllipse(gp_pen, sx1 - nh1, sy1 - nh1, nw1, nw1)


    End Sub

    ''' <summary>
    ''' Shadow offsets of the stem base (bx, by) and stem top (tx, ty) from the tree, in the ×1000
    ''' units of the heights, with x from Sin and y from Cos of dt_angle_rad.
    ''' </summary>
    Friend tree_stem_bx, tree_stem_by, tree_stem_tx, tree_stem_ty As Single

    ''' <summary>
    ''' Marks the stem base shadow with an 8-pixel pink circle: the base offset is scaled to map
    ''' units and added to pntx, its y subtracted from pnty, then moved to screen coordinates. Each
    ''' of the 360 ring offsets in slot arr_dspp is divided by 1000 and zoom_rrate, flipped in y,
    ''' and drawn as a 4-pixel purple circle centred on it.
    ''' </summary>
    Friend Sub plot_a_angle_arrayy(ByVal pntx As Double, ByVal pnty As Double, ByVal arr_dspp As Short)

        xx2 = (tree_stem_bx / 1000) * map_units_factor
        yy2 = (tree_stem_by / 1000) * map_units_factor


        xx1 = pntx + xx2
        yy1 = pnty + (yy2 * -1)


        xx1 = (xx1 - view_xx) / zoom_rrate
        yy1 = (yy1 - view_yy) / zoom_rrate

        xx1 = xx1 + screen_width_halff
        yy1 = yy1 + screen_height_halff
        nx1 = xx1
        ny1 = yy1

        m_gra.DrawEllipse(Pens.Pink, nx1 - 4, ny1 - 4, 8, 8)

        For loop2_short = 0 To 359


            sx1 = angle_array(0, arr_dspp, loop2_short) / 1000 / zoom_rrate
            sy1 = angle_array(1, arr_dspp, loop2_short) / 1000 / zoom_rrate
            '--------------------------------------------
            sy1 = sy1 * -1
            '--------------------------------------------
            m_gra.DrawEllipse(Pens.Purple, nx1 + sx1 - 2, ny1 + sy1 - 2, 4, 4)

        Next


        '--------------------------------------------------------------------
        Exit Sub
        '--------------------------------------------------------------------

    End Sub


    ''' <summary>
    ''' Stamps the 360 ring points of slot aro into the trace buckets for the current minute. x is
    ''' base offset plus ring x plus crown_perc percent of cas_x1_single, bucketed by Fix(x / mmval
    ''' + 0.5); y is built the same way from cas_y1_single and floored by Int. Example: base 1000,
    ''' ring 3000, cas_x1_single 2000, crown_perc 100 gives x 6000 and bucket 12.
    ''' </summary>
    Friend Sub modify_trace_resultt(ByVal crown_perc As Integer, ByVal aro As Short)

        ' cas1_short walks 0 to 359 in step with loop2_short; its reset at 360 only happens after
        ' the last point.
        cas1_short = 0
        For loop2_short = 0 To 359

            '------------------------------------------------------------------------------

            pixel_x = angle_array(0, aro, cas1_short)
            cas_x_single = tree_stem_bx + pixel_x + ((cas_x1_single / 100) * crown_perc)
            pixel_x = Fix((cas_x_single) / mmval + 0.5)

            ' Points outside buckets -500 to 500 are dropped before y is worked out, so they never
            ' widen ali_lowest or ali_highest.
            If pixel_x >= -500 And pixel_x <= 500 Then

                '------------------------------------------
                pixel_y = angle_array(1, aro, cas1_short)

                cas_y_single = tree_stem_by + (((cas_y1_single / 100) * crown_perc) + pixel_y)
                pixel_y = Int(cas_y_single)

                If pixel_x < ali_lowest Then ali_lowest = pixel_x
                If pixel_x > ali_highest Then ali_highest = pixel_x

                If narySTAT(0, 500 + pixel_x) = False Then
                    alizon_y_m2(500 + pixel_x, 0) = pixel_y
                    alizon_x_m2(500 + pixel_x, 0) = Int(cas_x_single)
                    narySTAT(0, 500 + pixel_x) = True
                Else
                    If pixel_y < alizon_y_m2(500 + pixel_x, 0) Then
                        alizon_y_m2(500 + pixel_x, 0) = pixel_y
                        alizon_x_m2(500 + pixel_x, 0) = Int(cas_x_single)
                    End If
                End If

                If narySTAT(1, 500 + pixel_x) = False Then
                    alizon_y_m2(500 + pixel_x, 1) = pixel_y
                    alizon_x_m2(500 + pixel_x, 1) = Int(cas_x_single)
                    narySTAT(1, 500 + pixel_x) = True
                Else
                    If pixel_y > alizon_y_m2(500 + pixel_x, 1) Then
                        alizon_y_m2(500 + pixel_x, 1) = pixel_y
                        alizon_x_m2(500 + pixel_x, 1) = Int(cas_x_single)
                    End If
                End If

            End If

            cas1_short += 1
            If cas1_short = 360 Then cas1_short = 0
            '-----------------------------------------------
        Next

        '--------------------------------------------------------------------
        Exit Sub
        '--------------------------------------------------------------------

    End Sub
    '--------------------------------------------------------------------
    '--------------------------------------------------------------------
    Friend Sub modify_trace_result_org(ByVal crown_perc As Integer, ByVal aro As Short)

        ' The same stamping as modify_trace_resultt with 200-unit buckets instead of mmval,
        ' matching process_crowns_TRACEshade_org.
        cas1_short = 0
        For loop2_short = 0 To 359

            '------------------------------------------------------------------------------

            pixel_x = angle_array(0, aro, cas1_short)
            cas_x_single = tree_stem_bx + pixel_x + ((cas_x1_single / 100) * crown_perc)
            pixel_x = Fix((cas_x_single) / 200 + 0.5)

            If pixel_x >= -500 And pixel_x <= 500 Then
                '------------------------------------------
                pixel_y = angle_array(1, aro, cas1_short)

                cas_y_single = tree_stem_by + (((cas_y1_single / 100) * crown_perc) + pixel_y)
                pixel_y = Int(cas_y_single)

                If pixel_x < ali_lowest Then ali_lowest = pixel_x
                If pixel_x > ali_highest Then ali_highest = pixel_x

                If narySTAT(0, 500 + pixel_x) = False Then
                    alizon_y_m2(500 + pixel_x, 0) = pixel_y
                    alizon_x_m2(500 + pixel_x, 0) = Int(cas_x_single)
                    narySTAT(0, 500 + pixel_x) = True
                Else
                    If pixel_y < alizon_y_m2(500 + pixel_x, 0) Then
                        alizon_y_m2(500 + pixel_x, 0) = pixel_y
                        alizon_x_m2(500 + pixel_x, 0) = Int(cas_x_single)
                    End If
                End If

                If narySTAT(1, 500 + pixel_x) = False Then
                    alizon_y_m2(500 + pixel_x, 1) = pixel_y
                    alizon_x_m2(500 + pixel_x, 1) = Int(cas_x_single)
                    narySTAT(1, 500 + pixel_x) = True
                Else
                    If pixel_y > alizon_y_m2(500 + pixel_x, 1) Then
                        alizon_y_m2(500 + pixel_x, 1) = pixel_y
                        alizon_x_m2(500 + pixel_x, 1) = Int(cas_x_single)
                    End If
                End If
            End If

            cas1_short += 1
            If cas1_short = 360 Then cas1_short = 0
            '-----------------------------------------------
        Next

        '--------------------------------------------------------------------
        Exit Sub
        '--------------------------------------------------------------------
    End Sub

    '--------------------------------------------------------------------
    '--------------------------------------------------------------------
    Friend Sub get_bearing_special(ByVal sourcex As Single, ByVal sourcey As Single, _
           ByVal targx As Single, ByVal targy As Single)
        '-----------------------
        '-----------------------

        cas_x_single = targx - sourcex
        ' Bearing in degrees from source to target with y growing downward, left in cas1_single:
        ' dy is source minus target, so a target above gives a positive dy. Atan(|dx| / |dy|) is
        ' placed by quadrant; a target one right and one below gives dy -1, 45, then 135. dy 0
        ' with dx > 0 divides to infinity, and Atan gives 90.
        cas_y_single = (sourcey - targy)

        If cas_x_single = 0 And cas_y_single = 0 Then
            cas1_single = 0
        Else
            cas1_single = Math.Atan(Math.Abs(cas_x_single) / Math.Abs(cas_y_single)) / Rad
        End If
        '----------------------------------------------------------
        If cas_x_single > 0 And cas_y_single < 0 Then cas1_single = 180 - cas1_single
        If cas_x_single <= 0 And cas_y_single <= 0 Then cas1_single = 180 + cas1_single
        If cas_x_single < 0 And cas_y_single > 0 Then cas1_single = 360 - cas1_single

        '---------------------------------------------------------------------------------
    End Sub


    ''' <summary>
    ''' Marks every house for a full rebuild of bounds, validity, area and perimeter on the next
    ''' update_house_stats.
    ''' </summary>
    Friend Sub reset_house_to_not_built()

        If houses_count = 0 Then Exit Sub

        For loop1_short = 0 To houses_count - 1
            houses_builtt(loop1_short) = False
        Next

    End Sub

    ''' <summary>
    ''' Marks every area for a full rebuild on the next update_area_statz.
    ''' </summary>
    Friend Sub reset_area_to_not_built()

        If areas_countt = 0 Then Exit Sub

        For loop1_short = 0 To areas_countt - 1
            areas_builtt(loop1_short) = False
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds each area whose areas_builtt flag is False: bounding box and centre, width and
    ''' height divided by map_units_factor, a validity code, and area and perimeter only when valid.
    ''' Codes are -1 width over 99, -2 height over 99, -3 width under 2, -4 height under 2, -10
    ''' crossing edges, and 0 valid; a later failing test overwrites an earlier one. Invalid areas
    ''' keep areas_areakk at -1 and are still marked built.
    ''' </summary>
    Friend Sub update_area_statz()

        Dim side_a, side_b As Integer
        Dim l1, l2, l3, l4, l5, l6, l7, l8 As Double
        Dim k1, k2, k3, k4 As Integer

        If areas_countt = 0 Then Exit Sub

        '-------------------------------------------------------------------------
        '------------------------------------
        For loop1_short = 0 To areas_countt - 1

            If areas_builtt(loop1_short) = False Then

                'build it
                '----------------------------------------------------------------------
                'if you add or remove a point that point is marked as being greater if
                'the object is removed or inserted in the old array
                'is build is set to false
                '----------------------------------------------------------------------
                areas_legall(loop1_short) = 0

                ' The box is seeded by point 0; an area with no points skips this loop.
                For loop2_short = 0 To areas_pozz_count(loop1_short) - 1

                    If loop2_short = 0 Then
                        areas_lowest_x(loop1_short) = areas_pozz(loop2_short, 0, loop1_short)
                        areas_highest_x(loop1_short) = areas_lowest_x(loop1_short)
                        areas_lowest_y(loop1_short) = areas_pozz(loop2_short, 1, loop1_short)
                        areas_highest_y(loop1_short) = areas_lowest_y(loop1_short)
                    Else
                        If areas_pozz(loop2_short, 0, loop1_short) < areas_lowest_x(loop1_short) Then
                            areas_lowest_x(loop1_short) = areas_pozz(loop2_short, 0, loop1_short)
                        End If
                        If areas_pozz(loop2_short, 0, loop1_short) > areas_highest_x(loop1_short) Then
                            areas_highest_x(loop1_short) = areas_pozz(loop2_short, 0, loop1_short)
                        End If
                        If areas_pozz(loop2_short, 1, loop1_short) < areas_lowest_y(loop1_short) Then
                            areas_lowest_y(loop1_short) = areas_pozz(loop2_short, 1, loop1_short)
                        End If
                        If areas_pozz(loop2_short, 1, loop1_short) > areas_highest_y(loop1_short) Then
                            areas_highest_y(loop1_short) = areas_pozz(loop2_short, 1, loop1_short)
                        End If
                    End If
                Next
                '---------------------------------------------

                '   - - - - - - - - - - -  - - - - - - - - - - - - - - - - - - -
                areas_legall(loop1_short) = 0

                areas_widdy(loop1_short) = areas_highest_x(loop1_short) - areas_lowest_x(loop1_short)
                areas_hgtyy(loop1_short) = areas_highest_y(loop1_short) - areas_lowest_y(loop1_short)
                ' The centre is the box midpoint in stored point units; only width and height are
                ' converted afterwards.
                xx1 = areas_widdy(loop1_short) / 2
                xx1 = areas_lowest_x(loop1_short) + xx1
                yy1 = areas_hgtyy(loop1_short) / 2
                yy1 = areas_lowest_y(loop1_short) + yy1
                areas_centar(0, loop1_short) = xx1
                areas_centar(1, loop1_short) = yy1

                '--------------------------------------------------------------------
                areas_widdy(loop1_short) = areas_widdy(loop1_short) / map_units_factor
                areas_hgtyy(loop1_short) = areas_hgtyy(loop1_short) / map_units_factor
                '--------------------------------------------------------------------

                If areas_widdy(loop1_short) > 99 Then areas_legall(loop1_short) = -1
                If areas_hgtyy(loop1_short) > 99 Then areas_legall(loop1_short) = -2

                If areas_widdy(loop1_short) < 2 Then areas_legall(loop1_short) = -3
                If areas_hgtyy(loop1_short) < 2 Then areas_legall(loop1_short) = -4


                If areas_legall(loop1_short) >= 0 Then

                    ' Self-intersection test: every edge k1 to k2 is compared with the count - 3
                    ' edges that start two or more points later around the ring, which are all its
                    ' non-adjacent edges. With 5 points, edge 0-1 meets 2-3 and 3-4, skipping 1-2
                    ' and 4-0, which share a point with it.
                    k1 = -1
                    For side_a = 1 To areas_pozz_count(loop1_short)
                        k1 = k1 + 1
                        If k1 = areas_pozz_count(loop1_short) Then k1 = 0
                        k2 = k1 + 1
                        If k2 = areas_pozz_count(loop1_short) Then k2 = 0
                        k3 = k1 + 2
                        If k3 >= areas_pozz_count(loop1_short) Then k3 = k3 - (areas_pozz_count(loop1_short))

                        k3 = k3 - 1

                        For side_b = 1 To areas_pozz_count(loop1_short) - 3

                            k3 = k3 + 1
                            If k3 = areas_pozz_count(loop1_short) Then k3 = 0
                            k4 = k3 + 1
                            If k4 = areas_pozz_count(loop1_short) Then k4 = 0

                            l1 = areas_pozz(k1, 0, loop1_short)
                            l2 = areas_pozz(k1, 1, loop1_short)
                            l3 = areas_pozz(k2, 0, loop1_short)
                            l4 = areas_pozz(k2, 1, loop1_short)
                            l5 = areas_pozz(k3, 0, loop1_short)
                            l6 = areas_pozz(k3, 1, loop1_short)
                            l7 = areas_pozz(k4, 0, loop1_short)
                            l8 = areas_pozz(k4, 1, loop1_short)

                            ' With True, get_linecrozz returns 0 only when the lines meet strictly
                            ' inside both edges; parallel edges return 2 and are not flagged.
                            If get_linecrozz(True, l1, l2, l3, l4, l5, l6, l7, l8) = 0 Then
                                areas_legall(loop1_short) = -10
                                Exit For
                            End If

                        Next
                        If areas_legall(loop1_short) < 0 Then Exit For
                    Next
                End If

                areas_areakk(loop1_short) = -1

                If areas_legall(loop1_short) = 0 Then
                    areas_areakk(loop1_short) = calc_area_of_area(loop1_short)
                    areas_perimm(loop1_short) = calc_perim_of_area(loop1_short)

                End If

                areas_builtt(loop1_short) = True

            End If
        Next

    End Sub

    ''' <summary>
    ''' The same rebuild as update_area_statz for houses with houses_stat 1, using size limits 49
    ''' and 2. Returns True when any house rebuilt in this call is invalid, and False otherwise,
    ''' including when there are no houses.
    ''' </summary>
    Friend Function update_house_stats() As Boolean

        Dim setup_error As Boolean
        Dim side_a, side_b As Integer
        Dim l1, l2, l3, l4, l5, l6, l7, l8 As Double
        Dim k1, k2, k3, k4 As Integer


        If houses_count = 0 Then
            update_house_stats = False
            Exit Function
        End If

        setup_error = False

        '-------------------------------------------------------------------------
        '------------------------------------
        For loop1_short = 0 To houses_count - 1

            ' Houses with any other houses_stat get houses_legall 0 but are never marked built, so
            ' every call visits them again.
            If houses_builtt(loop1_short) = False Then

                'build it
                '----------------------------------------------------------------------
                'if you add or remove a point that point is marked as being greater if
                'the object is removed or inserted in the old array
                'is build is set to false
                '----------------------------------------------------------------------
                houses_legall(loop1_short) = 0

                If houses_stat(loop1_short) = 1 Then

                    For loop2_short = 0 To houses_pozz_count(loop1_short) - 1

                        If loop2_short = 0 Then
                            houses_lowest_x(loop1_short) = houses_pozz(loop2_short, 0, loop1_short)
                            houses_highest_x(loop1_short) = houses_lowest_x(loop1_short)
                            houses_lowest_y(loop1_short) = houses_pozz(loop2_short, 1, loop1_short)
                            houses_highest_y(loop1_short) = houses_lowest_y(loop1_short)
                        Else
                            If houses_pozz(loop2_short, 0, loop1_short) < houses_lowest_x(loop1_short) Then
                                houses_lowest_x(loop1_short) = houses_pozz(loop2_short, 0, loop1_short)
                            End If
                            If houses_pozz(loop2_short, 0, loop1_short) > houses_highest_x(loop1_short) Then
                                houses_highest_x(loop1_short) = houses_pozz(loop2_short, 0, loop1_short)
                            End If
                            If houses_pozz(loop2_short, 1, loop1_short) < houses_lowest_y(loop1_short) Then
                                houses_lowest_y(loop1_short) = houses_pozz(loop2_short, 1, loop1_short)
                            End If
                            If houses_pozz(loop2_short, 1, loop1_short) > houses_highest_y(loop1_short) Then
                                houses_highest_y(loop1_short) = houses_pozz(loop2_short, 1, loop1_short)
                            End If
                        End If
                    Next
                    '---------------------------------------------

                    '   - - - - - - - - - - -  - - - - - - - - - - - - - - - - - - -
                    houses_legall(loop1_short) = 0

                    houses_widdy(loop1_short) = houses_highest_x(loop1_short) - houses_lowest_x(loop1_short)
                    houses_hgtyy(loop1_short) = houses_highest_y(loop1_short) - houses_lowest_y(loop1_short)
                    xx1 = houses_widdy(loop1_short) / 2
                    xx1 = houses_lowest_x(loop1_short) + xx1
                    yy1 = houses_hgtyy(loop1_short) / 2
                    yy1 = houses_lowest_y(loop1_short) + yy1
                    houses_centar(0, loop1_short) = xx1
                    houses_centar(1, loop1_short) = yy1


                    '--------------------------------------------------------------------
                    houses_widdy(loop1_short) = houses_widdy(loop1_short) / map_units_factor
                    houses_hgtyy(loop1_short) = houses_hgtyy(loop1_short) / map_units_factor
                    '--------------------------------------------------------------------

                    If houses_widdy(loop1_short) > 49 Then
                        houses_legall(loop1_short) = -1
                        setup_error = True
                    End If
                    If houses_hgtyy(loop1_short) > 49 Then
                        houses_legall(loop1_short) = -2
                        setup_error = True
                    End If
                    If houses_widdy(loop1_short) < 2 Then
                        houses_legall(loop1_short) = -3
                        setup_error = True
                    End If
                    If houses_hgtyy(loop1_short) < 2 Then
                        houses_legall(loop1_short) = -4
                        setup_error = True
                    End If

                    If houses_legall(loop1_short) >= 0 Then

                        k1 = -1
                        For side_a = 1 To houses_pozz_count(loop1_short)
                            k1 = k1 + 1
                            If k1 = houses_pozz_count(loop1_short) Then k1 = 0
                            k2 = k1 + 1
                            If k2 = houses_pozz_count(loop1_short) Then k2 = 0
                            k3 = k1 + 2
                            If k3 >= houses_pozz_count(loop1_short) Then k3 = k3 - (houses_pozz_count(loop1_short))

                            k3 = k3 - 1

                            For side_b = 1 To houses_pozz_count(loop1_short) - 3

                                k3 = k3 + 1
                                If k3 = houses_pozz_count(loop1_short) Then k3 = 0
                                k4 = k3 + 1
                                If k4 = houses_pozz_count(loop1_short) Then k4 = 0

                                l1 = houses_pozz(k1, 0, loop1_short)
                                l2 = houses_pozz(k1, 1, loop1_short)
                                l3 = houses_pozz(k2, 0, loop1_short)
                                l4 = houses_pozz(k2, 1, loop1_short)
                                l5 = houses_pozz(k3, 0, loop1_short)
                                l6 = houses_pozz(k3, 1, loop1_short)
                                l7 = houses_pozz(k4, 0, loop1_short)
                                l8 = houses_pozz(k4, 1, loop1_short)

                                If get_linecrozz(True, l1, l2, l3, l4, l5, l6, l7, l8) = 0 Then
                                    houses_legall(loop1_short) = -10
                                    setup_error = True
                                    Exit For
                                End If

                            Next
                            If houses_legall(loop1_short) < 0 Then Exit For
                        Next
                    End If

                    houses_areakk(loop1_short) = -1

                    If houses_stat(loop1_short) <> 0 And houses_legall(loop1_short) = 0 Then
                        houses_areakk(loop1_short) = calc_area_of_house(loop1_short)
                        houses_perim(loop1_short) = calc_perim_of_house(loop1_short)
                    End If

                    houses_builtt(loop1_short) = True

                End If

            End If

        Next

        update_house_stats = setup_error

    End Function
    '----------------------------------------------------------------------
    '----------------------------------------------------------------------
    Friend Sub rotate_xya_array(ByVal akle As Double)
        '----------------------------------------------------------------------

        Dim bear_dub, dist_dub As Double
        ' Rotates each point of xya_plot_array about the origin by akle degrees, with rows 1 and 2
        ' as x and y and row 0 left untouched. Each point goes through bearing and distance like
        ' rotate_angle_array but keeps its fractional result. The single wrap keeps akle between
        ' -360 and 360 in range.
        Dim loop0_short As Integer

        For loop0_short = 0 To xya_plot_array_count - 1

            '------------------------------------------------------------
            bear_dub = get_bearing(0, 0, xya_plot_array(1, loop0_short), xya_plot_array(2, loop0_short))
            bear_dub = Math.Round(bear_dub, 3)
            If Double.IsNaN(bear_dub) = True Then bear_dub = 0


            '----------------------------------------------------------
            dist_dub = get_distance_double(0, 0, xya_plot_array(1, loop0_short), xya_plot_array(2, loop0_short))
            dist_dub = Math.Round(dist_dub, 3)
            If Double.IsNaN(dist_dub) = True Then dist_dub = 0


            bear_dub += akle
            If bear_dub >= 360 Then bear_dub = bear_dub - 360
            If bear_dub < 0 Then bear_dub = bear_dub + 360

            get_xy_dub(bear_dub, dist_dub, dist_dub, dist_dub, dist_dub)

            If Double.IsNaN(pixel_x) = True Then pixel_x = 0
            If Double.IsNaN(pixel_y) = True Then pixel_y = 0


            xya_plot_array(1, loop0_short) = pixel_x
            xya_plot_array(2, loop0_short) = pixel_y

            '---------------------
        Next

    End Sub


    ''' <summary>
    ''' The same rotation for sxya_plot_array, whose rows 0 and 1 are x and y.
    ''' </summary>
    Friend Sub rotate_sxya_arrayyx(ByVal akle As Double)
        '----------------------------------------------------------------------

        Dim bear_dub, dist_dub As Double
        Dim loop0_short As Integer

        For loop0_short = 0 To sxya_plot_array_count - 1

            '------------------------------------------------------------
            bear_dub = get_bearing(0, 0, sxya_plot_array(0, loop0_short), sxya_plot_array(1, loop0_short))
            bear_dub = Math.Round(bear_dub, 3)
            If Double.IsNaN(bear_dub) = True Then bear_dub = 0


            '----------------------------------------------------------
            dist_dub = get_distance_double(0, 0, sxya_plot_array(0, loop0_short), sxya_plot_array(1, loop0_short))
            dist_dub = Math.Round(dist_dub, 3)
            If Double.IsNaN(dist_dub) = True Then dist_dub = 0


            bear_dub += akle
            If bear_dub >= 360 Then bear_dub = bear_dub - 360
            If bear_dub < 0 Then bear_dub = bear_dub + 360

            get_xy_dub(bear_dub, dist_dub, dist_dub, dist_dub, dist_dub)

            If Double.IsNaN(pixel_x) = True Then pixel_x = 0
            If Double.IsNaN(pixel_y) = True Then pixel_y = 0


            sxya_plot_array(0, loop0_short) = pixel_x
            sxya_plot_array(1, loop0_short) = pixel_y

            '---------------------
        Next

    End Sub
    '----------------------------------------------------------------------
    '----------------------------------------------------------------------
    Friend Sub create_new_shadow_outlinee(ByVal doing_mod_vals As Boolean, ByVal mindex As Integer,
        bx As Double, by As Double, tx As Double, ty As Double)
        '----------------------------------------------------------------------

        Dim ang1 As Integer
        ' Builds in sxya_plot_array the outline of a shadow formed by two crown rings: the lower
        ' ring centred on (bx, by) and the upper ring on (tx, ty). Radii are scaled by
        ' map_units_factor and offsets divided by map_units_factor_inverse. Starting at the
        ' bearing from top to base, it follows the lower ring, switches to the upper ring,
        ' switches back at the second crossover and finishes on the lower ring; all three walks
        ' share step_count, so about 360 angles are visited.
        Dim l1, l2, l3, l4, l5, l6, l7, l8, l9 As Double
        Dim l10 As Integer
        Dim ax1, ay1, ax2, ay2, bear1, ax3, ay3, bear2 As Double
        Dim stimuler As Integer
        Dim step_count As Integer


        sxya_plot_array_count = 0
        ang1 = 0

        '------------------------------------------------------------------------

        l1 = tree_data_north_lower(mindex) * map_units_factor
        l2 = tree_data_south_lower(mindex) * map_units_factor
        l3 = tree_data_east_lower(mindex) * map_units_factor
        l4 = tree_data_west_lower(mindex) * map_units_factor

        '------------------------------------------------------------------------
        l5 = tree_data_north_upperr(mindex) * map_units_factor
        l6 = tree_data_south_upper(mindex) * map_units_factor
        l7 = tree_data_east_upper(mindex) * map_units_factor
        l8 = tree_data_west_upper(mindex) * map_units_factor

        '-----------------------------------------------------

        stimuler = get_bearingd(tx, ty, bx, by)

        step_count = 0
        ang1 = stimuler

        'lower crown outline until the upper crown takes over
        Do
            ' The edge from ang1 to the next degree gives bear1, and bear2 is the bearing from the
            ' current point to the other ring's point at the same angle, measured from the edge's
            ' backward direction so 180 means straight ahead. Over 180 keeps this ring's next
            ' point; otherwise the other ring's point is added and the walk switches. Example:
            ' bear1 90, bear2 45 gives 135, a switch.
            l10 = ang1 + 1
            If l10 >= 360 Then l10 = l10 - 360

            get_xy_dub(ang1, l1, l2, l3, l4)
            ax1 = pixel_x + (bx / map_units_factor_inverse)
            ay1 = pixel_y + (by / map_units_factor_inverse)

            get_xy_dub(l10, l1, l2, l3, l4)
            ax2 = pixel_x + (bx / map_units_factor_inverse)
            ay2 = pixel_y + (by / map_units_factor_inverse)

            bear1 = get_bearingd(ax1, ay1, ax2, ay2)
            ' A NaN bearing skips the test and adds no point for this angle.
            If Not Double.IsNaN(bear1) Then
                get_xy_dub(ang1, l5, l6, l7, l8)
                ax3 = pixel_x + (tx / map_units_factor_inverse)
                ay3 = pixel_y + (ty / map_units_factor_inverse)

                bear2 = get_bearingd(ax1, ay1, ax3, ay3)
                If Not Double.IsNaN(bear2) Then
                    l9 = bear1 - 180
                    If l9 < 0 Then l9 = l9 + 360
                    bear2 = bear2 - l9
                    If bear2 < 0 Then bear2 = bear2 + 360

                    If bear2 > 180 Then
                        sxya_plot_array(0, sxya_plot_array_count) = ax2
                        sxya_plot_array(1, sxya_plot_array_count) = ay2
                        sxya_plot_array_count = sxya_plot_array_count + 1
                    Else
                        sxya_plot_array(0, sxya_plot_array_count) = ax3
                        sxya_plot_array(1, sxya_plot_array_count) = ay3
                        sxya_plot_array_count = sxya_plot_array_count + 1
                        GoTo upper_outline
                    End If
                End If
            End If

            ang1 = ang1 + 1
            If ang1 >= 360 Then ang1 = ang1 - 360
            step_count = step_count + 1
        Loop While step_count < 360

        ' Reaching 360 steps without a switch ends the outline with only lower-ring points.
        Exit Sub

upper_outline:
        'upper crown outline until the lower crown takes over again
        Do
            ' Mirror of the first walk with the rings swapped: the upper ring is followed and the
            ' lower ring's point at the same angle is tested against its edge.
            l10 = ang1 + 1
            If l10 >= 360 Then l10 = l10 - 360

            get_xy_dub(ang1, l5, l6, l7, l8)
            ax1 = pixel_x + (tx / map_units_factor_inverse)
            ay1 = pixel_y + (ty / map_units_factor_inverse)

            get_xy_dub(l10, l5, l6, l7, l8)
            ax2 = pixel_x + (tx / map_units_factor_inverse)
            ay2 = pixel_y + (ty / map_units_factor_inverse)

            bear1 = get_bearingd(ax1, ay1, ax2, ay2)
            If Not Double.IsNaN(bear1) Then
                get_xy_dub(ang1, l1, l2, l3, l4)
                ax3 = pixel_x + (bx / map_units_factor_inverse)
                ay3 = pixel_y + (by / map_units_factor_inverse)

                bear2 = get_bearingd(ax1, ay1, ax3, ay3)
                If Not Double.IsNaN(bear2) Then
                    l9 = bear1 - 180
                    If l9 < 0 Then l9 = l9 + 360
                    bear2 = bear2 - l9
                    If bear2 < 0 Then bear2 = bear2 + 360

                    If bear2 > 180 Then
                        sxya_plot_array(0, sxya_plot_array_count) = ax2
                        sxya_plot_array(1, sxya_plot_array_count) = ay2
                        sxya_plot_array_count = sxya_plot_array_count + 1
                    Else
                        sxya_plot_array(0, sxya_plot_array_count) = ax3
                        sxya_plot_array(1, sxya_plot_array_count) = ay3
                        sxya_plot_array_count = sxya_plot_array_count + 1
                        GoTo oobetty
                    End If
                End If
            End If

            ang1 = ang1 + 1
            If ang1 >= 360 Then ang1 = ang1 - 360
            step_count = step_count + 1
        Loop While step_count < 360

        Exit Sub

oobetty:

        ' The remaining steps add lower-ring points without tests, starting one degree past the
        ' switch, until step_count reaches 360.
        ang1 = ang1 + 1


        If ang1 >= 360 Then ang1 = ang1 - 360
        Do

            get_xy_dub(ang1, l1, l2, l3, l4)


            sxya_plot_array(0, sxya_plot_array_count) = pixel_x + (bx / map_units_factor_inverse)
            sxya_plot_array(1, sxya_plot_array_count) = (pixel_y + (by / map_units_factor_inverse))
            sxya_plot_array_count = sxya_plot_array_count + 1

            ang1 = ang1 + 1


            If ang1 >= 360 Then ang1 = ang1 - 360
            step_count = step_count + 1
        Loop While step_count < 360

    End Sub
    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Friend Function calc_perim_of_house(ByVal aria As Integer) As Double
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~

        Dim xya As Double

        ' Sums house aria's edge lengths in order plus the closing edge from the last point to
        ' point 0, then divides by map_units_factor. Example: a 10 by 10 square with factor 10
        ' gives 40 / 10 = 4.
        xya = 0

        For loop30_short As Integer = 0 To houses_pozz_count(aria) - 2
            xya = xya + get_distance_double(houses_pozz(loop30_short, 0, aria), houses_pozz(loop30_short, 1, aria), houses_pozz(loop30_short + 1, 0, aria), houses_pozz(loop30_short + 1, 1, aria))
        Next
        xya = xya + get_distance_double(houses_pozz(0, 0, aria), houses_pozz(0, 1, aria), houses_pozz(houses_pozz_count(aria) - 1, 0, aria), houses_pozz(houses_pozz_count(aria) - 1, 1, aria))

        calc_perim_of_house = Math.Abs(xya / map_units_factor)


        '-------------------------------------
        Exit Function
        '-------------------------------------

    End Function

    ''' <summary>
    ''' The same perimeter sum for area aria.
    ''' </summary>
    Friend Function calc_perim_of_area(ByVal aria As Integer) As Double
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~

        Dim xya As Double

        xya = 0

        For loop30_short As Integer = 0 To areas_pozz_count(aria) - 2
            xya = xya + get_distance_double(areas_pozz(loop30_short, 0, aria), areas_pozz(loop30_short, 1, aria), areas_pozz(loop30_short + 1, 0, aria), areas_pozz(loop30_short + 1, 1, aria))
        Next
        xya = xya + get_distance_double(areas_pozz(0, 0, aria), areas_pozz(0, 1, aria), areas_pozz(areas_pozz_count(aria) - 1, 0, aria), areas_pozz(areas_pozz_count(aria) - 1, 1, aria))

        calc_perim_of_area = Math.Abs(xya / map_units_factor)


        '-------------------------------------
        Exit Function
        '-------------------------------------

    End Function
    ''' <summary>
    ''' Polygon area by the trapezoid sum of (x2 - x1) × (y2 + y1) / 2 over every edge. Point 0 is
    ''' first copied into slot houses_pozz_count to close the ring, so that slot must exist. The
    ''' signed total is divided twice by map_units_factor and made positive, so point order does not
    ''' matter. Example: (0,0), (10,0), (10,10), (0,10) sum to -100, and factor 10 gives 1.
    ''' </summary>
    Friend Function calc_area_of_house(ByVal aria As Integer) As Double
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~

        houses_pozz(houses_pozz_count(aria), 0, aria) = houses_pozz(0, 0, aria)
        houses_pozz(houses_pozz_count(aria), 1, aria) = houses_pozz(0, 1, aria)


        Dim xya As Double
        xya = 0

        For loop30_short As Integer = 0 To (houses_pozz_count(aria) + 1) - 2
            xya = xya + (((houses_pozz(loop30_short + 1, 0, aria) - houses_pozz(loop30_short, 0, aria)) * (houses_pozz(loop30_short + 1, 1, aria) + houses_pozz(loop30_short, 1, aria))) / 2)
        Next

        xya = xya / map_units_factor
        calc_area_of_house = (Math.Abs(xya / map_units_factor))


        '-------------------------------------
        Exit Function
        '-------------------------------------

    End Function

    ''' <summary>
    ''' The same area sum for area aria, also writing its closing copy at slot areas_pozz_count.
    ''' </summary>
    Friend Function calc_area_of_area(ByVal aria As Integer) As Double
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~

        areas_pozz(areas_pozz_count(aria), 0, aria) = areas_pozz(0, 0, aria)
        areas_pozz(areas_pozz_count(aria), 1, aria) = areas_pozz(0, 1, aria)


        Dim xya As Double
        xya = 0

        For loop30_short As Integer = 0 To (areas_pozz_count(aria) + 1) - 2
            xya = xya + (((areas_pozz(loop30_short + 1, 0, aria) - areas_pozz(loop30_short, 0, aria)) * (areas_pozz(loop30_short + 1, 1, aria) + areas_pozz(loop30_short, 1, aria))) / 2)
        Next

        xya = xya / map_units_factor

        calc_area_of_area = (Math.Abs(xya / map_units_factor))

    End Function


    ''' <summary>
    ''' The same area sum over sxya_plot_array. The closing copy of point 0 stays appended and
    ''' sxya_plot_array_count stays one larger after the call.
    ''' </summary>
    Friend Function getarrayPolygonArea_sxy() As Double


        sxya_plot_array(0, sxya_plot_array_count) = sxya_plot_array(0, 0)
        sxya_plot_array(1, sxya_plot_array_count) = sxya_plot_array(1, 0)
        sxya_plot_array_count = sxya_plot_array_count + 1

        Dim xya As Double
        xya = 0

        For loop30_short As Integer = 0 To sxya_plot_array_count - 2
            xya = xya + (((sxya_plot_array(0, loop30_short + 1) -
                sxya_plot_array(0, loop30_short)) *
                (sxya_plot_array(1, loop30_short + 1) + sxya_plot_array(1, loop30_short))) / 2)
        Next

        xya = xya / map_units_factor

        getarrayPolygonArea_sxy = (Math.Abs(xya / map_units_factor))

    End Function

    ''' <summary>
    ''' The same area sum over rows 1 and 2 of xya_plot_array, run after chk_array; the closing
    ''' point stays appended and xya_plot_array_count grows by one.
    ''' </summary>
    Friend Function getarrayPolygonArea() As Double

        chk_array("xya_redim", 5, 1, False)

        '-----------------------------------------------

        xya_plot_array(1, xya_plot_array_count) = xya_plot_array(1, 0)
        xya_plot_array(2, xya_plot_array_count) = xya_plot_array(2, 0)
        xya_plot_array_count = xya_plot_array_count + 1

        '---------------------------------------------------------------

        Dim xya As Double
        xya = 0

        For loop30_short As Integer = 0 To xya_plot_array_count - 2


            xya = xya + (((xya_plot_array(1, loop30_short + 1) - xya_plot_array(1, loop30_short)) * (xya_plot_array(2, loop30_short + 1) + xya_plot_array(2, loop30_short))) / 2)
        Next

        xya = xya / map_units_factor

        getarrayPolygonArea = (Math.Abs(xya / map_units_factor))

    End Function


    Friend Function get_crossing(ByVal line1_x1 As Double, ByVal line1_y1 As Double,
                               ByVal line1_x2 As Double, ByVal line1_y2 As Double, ByVal line2_x1 As Double,
                               ByVal line2_y1 As Double, ByVal line2_x2 As Double, ByVal line2_y2 As Double) As Boolean


        Dim r1, r2, r3, r4, r5 As Double
        Dim intxx, intyy As Double

        If line1_x1 = line1_x2 And line1_y1 = line1_y2 Then
            get_crossing = False
            Exit Function
        End If

        If line2_x1 = line2_x2 And line2_y1 = line2_y2 Then
            get_crossing = False
            Exit Function
        End If

        If line1_x1 = line2_x1 And line1_y1 = line2_y1 Then
            get_crossing = False
            Exit Function
        End If

        If line1_x1 = line2_x2 And line1_y1 = line2_y2 Then
            get_crossing = False
            Exit Function
        End If

        If line1_x2 = line2_x2 And line1_y2 = line2_y2 Then
            get_crossing = False
            Exit Function
        End If

        If line1_x2 = line2_x1 And line1_y2 = line2_y1 Then
            get_crossing = False
            Exit Function
        End If


        r1 = line2_x1
        If line2_x2 < r1 Then r1 = line2_x2
        If r1 > line1_x1 And r1 > line1_x2 Then
            get_crossing = False
            Exit Function
        End If


        r1 = line2_x1
        If line2_x2 > r1 Then r1 = line2_x2
        If r1 < line1_x1 And r1 < line1_x2 Then
            get_crossing = False
            Exit Function
        End If


        r1 = line2_y1
        If line2_y2 < r1 Then r1 = line2_y2
        If r1 > line1_y1 And r1 > line1_y2 Then
            get_crossing = False
            Exit Function
        End If


        r1 = line2_y1
        If line2_y2 > r1 Then r1 = line2_y2
        If r1 < line1_y1 And r1 < line1_y2 Then
            get_crossing = False
            Exit Function
        End If


        r1 = get_bearing(line2_x1, line2_y1 * -1, line2_x2, line2_y2 * -1)
        r2 = get_bearing(line2_x1, line2_y1 * -1, line1_x2, line1_y2 * -1)
        r3 = r1 - r2
        If r3 < 0 Then r3 = r3 + 360


        r4 = get_bearing(line1_x2, line1_y2 * -1, line2_x1, line2_y1 * -1)
        r5 = get_bearing(line1_x2, line1_y2 * -1, line1_x1, line1_y1 * -1)
        r2 = r4 - r5
        If r2 < 0 Then r2 = r2 + 360

        r4 = 180 - (r3 + r2)


        r5 = get_distance_double(line1_x2, line1_y2 * -1, line2_x1, line2_y1 * -1) * Math.Sin(r2 * Rad) / Math.Sin(r4 * Rad)


        ' pixel_y is negated back because the bearings were taken with y flipped.
        get_xy_dub(r1, r5, r5, r5, r5)
        x_intersect = line2_x1 + pixel_x
        y_intersect = line2_y1 + (pixel_y * -1)

        r1 = get_distance_double(line1_x1, line1_y1, line1_x2, line1_y2)
        r2 = get_distance_double(line2_x1, line2_y1, line2_x2, line2_y2)

        r3 = get_distance_double(line1_x1, line1_y1, x_intersect, y_intersect)
        r4 = get_distance_double(line1_x2, line1_y2, x_intersect, y_intersect)

        intxx = get_distance_double(line2_x1, line2_y1, x_intersect, y_intersect)
        intyy = get_distance_double(line2_x2, line2_y2, x_intersect, y_intersect)

        ' The crossing counts only when it is closer than the segment's length to both ends of
        ' each segment, that is, strictly between them.
        If r3 >= r1 Then
            get_crossing = False
        ElseIf r4 >= r1 Then
            get_crossing = False
        ElseIf intxx >= r2 Then
            get_crossing = False
        ElseIf intyy >= r2 Then
            get_crossing = False
        Else
            get_crossing = True
        End If


    End Function


    ''' <summary>
    ''' Intersects the infinite lines through the two segments by slope and intercept; a vertical
    ''' line has its x substituted into the other line, and parallel lines, including two vertical
    ''' ones, return 2. With jug True the point must lie strictly inside both segments for 0, else
    ''' 1; with jug False any non-parallel pair returns 0. Example: (0,0)-(2,2) against (0,2)-(2,0)
    ''' has slopes 1 and -1, meets at (1,1), and returns 0.
    ''' </summary>
    Friend Function get_linecrozz(ByVal jug As Boolean, ByVal sx1 As Double, ByVal sy1 As Double,
        ByVal sx2 As Double, ByVal sy2 As Double,
                                 ByVal tx1 As Double, ByVal ty1 As Double, ByVal tx2 As Double,
                                 ByVal ty2 As Double) As Byte
        '--------------------------------------------------------------------
        'returns 0 if does line1 intersect line2
        'returns 1 if doesnt
        'returns 2 if next line
        '--------------------------------------------------------------------

        '--------------------------------------------------------------------
        'line1 from spoint1 to spoint2
        'line2 from tpoint1 to tpoint2
        '--------------------------------------------------------------------
        Dim slena, slenb, tlena, tlenb, slm, slo, tlm, tlo As Double
        Dim px As Double
        Dim xlo As Double
        '---------------------------------------------------------------------
        'Top down view


        If sx1 = sx2 Then
            ' Two upright lines are parallel too.
            If tx1 = tx2 Then get_linecrozz = 2 : Exit Function

            'this one is next line
            tlm = (ty2 - ty1) / (tx2 - tx1)
            tlo = ty1 - (tlm * tx1)

            y_intersect = (tlm * sx1) + tlo
            x_intersect = sx1


        ElseIf tx1 = tx2 Then

            'this one is next line
            slm = (sy2 - sy1) / (sx2 - sx1)
            slo = sy1 - (slm * sx1)

            y_intersect = (slm * tx1) + slo


            x_intersect = tx1

        Else

            slm = (sy2 - sy1) / (sx2 - sx1)
            slo = sy1 - (slm * sx1)

            tlm = (ty2 - ty1) / (tx2 - tx1)
            tlo = ty2 - (tlm * tx2)

            ' x_intersect first holds the slope difference, so equal slopes are caught before it
            ' becomes a divisor.
            x_intersect = slm - tlm
            If x_intersect = 0 Then
                get_linecrozz = 2 'i.e. next means parallel
                Exit Function
            End If

            x_intersect = (tlo - slo) / x_intersect
            y_intersect = (slm * x_intersect) + slo

        End If


        If jug = True Then


            slena = get_distance_double(sx1, sy1, sx2, sy2)
            tlena = get_distance_double(tx1, ty1, tx2, ty2)


            px = get_distance_double(sx1, sy1, x_intersect, y_intersect)
            slenb = get_distance_double(sx2, sy2, x_intersect, y_intersect)


            xlo = get_distance_double(tx1, ty1, x_intersect, y_intersect)
            tlenb = get_distance_double(tx2, ty2, x_intersect, y_intersect)


            If px >= slena Then
                get_linecrozz = 1
                Exit Function
            End If

            If slenb >= slena Then
                get_linecrozz = 1
                Exit Function
            End If

            If xlo >= tlena Then
                get_linecrozz = 1
                Exit Function
            End If

            If tlenb >= tlena Then
                get_linecrozz = 1
                Exit Function
            End If


            '-----------------------------------------
        End If
        get_linecrozz = 0
    End Function

    '----------------------------------------------------


End Module
End Namespace
