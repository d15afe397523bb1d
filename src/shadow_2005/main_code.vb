' Holds the program-wide state of a tree-shadow plotting tool and the routines that work out where
' the shadows fall. calc_alt turns a date and a minute of the day into solar altitude and azimuth.
' The shadow routines then project each tree's canopy outline, loaded through get_dime and
' fill_shade_array, along the shadow direction. They record the shadow's top and bottom extremes
' in alizon, in 801 columns 250 units wide. For overlap analysis, fill_obj_array and calc_overlap
' clip those columns against a five-vertex target area into dano; fill_overlap bridges gaps,
' sort_overlap merges intervals between trees and calc_array_area integrates the result. Results
' pass through module fields such as cas1_single, cas1_short, pixel_x, pixel_y and area_flag, and
' the shared loop counters mean a routine must not call another that advances the counter it is
' iterating with.
Imports System.Globalization
Namespace shadow_2005
Module main_code
    Friend update_stat As String

    Friend update_tog As Boolean = True
    ''' <summary>
    ''' Zero-based day of the month on which summer time starts and ends. set_dst recomputes both
    ''' for a given year, and calc_alt compares them with its zero-based day argument. The initial
    ''' values apply until set_dst runs.
    ''' </summary>
    Friend bst_start As Byte = 26
    Friend bst_end As Byte = 29
    ''' <summary>
    ''' The per-tree arrays below are declared with upper bound 10, and arrester fills indices 1 to
    ''' 10.
    ''' </summary>
    Friend Const max_trees As Byte = 10
    Friend analyse_win As analyse = New analyse
    Friend notes_win As notes = New notes
    ''' <summary>
    ''' The shadow routines compare the top shadow length with the literal 1000000 rather than with
    ''' this constant, so changing the constant alone does not move that cut-off.
    ''' </summary>
    Friend Const shad_limit As Long = 1000000
    Friend Const verzion As Single = 3.05
    Friend Const sun_clock_rad As Short = 80
    ''' <summary>
    ''' Solar altitude in radians (about 6 degrees) at or below which get_max_length, process_shade,
    ''' process_line_shade and fruggy treat the sun as too low and produce no shadow. anaz_point and
    ''' anazz_hour test against 0 instead.
    ''' </summary>
    Friend Const alt_limit As Single = 0.1047197551196598
    Friend Const lat_temp_name As String = "allavexow_pos.tmp"
    Friend Const pref_name As String = "allavexow_prefs.txt"
    Friend Const zoom_rate As Single = 1.4
    Friend Const low_bound As Short = 120
    Friend Const upp_bound As Short = 1320
    Friend Const file_id As String = "Arbor-Shadow Project_file: ats2954"
    Friend Const new_file_id As String = "Arbor-Shadow Project_file: atq5545"
    Friend Const old_pref_id As String = "Arbor-Shadow Pref_file: rzq3970"
    Friend Const pref_id As String = "Arbor-Shadow Pref_file: hpa4470"

    Friend store_x As Int32
    Friend store_y As Int32
    Friend store_z As Single
    Friend ana_ctree As Boolean
    Friend anaz_view As Byte
    Friend ana_col_100 As Color
    Friend ana_col_75 As Color
    Friend ana_col_50 As Color
    Friend ana_col_25 As Color

    Friend place As String
    ''' <summary>
    ''' Day and month are both zero-based. calc_alt adds one to each before building the day number,
    ''' and get_date_string adds one to the day for display while indexing months directly.
    ''' </summary>
    Friend cday As Byte
    Friend cmonth As Byte
    ''' <summary>
    ''' Year used by calc_alt and get_febdays.
    ''' </summary>
    Friend cyeara As Short
    Friend cmin As Single
    ''' <summary>
    ''' calc_alt uses the clock-based hour angle when this is False (or when its fsolar argument is
    ''' True), and the sidereal-time hour angle when it is True. get_date_time_string labels False
    ''' as SOLAR and True as LOCAL.
    ''' </summary>
    Friend time_type As Boolean
    'if true SOLAR time is to be adhered to else false is LOCAL
    Friend def_zone As Byte, def_hour As Short, summ_time As Byte
    'def_zone and def_hour hold EPOCH and time diffs from UTC
    Friend local_time_diff As Single
    'These two variables are addition to the UTC time
    'as will be the summer time diff


    Friend tblock_head As String
    'tblock_head is the title of the title block

    'lat alt and long are written on the plan
    'note these must be in radians
    Friend alt_in_rad, lat_in_rad, long_in_rad As Single
    ''' <summary>
    ''' calc_alt writes declination, altitude and azimuth here. Azimuth is measured clockwise from
    ''' north in radians and ends in the range 0 to 2π. Every shadow routine reads these straight
    ''' after calling calc_alt.
    ''' </summary>
    Friend dec_in_rad As Single, azi_in_rad As Single

    Friend adj_area_opacity As Boolean, adj_plan_opacity As Boolean
    Friend adj_grid_opacity As Boolean, adj_xshad_opacity As Boolean
    Friend adj_tshad_opacity As Boolean, adj_bshad_opacity As Boolean

    Friend xshad_opacity, grid_opacity, tshad_opacity, plan_opacity As Short
    Friend area_opacity, bshad_opacity As Short

    ''' <summary>
    ''' dt_angle_rad is the shadow direction: the sun's azimuth turned by π and wrapped into 0 to
    ''' 2π. shad_shgt is the horizontal shadow length of the canopy-base height. All of these are
    ''' overwritten for each sun position.
    ''' </summary>
    Friend dt_angle_rad, shad_area, curr_overlap_area, overlap_area, shad_shgt As Single
    ''' <summary>
    ''' User adjustments applied by get_dime, mogdd_hgt and mogd_sprd when nemoo is False. The _m
    ''' values add whole metres, multiplied by 1000, and the _p values add a percentage.
    ''' </summary>
    Friend tree_hgt_m, tree_hgt_p, tree_sprd_m, tree_sprd_p As Byte
    ''' <summary>
    ''' shad_thgt is the shadow length of the full tree height. tree_stem_x and tree_stem_y hold the
    ''' offset of the canopy-base shadow, and the tree_top_act and tree_stop_act values are the two
    ''' offsets used by get_max_length.
    ''' </summary>
    Friend shad_thgt, tree_stem_x, tree_stem_y, tree_top_act_x, tree_top_act_y As Single
    Friend tree_stop_act_x, tree_stop_act_y, shadow_max_length, shadow_st_length As Single

    Friend tree_area As Single, hoverlap As Boolean   'ideal area used to compare overlap with..... 
    ''' <summary>
    ''' When aliz_state and fruggy's wtx argument are both True, fruggy leaves alizon untouched.
    ''' </summary>
    Friend anaz As Boolean, aliz_state As Boolean, sun_left_ang, sun_right_ang As Single

    Friend sun_left, sun_right, sun_left_x, sun_left_y As Single
    Friend sun_right_x, sun_right_y As Single, mpan_switch As Boolean
    Friend show_btitle As Boolean, loc_area As Byte
    Friend acad_frequency As Byte, acad_mts, acad_unit As Boolean
    '********************sub windows***********************
    Friend nemoo As Boolean = True
    ''' <summary>
    ''' tate and rater_x scale the default tree written by arrester: with 30 and 2 each tree gets
    ''' height 19000, canopy base 3000, spreads 6000, 4000, 4000 and 5000, and 2000 on the other
    ''' outline. nemoo True gates arrester and makes get_dime, mogdd_hgt and mogd_sprd skip the user
    ''' adjustments.
    ''' </summary>
    Friend tate As Byte = 30
    '*******************************************************
    Friend plan_x, plan_y, plan_w, plan_h, view_x, view_y As Integer, bit_zoom As Single
    ''' <summary>
    ''' Scale between plan pixels and the model units of the shadow arrays. Every conversion between
    ''' areas_poz or trees_xpos and dano or alizon multiplies or divides by it, so it must be
    ''' non-zero before any of them run.
    ''' </summary>
    Friend window_x As Integer, window_y As Integer, picked_mm_per_pix, gfx_zoom As Single
    Friend pb_main_xpick, pb_main_ypick As Single
    Friend mmb As Boolean = False

    ''' <summary>
    ''' calc_array_area and calc_tree_array_area set actual_x and actual_y to the current tree's
    ''' plan position, which is the origin for turning column offsets back into pixels.
    ''' </summary>
    Friend scaled As Boolean, midd_x, midd_y As Single, actual_x, actual_y, actual_w, actual_h As Integer
    ''' <summary>
    ''' Scratch values: the per-sample step in process_line_shade, and plan-pixel points in the
    ''' analysis routines.
    ''' </summary>
    Friend apixel_x, apixel_y As Single
    ' captures data for arbor shadow project

    Friend grid As Boolean, grid_x, grid_y As Integer, grid_size As Short, plan_stat As Boolean

    Friend e_gra As Graphics
    Friend e_bit As Bitmap
    Friend m_gra As Graphics
    Friend m_bit As Bitmap
    Friend s_gra As Graphics
    Friend s_bit As Bitmap
    Friend c_gra As Graphics
    Friend c_bit As Bitmap
    Friend user_other_path As String   'for all other files other copy back welcome directory

    'vars used for scanner trackbars
    Friend scanner_changes As Boolean, x1, y1, x2, y2 As Single
    ''' <summary>
    ''' process_line_shade records here the leftmost and rightmost x reached (the data values) and
    ''' their columns (the array values), so it can trim those two end columns.
    ''' </summary>
    Friend trim_right_array As Single, trim_right_data As Single
    Friend trim_left_array As Single, trim_left_data As Single
    Friend ss_image As Bitmap 'this is the tracker
    Friend nsew_image As Bitmap

    '----loops--- byte equate to 1000 short equates to 31999 Short equates to 64000 long to higher
    ' anyting below 31999 is Short,
    Friend aloop1_short, aloop2_short, aloop3_short, loop1_short, loop2_short, loop3_short, cas1_short As Short

    ''' <summary>
    ''' Shared scratch. The analysis routines use the acas and aloop names so they do not disturb
    ''' the cas and loop values used by chk_areas and get_bearing, which they call.
    ''' </summary>
    Friend acas1_single, acas2_single, acas_x_single, acas_y_single, acas_x1_single, acas_y1_single As Single
    Friend acas1_byte As Byte, acam1_short As Short
    ''' <summary>
    ''' get_bearing returns its result in cas1_single and get_cs_XYT in cas2_single. Callers read
    ''' them at once, because many routines here overwrite them.
    ''' </summary>
    Friend cas1_single, cas2_single, cas3_single, cas_x_single, cas_y_single, cas_x1_single, cas_y1_single As Single
    ''' <summary>
    ''' cas1_byte selects the area tested by do_point_area and is set by chk_areas. set_dst also
    ''' uses it to hold the Sunday it finds.
    ''' </summary>
    Friend cas1_string As String, cas1_boolean As Boolean, cas1_byte As Byte

    ''' <summary>
    ''' total_trees sizes the first dimension of dano in two halves. Rows 0 to total_trees-1 hold
    ''' each tree's clipped shadow, and rows total_trees to 2*total_trees-1 hold the area outline
    ''' seen from that tree. current_tree indexes the 1-based tree arrays.
    ''' </summary>
    Friend total_trees, current_tree As Byte


    Friend soperation As Byte
    ' The byte is used to tell which trace the pb has to
    ' use You can use the constants defined earlier to set this
    ' byte The actions of send to front etc could be done here

    Friend trace As Byte
    ' To show selected shadow, outline, thatch area hatch and type
    Friend shadow, outline, thatch, bhatch, show_current As Boolean

    Friend canopy As Boolean
    Friend dimensions As Boolean
    Friend synch As Byte
    Friend bold_canopy As Boolean
    Friend synch_pixel, synch_meter, prog_pixel, prog_meter As Single
    Friend axis_lines As Boolean

    Friend colour_tts, colour_trs, colour_ttso, colour_grid, colour_canopy, colour_clock, colour_area As Color
    ' these colour constants can be set by the user
    ' TTS is the trace colour, TRS is traces selected colour, TTSO
    ' is traces selected outline colour the rest need no explan
    ' These will be loaded and saved to the preferences when the prog
    ' quits next

    Friend history_count As Integer

    Friend use_copy As Boolean, back_text As Boolean, user_text As String, show_tag As Boolean, tree_move As Byte, locked As Boolean
    Friend show_egrid As Boolean
    Friend edit_gfx As Boolean
    Friend data_win As Boolean
    Friend data_win_width As Short
    Friend add_border As Boolean
    Friend show_clock As Boolean
    Friend title_x As Short, title_y As Short, title_w As Short
    Friend title_h As Short, title_win As Boolean, show_sun As Boolean
    Friend sun_w, sun_h As Short, bold_shad As Boolean
    Friend compass As Boolean, compass_x, compass_y, compass_w, compass_h As Short, compass_lock As Boolean
    Friend hide_area As Boolean
    ''' <summary>
    ''' tot_areas counts the areas in use. current_area is 1-based, so the area arrays are read at
    ''' current_area - 1.
    ''' </summary>
    Friend tot_areas As Byte, area_area As Single, current_area As Byte, point_move, point_move2 As Byte
    Friend user_point, user_point2 As Byte, user_point_x, user_point_y As Short
    Friend user_point_x2, user_point_y2 As Short
    ''' <summary>
    ''' Output of anaz_point and anazz_hour: True when the shadow at the tested time reaches the
    ''' current area.
    ''' </summary>
    Friend area_flag As Boolean
    '/analyse vars
    Friend gp_colour As Color = System.Drawing.Color.Blue 'Light Pen
    Friend gp_bold As Pen = New Pen(Color.Green, 2)
    Friend bold_red As Pen = New Pen(Color.Red, 2)
    Friend blue_bold As Pen = New Pen(Color.Blue, 3)
    Friend bold_green As Pen = New Pen(Color.Green, 2)
    Friend bold_brown As Pen = New Pen(Color.Brown, 2)
    Friend bold_orange As Pen = New Pen(Color.Orange, 2)
    Friend pb_txt_bold As Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
    Friend pb_txt As Font = New Font("Microsoft Sans Serif", 8)
    Friend pb_txt2 As Font = New Font("Microsoft Sans Serif", 10)
    Friend pb_txt2_bold As Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
    Friend stringSize As New SizeF
    Friend disable_splitter As Boolean = True
    ''' <summary>
    ''' Month names, indexed by the zero-based month used throughout; get_date_string reads them
    ''' directly.
    ''' </summary>
    Friend months(11) As String, months_dc(11) As Byte 'month days count

    Friend colour_tbs As Color = System.Drawing.Color.Yellow
    Friend history(4) As String 'history tracking
    ''' <summary>
    ''' Up to ten areas of five vertices each, x at [,,0] and y at [,,1], in plan pixels with y
    ''' growing downward. calc_areas expects an order in which every interior angle, measured from
    ''' the next vertex's bearing round to the previous one's, is at most 180 degrees.
    ''' </summary>
    Friend areas_poz(9, 4, 1) As Short
    ''' <summary>
    ''' For each vertex, [,,0] is the bearing to the previous vertex and [,,1] the bearing to the
    ''' next, in degrees clockwise from north. calc_areas fills them and chk_areas tests against
    ''' them.
    ''' </summary>
    Friend areas_angles(9, 4, 1) As Single
    ''' <summary>
    ''' calc_areas computes bearings only for status-1 areas, and only those pass chk_areas.
    ''' anazz_hour falls back to a single-vertex test for areas with any other status.
    ''' </summary>
    Friend areas_name(9) As String, areas_stat(9) As Byte
    ''' <summary>
    ''' Target height handed to get_dime as targ_hgt, in the same units as the tree heights.
    ''' </summary>
    Friend areas_legal(9) As Boolean, areas_height(9) As Integer
    '0 is unconfirmed 1 confirmed 2=hidden

    'sprd_dim(spread dimensions current,1=north,2=south,3=east,4=west, 1 is standard spread lines true dimensions)
    '( ,0 = current ,1 = annual)
    Friend sprd_dim(1, 3) As Integer, rater_x As Byte = 2
    ''' <summary>
    ''' Per-tree data indexed 1 to 10. aycs holds the two outlines in sprd_dim's layout; aythh is
    ''' the full height and ayshh the canopy-base height, which get_dime loads into t_hgt_dim and
    ''' c_hgt_dim. trees_xpos and trees_ypos are plan pixel positions.
    ''' </summary>
    Friend trees_name(10) As String, aycs(10, 1, 3) As Integer, trees_xpos(10) As Integer, aythh(10) As Integer
    Friend ayshh(10) As Integer, trees_ypos(10) As Integer, trees_shape_s(10) As Boolean
    Friend trees_shape_p(10) As Byte

    ''' <summary>
    ''' Working heights set by get_dime. target_hght_stat is 0 when the target is at or above the
    ''' tree top, in which case get_dime stops before any target adjustment, and 1 otherwise.
    ''' </summary>
    Friend t_hgt_dim, c_hgt_dim As Single, target_hght_stat As Byte

    ''' <summary>
    ''' In calc_overlap, lowest_x and lowest_y hold the area's top-left corner relative to a tree.
    ''' sin_wogo and cos_wogo hold the trig values for each degree in fill_shade_array.
    ''' </summary>
    Private lowest_x, lowest_y, sin_wogo, cos_wogo As Single
    ''' <summary>
    ''' The cs_n to cs_w values are the (0,) spreads, and cs_n1 to cs_w1 are the change per percent
    ''' toward the (1,) spreads. fruggy sets them before it calls fill_shade_array.
    ''' </summary>
    Private cs_n, cs_s, cs_e, cs_w, cs_n1, cs_s1, cs_e1, cs_w1 As Single
    ''' <summary>
    ''' Intermediate values of calc_alt (px is used by calc_overlap). Each is assigned before it is
    ''' read in every call, so nothing carries over between calls.
    ''' </summary>
    Private sx1 As Double, h_a, calt_spare_x As Single
    Private calt_spare_y, calt_pro_1, calt_pro_2, px As Single, geb, bun As Double, ker As Single, lass As Double, sday As Single
    Private cub, jadd As Double

    'alizon is used for the inital hotspot processing of the shade widths per angle
    '1 is the scanline 2 is one out
    Friend alizon(0, 0, 0) As Integer, alizon_x(0, 0, 0) As Integer

    'dano is used for all surroundings
    'dano_x is used to note the actual x co-ordinate of which is then used as a datum for the buble sort
    Friend dano(0, 0, 0) As Integer, dano_x(0, 0, 0) As Integer, dano_cont(0, 0, 0) As Boolean

    'this is the canopy or spread angle array
    'it also needs to accomodate for the annual spread angles
    Friend angle_array(1, 720) As Integer
    Friend com(0) As Point

    Friend dsp_flag As Boolean = False

    'check_xy used for sunclock
    'scan settings
    Friend scan_ac As Byte, scan_start_v, scan_end_v As Short, scan_start_h, scan_end_h As Byte
    ''' <summary>
    ''' chk_slidzz validates the scan start and end values.
    ''' </summary>
    Friend scan_rsc_rnge_vs, scan_rsc_rnge_ve, scan_rsc_rnge_hs, scan_rsc_rnge_he As Byte

    ''' <summary>
    ''' Puts the scanner range values back to their defaults (vertical 2 to 9, horizontal 8 to 20)
    ''' whenever a start or end is out of range or the start is not below the end. Both ends of a
    ''' pair are reset together. Example: scan_start_h 15 with scan_end_h 12 fails the last test and
    ''' becomes 8 and 20.
    ''' </summary>
    Friend Sub chk_slidzz()
        If scan_start_v > 11 Or scan_start_v < 0 Then scan_end_v = 9 : scan_start_v = 2
        If scan_end_v > 12 Or scan_end_v < 0 Then scan_end_v = 9 : scan_start_v = 2
        If scan_start_v >= scan_end_v Then scan_start_v = 2 : scan_end_v = 9

        ' The horizontal values are Bytes, so unlike the Short vertical values they have no
        ' negative case to test.
        If scan_start_h < 2 Then scan_end_h = 20 : scan_start_h = 8
        If scan_start_h > 20 Then scan_end_h = 20 : scan_start_h = 8
        If scan_end_h > 22 Then scan_end_h = 20 : scan_start_h = 8
        If scan_start_h >= scan_end_h Then scan_start_h = 8 : scan_end_h = 20
    End Sub
    ''' <summary>
    ''' Fills 360 entries of angle_array, starting at arr_dsp, with the canopy outline as integer
    ''' x,y offsets for each whole degree, 0 being north and going clockwise. moop is a percentage
    ''' that moves each radius from the cs_ spread toward the sprd_dim(1,) spread. Example: cs_n
    ''' 4000 and sprd_dim(1,0) 2000 give cs_n1 20, so moop 0 gives 4000 and moop 100 gives 2000.
    ''' Callers store moop 0 at offset 0 and moop 100 at offset 360.
    ''' </summary>
    Friend Sub fill_shade_array(ByVal moop As Byte, ByVal zeep As Byte, ByVal arr_dsp As Short)
        For loop2_short = 0 To 359
            sin_wogo = Math.Sin(loop2_short * 0.017453292F)   '/180*pi())
            cos_wogo = Math.Cos(loop2_short * 0.017453292F)   '/180*pi())
            ' Quadrants by degree: 0 to 90 use east and north, 91 to 180 east and south, 181 to
            ' 270 west and south, and above 270 west and north. Each boundary degree goes to the
            ' lower quadrant, where one of the two products is zero anyway.
            If loop2_short > 270 Then
                pixel_x = sin_wogo * (cs_w - (cs_w1 * moop))
                pixel_y = cos_wogo * (cs_n - (cs_n1 * moop))
            ElseIf loop2_short > 180 Then
                pixel_x = sin_wogo * (cs_w - (cs_w1 * moop))
                pixel_y = cos_wogo * (cs_s - (cs_s1 * moop))
            ElseIf loop2_short > 90 Then
                pixel_x = sin_wogo * (cs_e - (cs_e1 * moop))
                pixel_y = cos_wogo * (cs_s - (cs_s1 * moop))
            Else
                pixel_x = sin_wogo * (cs_e - (cs_e1 * moop))
                pixel_y = cos_wogo * (cs_n - (cs_n1 * moop))
            End If
            ' Int rounds toward negative infinity, so -0.5 becomes -1 rather than 0.
            angle_array(0, loop2_short + arr_dsp) = CInt(Int(pixel_x))
            angle_array(1, loop2_short + arr_dsp) = CInt(Int(pixel_y))
        Next
    End Sub
    ''' <summary>
    ''' Restores the seven user-selectable colours to their defaults.
    ''' </summary>
    Friend Sub set_def_cols()
        colour_tts = Color.DarkCyan
        colour_trs = Color.DarkSlateBlue
        colour_ttso = Color.OrangeRed
        colour_grid = Color.Orange
        colour_canopy = Color.DarkGreen
        colour_clock = Color.Red
        colour_area = Color.Blue
    End Sub

    ''' <summary>
    ''' Recomputes bst_start and bst_end for the_year as zero-based days of the month, matching what
    ''' calc_alt compares. force 0 means use def_zone; 1 finds the last Sunday of March and of
    ''' October; 2 finds the first Sunday of April and the last Sunday of October. Any other value
    ''' leaves both unchanged. Example: if March's last Sunday is the 26th, cas1_byte ends at 26 and
    ''' bst_start becomes 25.
    ''' </summary>
    Friend Sub set_dst(ByVal force As Byte, ByVal the_year As Short)
        ' The invariant calendar is used only to read the weekday, and the dates are built on a
        ' Gregorian calendar, so the result does not depend on the user's culture settings.
        Dim cc As Calendar = System.Globalization.CultureInfo.InvariantCulture.Calendar
        Dim day1 As Date

        If force = 0 Then force = def_zone
        If force = 1 Then
            cas1_byte = 0
            ' With no Exit For the loop keeps overwriting cas1_byte, so it ends holding the
            ' month's last Sunday.
            For cas1_short = 1 To 31
                day1 = New Date(the_year, 3, cas1_short, New GregorianCalendar)
                If cc.GetDayOfWeek(day1) = DayOfWeek.Sunday Then cas1_byte = CByte(cas1_short)
            Next
            bst_start = CByte(cas1_byte - 1)
            cas1_byte = 0
            For cas1_short = 1 To 31
                day1 = New Date(the_year, 10, cas1_short, New GregorianCalendar)
                If cc.GetDayOfWeek(day1) = DayOfWeek.Sunday Then cas1_byte = CByte(cas1_short)
            Next
            bst_end = CByte(cas1_byte - 1)
        End If
        If force = 2 Then
            cas1_byte = 0
            For cas1_short = 1 To 30
                day1 = New Date(the_year, 4, cas1_short, New GregorianCalendar)
                ' Exit For stops at the first Sunday of April.
                If cc.GetDayOfWeek(day1) = DayOfWeek.Sunday Then cas1_byte = CByte(cas1_short) : Exit For
            Next
            bst_start = CByte(cas1_byte - 1)
            cas1_byte = 0
            For cas1_short = 1 To 31
                day1 = New Date(the_year, 10, cas1_short, New GregorianCalendar)
                If cc.GetDayOfWeek(day1) = DayOfWeek.Sunday Then cas1_byte = CByte(cas1_short)
            Next
            bst_end = CByte(cas1_byte - 1)
        End If
    End Sub
    ''' <summary>
    ''' Reads cyeara, so the result is 29 in leap years and 28 otherwise.
    ''' </summary>
    Friend Function get_febdays() As Integer
        get_febdays = Date.DaysInMonth(cyeara, 2) 'returns 28 ie days count
    End Function
    Friend Sub def_tblock()
        tblock_head = "TREE SHADOW PLOT"
    End Sub
    ''' <summary>
    ''' Formats minutes since midnight as a 12-hour h.mm string with am or pm, and exactly 720 as
    ''' noon. Examples: 815 is 13 hours 35 minutes, giving 1.35pm; 65 gives 1.05am; 750 keeps 12 and
    ''' gives 12.30pm; 0 gives 0.00am. It overwrites cas1_short and cas1_string.
    ''' </summary>
    Friend Function sort_htime(ByVal itime As Short) As String
        Dim ttime As Short
        If itime = 720 Then
            sort_htime = "12.00 Noon"
        Else
            ' get hours
            cas1_short = CShort(Int(itime / 60) * 60)
            ttime = CShort(cas1_short / 60)
            cas1_short = CShort(itime - cas1_short)
            If ttime < 12 Then
                cas1_string = "am"
            Else
                cas1_string = "pm"
                If ttime > 12 Then ttime = ttime - 12
            End If
            If cas1_short < 10 Then
                cas1_string = CStr(ttime) & ".0" & CStr(cas1_short) & cas1_string
            Else
                cas1_string = CStr(ttime) & "." & CStr(cas1_short) & cas1_string
            End If
            sort_htime = cas1_string
        End If
    End Function
    ''' <summary>
    ''' 24-hour form with no suffix: 815 gives 13.35 and 65 gives 1.05. get_date_time_string adds am
    ''' or pm itself.
    ''' </summary>
    Friend Function sort_time(ByVal itime As Short) As String
        cas1_short = CShort(itime - Int(itime / 60) * 60)
        cas1_string = CStr(Int(itime / 60)) & "."
        If cas1_short < 10 Then cas1_string = cas1_string & "0" & CStr(cas1_short) Else cas1_string = cas1_string & CStr(cas1_short)

        sort_time = cas1_string
    End Function
    ''' <summary>
    ''' Formats a signed decimal value as the whole part, a degree sign and the first two decimal
    ''' digits rounded, not as minutes. Example: -12.3 gives -12° followed by 30. The whole part
    ''' comes from the absolute value, so the sign is written only once.
    ''' </summary>
    Friend Function get_degrees2(ByVal tummy As Single) As String
        Dim stummy As String
        Dim tummytumm As Short = CShort(Int(Math.Abs(tummy)))
        If tummy < 0 Then
            stummy = "-"
        Else
            stummy = ""
        End If
        tummy = Math.Abs(tummy)
        stummy = stummy & CStr(tummytumm) & CStr(Chr(176)) & Chr(32)
        tummy = tummy - tummytumm
        tummy = tummy * 100
        tummy = CSng(Math.Round(tummy, 0))
        ' Pads a single digit, so 5 hundredths shows as 05.
        If tummy < 10 Then stummy = stummy & "0"
        stummy = stummy & CStr(tummy) & CStr(Chr(148))
        get_degrees2 = stummy
    End Function
    ''' <summary>
    ''' Takes an angle in radians and returns whole degrees and rounded arc minutes, keeping the
    ''' sign of the input. Example: 51.5 degrees, passed in radians, gives 51° and 30.
    ''' </summary>
    Friend Function get_degrees(ByVal tummy As Single) As String
        Dim stummy As String, atummy As Single = tummy
        tummy = Math.Abs(tummy / 0.017453292F)
        Dim tummyy As Single = Int(tummy)
        ' Minutes that round to 60 carry into the degree.
        If Math.Round((tummy - tummyy) * 60, 0) = 60 Then tummyy = tummyy + 1 : tummy = tummyy
        If atummy < 0 Then
            stummy = "-"
        Else
            stummy = ""
        End If
        stummy = stummy & CStr(tummyy) & CStr(Chr(176)) & Chr(32)
        ' After the carry above, tummy equals tummyy and the minutes come out as 0, so 29.995
        ' degrees prints as 30° and 00 rather than 29° and 60.
        tummy = tummy - tummyy
        tummy = tummy * 60
        tummy = CSng(Math.Round(tummy, 0))
        If tummy < 10 Then stummy = stummy & "0"
        stummy = stummy & CStr(tummy) & CStr(Chr(152))
        get_degrees = stummy
    End Function
    ''' <summary>
    ''' Returns only the rounded arc minutes of a radian angle. It has no carry step, so a fraction
    ''' that rounds to 60 returns 60 where get_degrees would print 00.
    ''' </summary>
    Friend Function get_min(ByVal tummy As Single) As Short
        tummy = Math.Abs(tummy / 0.017453292F)
        Dim tummyy As Single = Int(tummy)
        tummy = tummy - tummyy
        tummy = tummy * 60
        get_min = CShort(Math.Round(tummy, 0))
    End Function
    ''' <summary>
    ''' When nemoo is True, overwrites trees 1 to 10 with one default shape built from tate and
    ''' rater_x. It loops with a Single counter and converts it to an index on each use.
    ''' </summary>
    Friend Sub arrester()
        If nemoo Then
            For cas1_single = 1 To 10
                aycs(CInt(cas1_single), 0, 0) = tate * 200
                aycs(CInt(cas1_single), 0, 1) = rater_x * 2000
                aycs(CInt(cas1_single), 0, 2) = rater_x * 2000
                aycs(CInt(cas1_single), 0, 3) = 5000
                aythh(CInt(cas1_single)) = tate * 600 + 1000
                ayshh(CInt(cas1_single)) = tate * 100
                aycs(CInt(cas1_single), 1, 0) = rater_x * 1000
                aycs(CInt(cas1_single), 1, 1) = rater_x * 1000
                aycs(CInt(cas1_single), 1, 2) = rater_x * 1000
                aycs(CInt(cas1_single), 1, 3) = rater_x * 1000
                trees_shape_p(CInt(cas1_single)) = 50
                trees_shape_s(CInt(cas1_single)) = False
            Next
        End If
    End Sub
    ''' <summary>
    ''' Whole degrees of a radian angle, truncated toward zero: -0.5 radians is about -28.6 degrees
    ''' and returns -28.
    ''' </summary>
    Friend Function get_deg(ByVal tummy As Single) As Short
        get_deg = CShort(Fix(tummy / 0.017453292F))
    End Function
    ''' <summary>
    ''' cdd is zero-based and is shown with its ordinal suffix; cmm indexes months directly.
    ''' Example: cdd 0 and cmm 2 give 1st followed by months(2).
    ''' </summary>
    Friend Function get_date_string(ByVal cdd As Byte, ByVal cmm As Byte) As String
        get_date_string = day_term(CByte(cdd + 1)) & "  " & months(cmm)
    End Function
    ''' <summary>
    ''' Exactly 720 returns two spaces, so get_date_time_string can append Noon after it.
    ''' </summary>
    Friend Function get_am_pm(ByVal mote As Short) As String
        If mote < 720 Then get_am_pm = "am" : Exit Function
        If mote > 720 Then get_am_pm = "pm" : Exit Function
        get_am_pm = "  " : Exit Function
    End Function
    ''' <summary>
    ''' Takes whole hours: 9 gives 9am, 15 gives 3pm, 12 gives 12noon and 0 gives 0am.
    ''' </summary>
    Friend Function get_am_pm2(ByVal mote As Short) As String
        If mote < 12 Then get_am_pm2 = CStr(mote) & "am" : Exit Function
        If mote > 12 Then get_am_pm2 = CStr(mote - 12) & "pm" : Exit Function
        If mote = 12 Then get_am_pm2 = CStr(mote) & "noon" : Exit Function
    End Function
    ''' <summary>
    ''' Builds the status line from minute cm, zero-based day cd and zero-based month co. Example:
    ''' cm 720 gives 12.00, two spaces and Noon after the date. ttype False is labelled SOLAR,
    ''' matching the hour-angle choice in calc_alt.
    ''' </summary>
    Friend Function get_date_time_string(ByVal cm As Short, ByVal cd As Byte, ByVal co As Byte, ByVal ttype As Boolean) As String

        get_date_time_string = "Date/Time:   " & get_date_string(cd, co) & "    " & sort_time(cm)
        get_date_time_string = get_date_time_string & " " & get_am_pm(cm)
        If cm = 720 Then get_date_time_string = get_date_time_string & "Noon"
        If ttype = False Then
            get_date_time_string = get_date_time_string & "  SOLAR Time"
        Else
            get_date_time_string = get_date_time_string & "  LOCAL Time"
        End If
    End Function
    ''' <summary>
    ''' Returns True when the scanner data may be discarded: at once if scanner_changes is False,
    ''' otherwise only on a Yes in the Yes/No box (style 4).
    ''' </summary>
    Friend Function chk_ana_changes() As Boolean
        If scanner_changes = False Then
            chk_ana_changes = True
        Else
            Select Case MsgBox("You have made changes to the Analyzer Scan Data. Do you wish to contine and lose your changes?", 4, "Analyzer Scan File  -  Warning")
                Case MsgBoxResult.Yes
                    Return True
                Case Else
                    Return False
            End Select
        End If
    End Function
    ''' <summary>
    ''' Returns False only for a No answer; any other result lets the caller go on and overwrite the
    ''' text.
    ''' </summary>
    Friend Function td_warn() As Boolean
        If MsgBox("You have made changes to the text within the Text Display Window which will be overwritten and lost." & nl & nl & "Do you wish to continue and lose your changes?", 4, "Text Display Window") = MsgBoxResult.No Then Return False Else Return True
    End Function
    ''' <summary>
    ''' Finds the greatest distance from the tree base to any point of tree tnum's shadow at one
    ''' time. The two stored aycs outlines, read raw through get_csp_nomod, are placed at the
    ''' canopy-base and top shadow offsets, and each whole degree is measured. It relies on
    ''' t_hgt_dim and c_hgt_dim already set by get_dime, and returns 0 when the sun is at or below
    ''' alt_limit.
    ''' </summary>
    Friend Function get_max_length(ByVal force As Boolean, ByVal tnum As Byte, ByVal minny As Short, ByVal dayy As Byte, ByVal money As Byte) As Single
        Dim azz As Byte, tctx, tdtx, local_dtaa As Single
        calc_alt(force, minny, dayy, money)   'retrieves altitude
        If alt_in_rad <= alt_limit Then get_max_length = 0 : Exit Function
        ' The shadow points away from the sun, so the azimuth is turned by π and wrapped back into
        ' 0 to 2π. Example: a sun at 0.5 radians gives 0.5 - π + 2π, about 3.64.
        dt_angle_rad = azi_in_rad - 3.141592653589793
        If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + 6.283185307179586
        ' The horizontal shadow length is height over the tangent of the altitude. At 45 degrees a
        ' 19000 height casts 19000; at about 6 degrees it casts almost ten times as much.
        shad_thgt = t_hgt_dim / Math.Tan(alt_in_rad)   'dim shadow to center of tree
        shad_shgt = c_hgt_dim / Math.Tan(alt_in_rad)
        tree_top_act_x = Math.Sin(dt_angle_rad) * shad_thgt
        tree_top_act_y = Math.Cos(dt_angle_rad) * shad_thgt
        tree_stop_act_x = Math.Sin(dt_angle_rad) * shad_shgt
        tree_stop_act_y = Math.Cos(dt_angle_rad) * shad_shgt
        local_dtaa = 0
        ' azz 0 pairs the aycs(,0,) outline with the canopy-base shadow, and azz 1 pairs the
        ' aycs(,1,) outline with the top shadow.
        For azz = 0 To 1   'will either be the top or bottom of the tree stem
            If azz = 1 Then   'this changes the position of the top or bottom of the tree
                tctx = tree_top_act_x   'depending on what part of the tree canopy is being assesed
                tdtx = tree_top_act_y
            Else
                tctx = tree_stop_act_x
                tdtx = tree_stop_act_y
            End If
            For loop1_short = 0 To 359
                get_csp_nomod(CSng(loop1_short), azz, tnum)
                ' Abs does not change the distance, since both components are squared.
                cas1_single = Math.Abs(tctx + pixel_x)
                cas2_single = Math.Abs(tdtx + pixel_y)
                cas2_single = CSng(((cas1_single ^ 2) + (cas2_single ^ 2)) ^ 0.5)
                If local_dtaa < cas2_single Then local_dtaa = cas2_single
            Next
        Next

        get_max_length = local_dtaa
    End Function

    ''' <summary>
    ''' Marks every column of the per-tree overlap rows empty. Only the dano_cont flags are cleared,
    ''' because the readers here check them before using dano or dano_x.
    ''' </summary>
    Friend Sub clear_overlap_buffs()
        For loop2_short = 0 To (total_trees - 1)
            For loop1_short = 0 To 800
                dano_cont(loop2_short, loop1_short, 0) = False
                dano_cont(loop2_short, loop1_short, 1) = False
            Next
        Next
    End Sub
    ''' <summary>
    ''' Does the same for the area-outline rows, which fill_obj_array then rebuilds.
    ''' </summary>
    Friend Sub clear_area_buffs()
        For loop2_short = total_trees To ((total_trees * 2) - 1)
            For loop1_short = 0 To 800
                dano_cont(loop2_short, loop1_short, 0) = False
                dano_cont(loop2_short, loop1_short, 1) = False
            Next
        Next
    End Sub
    ''' <summary>
    ''' Clips tree avay's shadow columns, read from slot 0 of alizon, against the area outline
    ''' stored for that tree in dano row avay + total_trees, and writes the overlap into dano row
    ''' avay. The result is shifted so the area's top-left corner is the origin, in columns and in x
    ''' and y. Every tree is shifted to that same corner, so sort_overlap can compare trees column
    ''' by column. fill_obj_array must first fill the area row for tree avay + 1.
    ''' </summary>
    Friend Sub calc_overlap(ByVal avay As Byte)
        Dim ttext, cttext, ctexty, ppz As Single
        ' lets just find the lowest point on the valid polygon and then subtract that
        ' from the top headers each time invalid tup will be marked in the false side
        ' of boolen temp array as usd initially
        lowest_x = areas_poz((current_area - 1), 0, 0)
        ' The smallest x and y over the five vertices give the area's bounding-box corner in plan
        ' pixels.
        lowest_y = areas_poz((current_area - 1), 0, 1)
        For loop1_short = 1 To 4
            If areas_poz((current_area - 1), loop1_short, 0) < lowest_x Then lowest_x = areas_poz((current_area - 1), loop1_short, 0)
            If areas_poz((current_area - 1), loop1_short, 1) < lowest_y Then lowest_y = areas_poz((current_area - 1), loop1_short, 1)
        Next
        ' Converted to model units relative to the tree, the frame the shadow columns use; trees
        ' are 1-based, so tree avay sits at avay + 1. px keeps the exact x, while lowest_x becomes
        ' a column count.
        lowest_x = (lowest_x - trees_xpos(avay + 1)) * picked_mm_per_pix
        lowest_y = (lowest_y - trees_ypos(avay + 1)) * picked_mm_per_pix
        px = lowest_x
        lowest_x = Fix(lowest_x / 250)
        For loop1_short = -400 To 400
            If Not alizon(0, loop1_short + 400, 0) = 0 Then
                ' A column counts only if the area has both edges there and the shadow's
                ' top-to-bottom span meets the area's span; otherwise nothing is written for it.
                If dano_cont(avay + total_trees, loop1_short + 400, 0) = False Or dano_cont(avay + total_trees, loop1_short + 400, 1) = False Then GoTo skipper
                If alizon(0, loop1_short + 400, 0) > dano(avay + total_trees, loop1_short + 400, 1) Then GoTo skipper
                If alizon(0, loop1_short + 400, 1) < dano(avay + total_trees, loop1_short + 400, 0) Then GoTo skipper
                ' Example: shadow column 30 (index 430) with lowest_x -12 lands at index 442,
                ' which is column 42 counted from the area's left edge.
                cas1_single = loop1_short + 400 - lowest_x
                ' end chk ok to do the area overlap stuff
                If cas1_single >= 0 And cas1_single <= 800 Then
                    dano_cont(avay, CInt(cas1_single), 0) = True
                    ' The overlap's top is the lower of the two tops (the larger y), and its
                    ' bottom is the higher of the two bottoms. Both are shifted by lowest_y. The
                    ' shadow value goes in first and is replaced by the area edge when the area
                    ' edge lies inside it.
                    dano(avay, CInt(cas1_single), 0) = CInt(alizon(0, loop1_short + 400, 0) - lowest_y)
                    dano_x(avay, CInt(cas1_single), 0) = CInt(alizon_x(0, loop1_short + 400, 0) - px)
                    If alizon(0, loop1_short + 400, 0) <= dano(avay + total_trees, loop1_short + 400, 0) Then
                        dano_cont(avay, CInt(cas1_single), 0) = True
                        dano(avay, CInt(cas1_single), 0) = CInt(dano(avay + total_trees, loop1_short + 400, 0) - lowest_y)
                        dano_x(avay, CInt(cas1_single), 0) = CInt(dano_x(avay + total_trees, loop1_short + 400, 0) - px)
                    End If
                    dano_cont(avay, CInt(cas1_single), 1) = True
                    dano(avay, CInt(cas1_single), 1) = CInt(alizon(0, loop1_short + 400, 1) - lowest_y)
                    dano_x(avay, CInt(cas1_single), 1) = CInt(alizon_x(0, loop1_short + 400, 1) - px)
                    If alizon(0, loop1_short + 400, 1) >= dano(avay + total_trees, loop1_short + 400, 1) Then
                        dano_cont(avay, CInt(cas1_single), 1) = True
                        dano(avay, CInt(cas1_single), 1) = CInt(dano(avay + total_trees, loop1_short + 400, 1) - lowest_y)
                        dano_x(avay, CInt(cas1_single), 1) = CInt(dano_x(avay + total_trees, loop1_short + 400, 1) - px)
                    End If
                End If
            End If
skipper:
        Next
    End Sub
    ''' <summary>
    ''' Closes gaps between occupied columns of dano row avay, for the top edge and the bottom edge
    ''' separately. From a set column followed by an empty one, it searches right for the next set
    ''' column. It then copies the starting column's y and x into every column from the start
    ''' through the found column inclusive. Example: columns 10 and 13 are set and 11 and 12 empty,
    ''' so 11, 12 and 13 all get column 10's values.
    ''' </summary>
    Friend Sub fill_overlap(ByVal avay As Byte)
        ' used to prev the scprade bug
        Dim aca1 As Short = 0
        Dim aca2 As Short = 0
        Dim cas2_short As Short
        For loop1_short = -400 To 399   '' for each ray angle in dny (the dynamic template)
            aca1 = 0
            aca2 = 0
            ' first check for a pair of points on the north
            If dano_cont(avay, loop1_short + 400, 0) = True Then
                If dano_cont(avay, loop1_short + 400 + 1, 0) = False Then
                    ' we have something :)
                    aca1 = loop1_short
                    For loop2_short = aca1 + 2 To 400
                        If dano_cont(avay, loop2_short + 400, 0) = True Then
                            aca2 = loop2_short
                            Exit For
                        End If

                    Next
                    ' When no set column lies to the right, the whole pass for this edge stops. A
                    ' gap that starts at column 0 is left alone, because an aca1 of 0 is taken as
                    ' no start.
                    If aca2 = 0 Then Exit For   ' I thought that it should
                    ' just exit the for loop
                    If aca1 = 0 Or aca2 = 0 Then GoTo sander

                    For cas1_short = aca1 To aca2
                        dano_cont(avay, cas1_short + 400, 0) = True
                        dano(avay, cas1_short + 400, 0) = dano(avay, aca1 + 400, 0)
                        dano_x(avay, cas1_short + 400, 0) = dano_x(avay, aca1 + 400, 0)
                    Next
                End If
            End If
sander:
        Next
        For loop1_short = -400 To 399   '' for each ray angle in dny (the dynamic template)
            aca1 = 0
            aca2 = 0
            ' first check for a pair of points on the north
            If dano_cont(avay, loop1_short + 400, 1) = True Then
                If dano_cont(avay, loop1_short + 400 + 1, 1) = False Then
                    ' we have something :)
                    aca1 = loop1_short
                    For loop2_short = aca1 + 2 To 400

                        If dano_cont(avay, loop2_short + 400, 1) = True Then
                            aca2 = loop2_short
                            Exit For
                        End If

                    Next
                    ' The bottom edge uses the same search and fill on the [,,1] entries.
                    If aca2 = 0 Then Exit For   ' I thought that it should
                    ' just exit the for loop
                    If aca1 = 0 Or aca2 = 0 Then GoTo donster

                    For cas1_short = aca1 To aca2
                        dano_cont(avay, cas1_short + 400, 1) = True
                        dano(avay, cas1_short + 400, 1) = dano(avay, aca1 + 400, 1)
                        dano_x(avay, cas1_short + 400, 1) = dano_x(avay, aca1 + 400, 1)
                    Next
                End If
            End If
donster:
        Next
    End Sub
    ''' <summary>
    ''' Shows its notice only when nemoo is False.
    ''' </summary>
    Friend Sub retu()
        If nemoo = False Then MsgBox("Unlock File Accepted.", 64, "AllaVexow")
    End Sub

    Friend Sub redud()
        MsgBox("Your unlock key file needs to be updated for versions 3.05+; please contact Sam Carter for a free replacement.", 16, "AllaVexow")
    End Sub

    ''' <summary>
    ''' Makes the per-tree overlap intervals disjoint in every column, so their areas can be summed
    ''' without counting shared ground twice. For each pair of trees with both edges in a column, an
    ''' interval inside the other is cleared, and two that do not touch are left. Two that partly
    ''' overlap are merged into the lower-numbered tree and the other is cleared. Any change repeats
    ''' the whole scan. Example: spans 20 to 50 and 40 to 70 become 20 to 70 and empty.
    ''' </summary>
    Friend Sub sort_overlap()
        Dim atext As Byte, ctext As Byte
        Dim test_ok As Boolean
        Do
            test_ok = True
            For ctext = 1 To total_trees - 1
                For atext = 0 To ctext - 1
                    For loop1_short = -400 To 400
                        Dim tester As Boolean = False
                        If dano_cont(atext, loop1_short + 400, 0) = False Or dano_cont(atext, loop1_short + 400, 1) = False Then GoTo skapper
                        If dano_cont(ctext, loop1_short + 400, 0) = False Or dano_cont(ctext, loop1_short + 400, 1) = False Then GoTo skapper

                        ' Equal intervals are caught here: ctext is cleared, and tester stops the
                        ' reverse test from also clearing atext.
                        If dano(ctext, loop1_short + 400, 0) >= dano(atext, loop1_short + 400, 0) Then
                            If dano(ctext, loop1_short + 400, 1) <= dano(atext, loop1_short + 400, 1) Then
                                dano_cont(ctext, loop1_short + 400, 0) = False
                                dano_cont(ctext, loop1_short + 400, 1) = False
                                test_ok = False ' this is used to detect any % tuples
                                tester = True ' noneeded to pass equal objects ( limited to 2 as of now )
                            End If
                        End If

                        If tester = False Then
                            ' added 06.18
                            If dano(atext, loop1_short + 400, 0) >= dano(ctext, loop1_short + 400, 0) Then
                                If dano(atext, loop1_short + 400, 1) <= dano(ctext, loop1_short + 400, 1) Then
                                    dano_cont(atext, loop1_short + 400, 0) = False
                                    dano_cont(atext, loop1_short + 400, 1) = False
                                    test_ok = False ' this is used to detect any % tuples
                                    tester = True
                                End If
                            End If
                        End If

                        If tester = False Then
                            ' the objects should not overlap at all
                            If dano(ctext, loop1_short + 400, 0) > dano(atext, loop1_short + 400, 1) Then GoTo skapper
                            If dano(ctext, loop1_short + 400, 1) < dano(atext, loop1_short + 400, 0) Then GoTo skapper
                        End If

                        If tester = False Then
                            ' If ctext starts lower, it must also end lower since it is not
                            ' contained, so atext is stretched down to ctext's bottom. Otherwise
                            ' ctext starts higher and ends inside, so atext is stretched up to
                            ' ctext's top.
                            If dano(ctext, loop1_short + 400, 0) > dano(atext, loop1_short + 400, 0) Then ' if the most top most intersection is to top
                                dano_cont(atext, loop1_short + 400, 1) = True
                                dano(atext, loop1_short + 400, 1) = dano(ctext, loop1_short + 400, 1)
                                dano_x(atext, loop1_short + 400, 1) = dano_x(ctext, loop1_short + 400, 1)
                                ' then clear that objects nadir
                                dano_cont(ctext, loop1_short + 400, 0) = False
                                dano_cont(ctext, loop1_short + 400, 1) = False
                                test_ok = False
                            ElseIf dano(ctext, loop1_short + 400, 1) < dano(atext, loop1_short + 400, 1) Then
                                dano_cont(atext, loop1_short + 400, 0) = True 'put the zenith point up to the top of the higher object
                                dano(atext, loop1_short + 400, 0) = dano(ctext, loop1_short + 400, 0)
                                dano_x(atext, loop1_short + 400, 0) = dano_x(ctext, loop1_short + 400, 0)
                                ' then clear that objects nadir
                                dano_cont(ctext, loop1_short + 400, 0) = False
                                dano_cont(ctext, loop1_short + 400, 1) = False
                                test_ok = False
                            End If
                        End If
skapper:
                    Next
                Next
            Next
        Loop Until test_ok = True

    End Sub

    ''' <summary>
    ''' Rasterises the current area's five edges into dano row total_trees + tbop - 1, in model
    ''' units relative to the 1-based tree tbop. Each column keeps the smallest y as its top and the
    ''' largest as its bottom, with the x that produced each. Every edge is walked in 1000 equal
    ''' steps from its start vertex; the end vertex is reached as the start of the next edge, and
    ''' wrapping from vertex 4 to 0 closes the shape. The row must be cleared first, since a set
    ''' column is only ever widened.
    ''' </summary>
    Friend Sub fill_obj_array(ByVal tbop As Byte)
        Dim acas_x1_single, acas_y1_single, acas_x2_single, acas_y2_single As Single
        Dim acas_x3_single, acas_y3_single, acas_x4_single, acas_y4_single, cas_X_beam As Single
        For loop1_short = 0 To 4   ' from 0 to max - 1 go through each coord save doing the next checks
            loop2_short = CShort(loop1_short + 1)
            If loop2_short = 5 Then loop2_short = 0   ' this is how we connect the last two coords
            acas_x1_single = (areas_poz((current_area - 1), loop1_short, 0) - trees_xpos(tbop)) * picked_mm_per_pix
            acas_y1_single = (areas_poz((current_area - 1), loop1_short, 1) - trees_ypos(tbop)) * picked_mm_per_pix
            acas_x2_single = (areas_poz((current_area - 1), loop2_short, 0) - areas_poz((current_area - 1), loop1_short, 0)) * picked_mm_per_pix
            acas_y2_single = (areas_poz((current_area - 1), loop2_short, 1) - areas_poz((current_area - 1), loop1_short, 1)) * picked_mm_per_pix
            acas_x3_single = acas_x2_single / 1000
            acas_y3_single = acas_y2_single / 1000

            For cas1_short = 0 To 999
                acas_x4_single = acas_x1_single + acas_x3_single * cas1_short
                acas_y4_single = acas_y1_single + acas_y3_single * cas1_short

                ' Truncation toward zero means column 0 covers x from just above -250 to just
                ' below 250, twice the width of every other column.
                cas_X_beam = Fix(acas_x4_single / 250)
                If cas_X_beam <= 400 And cas_X_beam >= -400 Then
                    If dano_cont(total_trees + tbop - 1, CInt(400 + cas_X_beam), 0) = False Then
                        dano_cont(total_trees + tbop - 1, CInt(400 + cas_X_beam), 0) = True
                        dano(total_trees + tbop - 1, CInt(400 + cas_X_beam), 0) = CInt(acas_y4_single)
                        dano_x(total_trees + tbop - 1, CInt(400 + cas_X_beam), 0) = CInt(acas_x4_single)
                    Else
                        'top
                        If acas_y4_single < dano(total_trees + tbop - 1, CInt(400 + cas_X_beam), 0) Then
                            dano(total_trees + tbop - 1, CInt(400 + cas_X_beam), 0) = CInt(acas_y4_single)
                            dano_x(total_trees + tbop - 1, CInt(400 + cas_X_beam), 0) = CInt(acas_x4_single)
                        End If
                    End If
                    If dano_cont(total_trees + tbop - 1, CInt(400 + cas_X_beam), 1) = False Then
                        dano_cont(total_trees + tbop - 1, CInt(400 + cas_X_beam), 1) = True
                        dano(total_trees + tbop - 1, CInt(400 + cas_X_beam), 1) = CInt(acas_y4_single)
                        dano_x(total_trees + tbop - 1, CInt(400 + cas_X_beam), 1) = CInt(acas_x4_single)
                    Else
                        'bottom
                        If acas_y4_single > dano(total_trees + tbop - 1, CInt(400 + cas_X_beam), 1) Then
                            dano(total_trees + tbop - 1, CInt(400 + cas_X_beam), 1) = CInt(acas_y4_single)
                            dano_x(total_trees + tbop - 1, CInt(400 + cas_X_beam), 1) = CInt(acas_x4_single)
                        End If
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' For every confirmed area, records the bearing from each vertex to its previous and next
    ''' vertex. The area is flagged illegal if any interior angle (previous bearing minus next
    ''' bearing, wrapped to 0 to 360) exceeds 180. Example: at (10,0) with neighbours (0,0) and
    ''' (10,10) the bearings are 270 and 180, giving 90, which passes; with the vertices listed the
    ''' other way round it gives 270 and fails.
    ''' </summary>
    Friend Sub calc_areas()   'does inital calcs for area placement and angle bearing determination for user aid
        If tot_areas = 0 Then Exit Sub
        For loop1_short = 0 To (tot_areas - 1)   'does the first bearings
            areas_legal(loop1_short) = True   'asumes true at first
            If areas_stat(loop1_short) = 1 Then   'only calculate on confirmed areas
                get_bearing(areas_poz(loop1_short, 0, 0), areas_poz(loop1_short, 0, 1), areas_poz(loop1_short, 4, 0), areas_poz(loop1_short, 4, 1))
                areas_angles(loop1_short, 0, 0) = cas1_single
                get_bearing(areas_poz(loop1_short, 0, 0), areas_poz(loop1_short, 0, 1), areas_poz(loop1_short, 1, 0), areas_poz(loop1_short, 1, 1))
                areas_angles(loop1_short, 0, 1) = cas1_single
                get_bearing(areas_poz(loop1_short, 1, 0), areas_poz(loop1_short, 1, 1), areas_poz(loop1_short, 0, 0), areas_poz(loop1_short, 0, 1))
                areas_angles(loop1_short, 1, 0) = cas1_single
                get_bearing(areas_poz(loop1_short, 1, 0), areas_poz(loop1_short, 1, 1), areas_poz(loop1_short, 2, 0), areas_poz(loop1_short, 2, 1))
                areas_angles(loop1_short, 1, 1) = cas1_single
                get_bearing(areas_poz(loop1_short, 2, 0), areas_poz(loop1_short, 2, 1), areas_poz(loop1_short, 1, 0), areas_poz(loop1_short, 1, 1))
                areas_angles(loop1_short, 2, 0) = cas1_single
                get_bearing(areas_poz(loop1_short, 2, 0), areas_poz(loop1_short, 2, 1), areas_poz(loop1_short, 3, 0), areas_poz(loop1_short, 3, 1))
                areas_angles(loop1_short, 2, 1) = cas1_single
                get_bearing(areas_poz(loop1_short, 3, 0), areas_poz(loop1_short, 3, 1), areas_poz(loop1_short, 2, 0), areas_poz(loop1_short, 2, 1))
                areas_angles(loop1_short, 3, 0) = cas1_single
                get_bearing(areas_poz(loop1_short, 3, 0), areas_poz(loop1_short, 3, 1), areas_poz(loop1_short, 4, 0), areas_poz(loop1_short, 4, 1))
                areas_angles(loop1_short, 3, 1) = cas1_single
                get_bearing(areas_poz(loop1_short, 4, 0), areas_poz(loop1_short, 4, 1), areas_poz(loop1_short, 3, 0), areas_poz(loop1_short, 3, 1))
                areas_angles(loop1_short, 4, 0) = cas1_single
                get_bearing(areas_poz(loop1_short, 4, 0), areas_poz(loop1_short, 4, 1), areas_poz(loop1_short, 0, 0), areas_poz(loop1_short, 0, 1))
                areas_angles(loop1_short, 4, 1) = cas1_single
                'next is chk if is maybe dodgy data
                areas_legal(loop1_short) = True   'inits data as ok
                For loop2_short = 0 To 4
                    cas1_single = areas_angles(loop1_short, loop2_short, 0) - areas_angles(loop1_short, loop2_short, 1)
                    If cas1_single < 0 Then cas1_single = cas1_single + 360
                    If cas1_single > 180 Then areas_legal(loop1_short) = False : Exit For   'data incorrect
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resets the name, height, status and legality of all ten area slots; the vertices and angles
    ''' are left as they were.
    ''' </summary>
    Friend Sub clear_area_data()
        For loop1_short = 0 To 9
            areas_height(CInt(loop1_short)) = 0
            areas_name(loop1_short) = ""
            areas_stat(loop1_short) = 0
            areas_legal(loop1_short) = True
        Next
    End Sub
    ''' <summary>
    ''' Ordinal suffix for a 1-based day: 1, 21 and 31 get st; 2 and 22 get nd; 3 and 23 get rd;
    ''' everything else, including 11 to 13, gets th.
    ''' </summary>
    Friend Function day_term(ByVal itime As Byte) As String
        If itime = 1 Or itime = 21 Or itime = 31 Then
            day_term = CStr(itime) & "st"
        ElseIf itime = 2 Or itime = 22 Then
            day_term = CStr(itime) & "nd"
        ElseIf itime = 3 Or itime = 23 Then
            day_term = CStr(itime) & "rd"
        Else
            day_term = CStr(itime) & "th"
        End If
    End Function
    ''' <summary>
    ''' Adds + when Val reads a positive number: "3" gives +3, while "-2" and "0" stay as they are,
    ''' and text that Val reads as 0 comes back unchanged.
    ''' </summary>
    Friend Function add_sign(ByVal st As Object) As String

        If Val(st) <= 0 Then add_sign = CStr(st)
        If Val(st) > 0 Then add_sign = CStr("+" & st)

    End Function


    ''' <summary>
    ''' Builds one tree's shadow columns into alizon slot xr, using the spreads in sprd_dim and the
    ''' heights in t_hgt_dim and c_hgt_dim. With wtx False it draws the single shadow at minute gn
    ''' of day gd and month gm into slot 0. With wtx True it sweeps cday and cmonth in half-minute
    ''' steps from minute 60 to 1380, collecting every shadow into slot teep, so the columns cover
    ''' each position the shadow takes that day.
    ''' </summary>
    Friend Sub fruggy(ByVal wtx As Boolean, ByVal teep As Byte, ByVal gn As Short, ByVal gd As Byte, ByVal gm As Byte)
        ' messy code needs serious attention but at the moment its btr than nowt ;)
        Dim i As Byte, xr As Byte
        Dim ua, ub, adaa As Single, uc As Byte
        Dim got_shade As Boolean


        xr = teep
        If Not wtx Then xr = 0   ' do standard display
        If Not aliz_state Or Not wtx Then
            cs_n = sprd_dim(0, 0)
            cs_s = sprd_dim(0, 1)
            cs_e = sprd_dim(0, 2)
            cs_w = sprd_dim(0, 3)
            ' Change per percent from the (0,) toward the (1,) spreads, which fill_shade_array
            ' applies through its moop argument.
            cs_n1 = (cs_n - sprd_dim(1, 0)) / 100
            cs_s1 = (cs_s - sprd_dim(1, 1)) / 100
            cs_e1 = (cs_e - sprd_dim(1, 2)) / 100
            cs_w1 = (cs_w - sprd_dim(1, 3)) / 100

            ' Zero marks an empty edge in alizon, so the slot is cleared before any shadow is
            ' added.
            For loop1_short = 0 To 800
                alizon(xr, loop1_short, 0) = 0
                alizon(xr, loop1_short, 1) = 0
            Next
            If wtx = False Then
                fill_shade_array(0, xr, 0)
                fill_shade_array(100, xr, 360)
                ' trimit True trims the two end columns of this single shadow.
                process_line_shade(True, gn, teep, xr, gd, gm)
            Else
                ' First loop: finds the first half-minute at which the sun is above alt_limit and
                ' both shadow lengths are within their limits, and records the full shadow for
                ' that time.
                adaa = 60
                Do While adaa < 1380
                    calc_alt(False, adaa, cday, cmonth)
                    If alt_in_rad > alt_limit Then
                        dt_angle_rad = azi_in_rad - 3.141592653589793
                        If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + 6.283185307179586
                        shad_thgt = t_hgt_dim / Math.Tan(alt_in_rad)
                        If shad_thgt <= 1000000 Then
                            shad_shgt = c_hgt_dim / Math.Tan(alt_in_rad)
                            If shad_shgt <= 250000 Then
                                fill_shade_array(0, xr, 0)
                                fill_shade_array(100, xr, 360)
                                process_line_shade(False, adaa, teep, xr, cday, cmonth)
                                Exit Do
                            End If
                        End If
                    End If
                    adaa = adaa + 0.5
                Loop
                ' Second loop: whenever the sun is too low or a shadow too long, the previous
                ' half-minute's shadow is recorded. process_line_shade recomputes for that earlier
                ' time and writes nothing if it is out of limits too, so in effect the last usable
                ' shadow before each cut-off is added.
                Do While adaa < 1380
                    calc_alt(False, adaa, cday, cmonth)
                    If alt_in_rad <= alt_limit Then
                        process_line_shade(False, adaa - 0.5, teep, xr, cday, cmonth)
                    End If
                    dt_angle_rad = azi_in_rad - 3.141592653589793
                    If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + 6.283185307179586
                    shad_thgt = t_hgt_dim / Math.Tan(alt_in_rad)
                    If shad_thgt > 1000000 Then process_line_shade(False, adaa - 0.5, teep, xr, cday, cmonth)
                    shad_shgt = c_hgt_dim / Math.Tan(alt_in_rad)
                    If shad_shgt > 250000 Then process_line_shade(False, adaa - 0.5, teep, xr, cday, cmonth)
                    adaa = adaa + 0.5
                Loop

                ' The first seg is use to fill the outern cresent before the bisector
                ' The sec seg is used to go from the point to the sunrise
                ' clear the array of all points so nowt gets left on skrin
                fill_shade_array(100, xr, 0)
                ' The top outline now fills the first half of angle_array, which is what
                ' process_shade reads. vep 1 sweeps its northern half, degrees 270 through 89, at
                ' the full top-shadow offset (joop 100). The loop stops at the first time after
                ' shading began when no point lands in the column range.
                adaa = 60
                got_shade = False
                Do While adaa <= 1380
                    If process_shade(adaa, teep, xr, 100, 1, True) = False Then
                        If got_shade Then Exit Do ' from sun r to 13.mid it doesnt print line
                    Else
                        If Not got_shade Then got_shade = True
                    End If
                    adaa = adaa + 0.5
                Loop
                ' The base outline is then swept the same way: vep 2 takes its southern half,
                ' degrees 90 to 269, at the canopy-base offset (joop 0).
                fill_shade_array(0, xr, 0)
                adaa = 60
                got_shade = False
                Do While adaa < 1380
                    If process_shade(adaa, teep, xr, 0, 2, True) = False Then
                        If got_shade Then Exit Do ' from sun r to 13.mid it doesnt print line
                    Else
                        If Not got_shade Then got_shade = True
                    End If
                    adaa = adaa + 0.5
                Loop
            End If
            ' Drops any column where only one edge was set, so later readers can test either edge
            ' for presence.
            For loop1_short = -400 To 400 ' clean up the intersections
                If Not alizon(xr, loop1_short + 400, 0) = 0 Then If alizon(xr, loop1_short + 400, 1) = 0 Then alizon(xr, loop1_short + 400, 0) = 0
                If Not alizon(xr, loop1_short + 400, 1) = 0 Then If alizon(xr, loop1_short + 400, 0) = 0 Then alizon(xr, loop1_short + 400, 1) = 0
            Next
        End If

    End Sub
    ''' <summary>
    ''' Adds part or all of the outline held in the first 360 entries of angle_array to alizon slot
    ''' peep, for time pooper on day cday and month cmonth. The outline sits at the canopy-base
    ''' shadow offset plus joop percent of the way to the top-shadow offset. vep 1 takes degrees 270
    ''' through 89, vep 2 degrees 90 through 269, and any other value all 360. Returns False at the
    ''' sun and length limits; otherwise True if any point fell in range, or always True when iggy
    ''' is False.
    ''' </summary>
    Friend Function process_shade(ByVal pooper As Single, ByVal teep As Byte, ByVal peep As Byte, ByVal joop As Byte, ByVal vep As Byte, ByVal iggy As Boolean) As Boolean
        Dim asl_ret As Boolean = False
        Dim upppertress As Byte
        calc_alt(False, pooper, cday, cmonth)
        If alt_in_rad <= alt_limit Then Return False
        dt_angle_rad = azi_in_rad - 3.141592653589793
        If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + 6.283185307179586
        shad_thgt = t_hgt_dim / Math.Tan(alt_in_rad)
        ' The shadow-length cut-offs are 1000000 for the top and 250000 for the canopy base, in
        ' the same units as the heights.
        If shad_thgt > 1000000 Then Return False
        shad_shgt = c_hgt_dim / Math.Tan(alt_in_rad)   'dim shadow to small end of frustum
        If shad_shgt > 250000 Then Return False
        tree_stem_y = Math.Cos(dt_angle_rad) * shad_shgt
        tree_stem_x = Math.Sin(dt_angle_rad) * shad_shgt
        cas_x1_single = Math.Sin(dt_angle_rad) * (shad_thgt - shad_shgt)
        cas_y1_single = Math.Cos(dt_angle_rad) * (shad_thgt - shad_shgt)
        cas1_short = 0
        loop3_short = 359
        If vep = 1 Then cas1_short = 270 : loop3_short = 179
        If vep = 2 Then cas1_short = 90 : loop3_short = 179
        If iggy Then
            For loop2_short = 0 To loop3_short   ' sets off the calc stem
                pixel_x = angle_array(0, cas1_short)   ' (5 refers to stem end and not tree center) (0 is tree center point and 4 is shad end)
                ' Example: stem offset 5000, outline x 2000, gap x 8000 and joop 100 give x 15000,
                ' which falls in column 60.
                cas_x_single = CSng(tree_stem_x + pixel_x + ((cas_x1_single / 100) * joop))
                pixel_x = CSng(Fix(cas_x_single / 250))
                If pixel_x >= -400 And pixel_x <= 400 Then

                    pixel_y = angle_array(1, cas1_short)
                    cas_y_single = CSng(tree_stem_y + ((cas_y1_single / 100) * joop + pixel_y))
                    ' Shadow y is north-positive, and negating it gives the plan's downward y. A
                    ' smaller value in alizon is therefore further north, which is why the top
                    ' edge keeps the minimum.
                    pixel_y = (Int(cas_y_single)) * -1


                    ' An edge still at 0 counts as empty and takes the first value, so a real y of
                    ' exactly 0 is treated as empty.
                    If alizon(peep, 400 + pixel_x, 0) = 0 Then
                        alizon(peep, 400 + pixel_x, 0) = CInt(pixel_y)  ' put the tallest object in
                        ' the x repraisent
                        alizon_x(peep, 400 + pixel_x, 0) = CInt(Int(cas_x_single))

                    ElseIf pixel_y < alizon(peep, 400 + pixel_x, 0) Then  ' ie higher
                        alizon(peep, 400 + pixel_x, 0) = CInt(pixel_y)
                        ' the x represraint
                        alizon_x(peep, 400 + pixel_x, 0) = CInt(Int(cas_x_single))
                    End If
                    'note that is the most north on the xy axis !
                    If alizon(peep, 400 + pixel_x, 1) = 0 Then
                        alizon(peep, 400 + pixel_x, 1) = CInt(pixel_y)
                        alizon_x(peep, 400 + pixel_x, 1) = CInt(Int(cas_x_single))
                    ElseIf pixel_y > alizon(peep, 400 + pixel_x, 1) Then
                        alizon(peep, 400 + pixel_x, 1) = CInt(pixel_y)
                        ' the x represraint
                        alizon_x(peep, 400 + pixel_x, 1) = CInt(Int(cas_x_single))
                    End If
                    asl_ret = True   ' the angle has been processed do inc the reqire stat
                End If
                cas1_short = cas1_short + 1
                If cas1_short = 360 Then cas1_short = 0
            Next
        Else
            asl_ret = True
        End If
        Return asl_ret
    End Function

    ''' <summary>
    ''' Adds the tree's whole solid shadow for time pooper, day gd and month gm to alizon slot peep.
    ''' For each degree it walks a straight line from the base outline (angle_array 0 to 359, at the
    ''' canopy-base shadow offset) to the matching top-outline point (entries 360 to 719, at the
    ''' top-shadow offset). It takes upppertress + 1 samples and widens each column's top and bottom
    ''' to include every one. Returns False under the same limits as process_shade, otherwise True.
    ''' </summary>
    Friend Function process_line_shade(ByVal trimit As Boolean, ByVal pooper As Single, ByVal teep As Byte, ByVal peep As Byte, ByVal gd As Byte, ByVal gm As Byte) As Boolean
        Dim upppertress As Byte
        calc_alt(False, pooper, gd, gm)
        If alt_in_rad <= alt_limit Then Return False
        dt_angle_rad = azi_in_rad - 3.141592653589793
        If dt_angle_rad < 0 Then dt_angle_rad = dt_angle_rad + 6.283185307179586
        shad_thgt = t_hgt_dim / Math.Tan(alt_in_rad)
        If shad_thgt > 1000000 Then Return False
        shad_shgt = c_hgt_dim / Math.Tan(alt_in_rad)   'dim shadow to small end of frustum
        If shad_shgt > 250000 Then Return False
        tree_stem_y = Math.Cos(dt_angle_rad) * shad_shgt
        tree_stem_x = Math.Sin(dt_angle_rad) * shad_shgt
        cas_x1_single = Math.Sin(dt_angle_rad) * (shad_thgt - shad_shgt)
        cas_y1_single = Math.Cos(dt_angle_rad) * (shad_thgt - shad_shgt)
        ' One step per 250 units of gap between the two shadow ends, at most 100. Example: a gap
        ' of 5600 gives 22 steps and 23 samples, including both ends. With a gap under 250 there
        ' are no steps: only the base point is sampled, and the infinite step from dividing by 0
        ' is added after that single sample and not used again.
        cas_x_single = shad_thgt - shad_shgt
        cas_x_single = cas_x_single / 250
        If cas_x_single > 100 Then cas_x_single = 100
        upppertress = CByte(Int(cas_x_single))   ' the mask bottom point
        cas1_short = 0
        trim_left_data = 1000000000
        trim_right_data = -1000000000
        For loop2_short = 0 To 359
            pixel_x = angle_array(0, cas1_short)
            cas_x_single = CSng(tree_stem_x + pixel_x)
            pixel_x = cas_x_single
            pixel_y = angle_array(1, cas1_short)
            cas_y_single = CSng(tree_stem_y + pixel_y)
            pixel_y = cas_y_single * -1

            apixel_x = angle_array(0, cas1_short + 360)
            ' Multiplying cas_x1_single/100 by 100 puts the top outline at the full top-shadow
            ' offset.
            cas_x_single = CSng(tree_stem_x + apixel_x + ((cas_x1_single / 100) * 100))
            apixel_x = cas_x_single

            apixel_y = angle_array(1, cas1_short + 360)
            cas_y_single = CSng(tree_stem_y + ((cas_y1_single / 100) * 100 + apixel_y))
            apixel_y = cas_y_single * -1

            cas_x_single = CSng(apixel_x - pixel_x)
            cas_y_single = CSng(apixel_y - pixel_y)

            apixel_x = cas_x_single / upppertress   ' this is the delta valu
            apixel_y = cas_y_single / upppertress   ' this is the delta valu
            ' int forces the same point remember
            For loop1_short = 0 To upppertress
                acas_x1_single = CSng(Fix(pixel_x / 250))
                acas_y1_single = CSng(Int(pixel_y))
                If acas_x1_single >= -400 And acas_x1_single <= 400 Then
                    ' The extreme x values and their columns are tracked for the trim below.
                    If Int(pixel_x) > trim_right_data Then
                        trim_right_data = CSng(Fix(pixel_x))
                        trim_right_array = acas_x1_single
                    End If

                    If Int(pixel_x) < trim_left_data Then
                        trim_left_data = CSng(Fix(pixel_x))
                        trim_left_array = acas_x1_single
                    End If


                    If alizon(peep, CInt(400 + acas_x1_single), 0) = 0 Then
                        alizon(peep, CInt(400 + acas_x1_single), 0) = CInt(acas_y1_single)  ' put the tallest object in
                        alizon_x(peep, CInt(400 + acas_x1_single), 0) = CInt(Fix(pixel_x))
                    ElseIf acas_y1_single < alizon(peep, CInt(400 + acas_x1_single), 0) Then  ' ie higher
                        alizon(peep, CInt(400 + acas_x1_single), 0) = CInt(acas_y1_single)
                        alizon_x(peep, CInt(400 + acas_x1_single), 0) = CInt(Fix(pixel_x))
                    End If
                    'note that is the most north on the xy axis !
                    If alizon(peep, CInt(400 + acas_x1_single), 1) = 0 Then
                        alizon(peep, CInt(400 + acas_x1_single), 1) = CInt(acas_y1_single)
                        alizon_x(peep, CInt(400 + acas_x1_single), 1) = CInt(Fix(pixel_x))
                    ElseIf acas_y1_single > alizon(peep, CInt(400 + acas_x1_single), 1) Then
                        alizon(peep, CInt(400 + acas_x1_single), 1) = CInt(acas_y1_single)
                        alizon_x(peep, CInt(400 + acas_x1_single), 1) = CInt(Fix(pixel_x))
                    End If

                End If
                pixel_x = pixel_x + apixel_x
                pixel_y = pixel_y + apixel_y

            Next
            cas1_short = cas1_short + 1
            If cas1_short = 360 Then cas1_short = 0
        Next
        ' now trim the end points for the upper hatch point

        If trimit Then
            ' With trimit, the leftmost and rightmost columns are pulled in by a fifth of their
            ' span from each end, and their x is set to the extreme x. Example: top -3000 and
            ' bottom -1000 span 2000, so they become -2600 and -1400. A sentinel still at
            ' ±1000000000 means no sample landed in range, and that side is not trimmed.
            If trim_right_data <> -1000000000 Then
                cas_x_single = alizon(peep, CInt(400 + trim_right_array), 1) - alizon(peep, CInt(400 + trim_right_array), 0)
                cas_x_single = Math.Abs(cas_x_single) / 5
                alizon(peep, CInt(400 + trim_right_array), 0) = CInt(alizon(peep, CInt(400 + trim_right_array), 0) + cas_x_single)
                alizon_x(peep, CInt(400 + trim_right_array), 0) = CInt(trim_right_data)
                alizon(peep, CInt(400 + trim_right_array), 1) = CInt(alizon(peep, CInt(400 + trim_right_array), 1) - cas_x_single)
                alizon_x(peep, CInt(400 + trim_right_array), 1) = CInt(trim_right_data)
            End If
            If trim_left_data <> 1000000000 Then
                cas_x_single = alizon(peep, CInt(400 + trim_left_array), 1) - alizon(peep, CInt(400 + trim_left_array), 0)
                cas_x_single = Math.Abs(cas_x_single) / 5
                alizon(peep, CInt(400 + trim_left_array), 0) = CInt(alizon(peep, CInt(400 + trim_left_array), 0) + cas_x_single)
                alizon_x(peep, CInt(400 + trim_left_array), 0) = CInt(trim_left_data)
                alizon(peep, CInt(400 + trim_left_array), 1) = CInt(alizon(peep, CInt(400 + trim_left_array), 1) - cas_x_single)
                alizon_x(peep, CInt(400 + trim_left_array), 1) = CInt(trim_left_data)
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Sets area_flag True when, at minute amin of day aday and month amonth, tree teep's shadow
    ''' reaches the current area's first vertex. The shadow from canopy base to top is cut into akk
    ''' + 1 stations, and at each one the outline is scaled between the (0,) and (1,) spreads. The
    ''' vertex counts as reached when its distance from the station centre is no more than the
    ''' outline radius in its direction. The sun only has to be above the horizon here.
    ''' </summary>
    Friend Sub anaz_point(ByVal amin As Short, ByVal aday As Byte, ByVal amonth As Byte, ByVal teep As Byte)
        Dim scs1_se, scs2_se, scs1_sw, scs2_sw, scs1_se1, scs2_se1, scs1_sw1, scs2_sw1, asigna As Single, asignb As Single
        Dim adegrees As Single, akk As Byte
        Dim sun_rise As Byte
        area_flag = False
        If tot_areas = 0 Then Exit Sub
        scs1_se = sprd_dim(0, 0)
        scs2_se = sprd_dim(0, 1)
        scs1_sw = sprd_dim(0, 2)
        scs2_sw = sprd_dim(0, 3)
        scs1_se1 = (scs1_se - sprd_dim(1, 0)) / 100
        scs2_se1 = (scs2_se - sprd_dim(1, 1)) / 100
        scs1_sw1 = (scs1_sw - sprd_dim(1, 2)) / 100
        scs2_sw1 = (scs2_sw - sprd_dim(1, 3)) / 100
        'equivelent to total_pixels_from/5
        sun_rise = 5
        calc_alt(False, amin, aday, amonth)   'retrieves altitude
        If alt_in_rad > 0 Then
            adegrees = azi_in_rad - 3.141592653589793
            If adegrees < 0 Then adegrees = adegrees + 6.283185307179586
            shad_thgt = t_hgt_dim / Math.Tan(alt_in_rad)
            shad_shgt = c_hgt_dim / Math.Tan(alt_in_rad)
            ' A time is rejected only when the canopy-base shadow exceeds 100000; the top shadow
            ' is clamped to 100000 instead.
            If shad_shgt <= 100000 Then
                If shad_thgt > 100000 Then shad_thgt = 100000
                ' Keeps the gap between the two shadow ends positive after the clamp, so akk
                ' cannot go negative in the Byte conversion below.
                If shad_shgt > shad_thgt Then shad_shgt = shad_thgt - 1000
                tree_stem_y = Math.Cos(adegrees) * shad_shgt
                tree_stem_x = Math.Sin(adegrees) * shad_shgt
                'this is the stem size per line segment

                acas_x1_single = Math.Sin(adegrees) * (shad_thgt - shad_shgt)   ' get the size per 2000 pixels
                acas_y1_single = Math.Cos(adegrees) * (shad_thgt - shad_shgt)   ' get the size per 2000 pixels
                ' get next line for length of mask and shap
                akk = CByte(Int((shad_thgt - shad_shgt) / 1000))
                If akk > 99 Then akk = 99
                If akk < 1 Then akk = 1
                acas2_single = CSng(100 / akk)
                For aloop3_short = 0 To akk
                    'dist away from stem
                    acas1_single = (aloop3_short * acas2_single)
                    acas_x_single = tree_stem_x + acas_x1_single / 100 * aloop3_short * acas2_single
                    acas_y_single = tree_stem_y + (acas_y1_single / 100) * aloop3_short * acas2_single
                    ' The station centre is converted back to plan pixels, with the y offset
                    ' negated because plan y grows downward.
                    apixel_x = trees_xpos(teep) + Int(acas_x_single / picked_mm_per_pix)
                    apixel_y = trees_ypos(teep) + Int(acas_y_single / picked_mm_per_pix) * -1
                    ' Bearing in degrees from the station centre to vertex 0, then get_distance's
                    ' value for the same two points, which is compared below with the outline
                    ' radius in pixels.
                    get_bearing(apixel_x, apixel_y, areas_poz(current_area - 1, 0, 0), areas_poz(current_area - 1, 0, 1))
                    cas3_single = Int(cas1_single)
                    pixel_x = get_distance(apixel_x, apixel_y, areas_poz(current_area - 1, 0, 0), areas_poz(current_area - 1, 0, 1))
                    ' Scanning starts 90 degrees before the target bearing (not below 0) and looks
                    ' for the first outline point whose own bearing reaches it. On an elliptical
                    ' outline the parameter angle and the bearing differ, so the point has to be
                    ' searched for.
                    pixel_y = cas3_single - 90
                    If pixel_y < 0 Then pixel_y = 0
                    For aloop2_short = CShort(pixel_y) To 359
                        asignb = Math.Sin(aloop2_short * 0.017453292F)   ' this gives the y of the points
                        asigna = Math.Cos(aloop2_short * 0.017453292F)   ' this gives the x of the points
                        If aloop2_short > 270 Then
                            apixel_x = asignb * (scs2_sw - (scs2_sw1 * acas1_single))
                            apixel_y = asigna * (scs1_se - (scs1_se1 * acas1_single))
                        End If
                        If aloop2_short > 180 And aloop2_short < 271 Then
                            apixel_x = asignb * (scs2_sw - (scs2_sw1 * acas1_single))
                            apixel_y = asigna * (scs2_se - (scs2_se1 * acas1_single))
                        End If
                        If aloop2_short > 90 And aloop2_short < 181 Then
                            apixel_x = asignb * (scs1_sw - (scs1_sw1 * acas1_single))
                            apixel_y = asigna * (scs2_se - (scs2_se1 * acas1_single))
                        End If
                        If aloop2_short < 91 Then
                            apixel_x = asignb * (scs1_sw - (scs1_sw1 * acas1_single))
                            apixel_y = asigna * (scs1_se - (scs1_se1 * acas1_single))
                        End If
                        ' Same quadrant mapping as get_bearing: atan of |x|/|y| becomes 0 to 360
                        ' clockwise from north, and a y of 0 divides to infinity and gives 90
                        ' degrees.
                        cas1_single = CSng(Math.Atan(Math.Abs(apixel_x) / Math.Abs(apixel_y)) / 0.01745329238474369)
                        If apixel_x > 0 And apixel_y < 0 Then cas1_single = 180 - cas1_single
                        If apixel_x <= 0 And apixel_y <= 0 Then cas1_single = 180 + cas1_single
                        If apixel_x < 0 And apixel_y > 0 Then cas1_single = 360 - cas1_single
                        If Math.Round(cas1_single, 0) >= cas3_single Then
                            cas2_single = CSng(((Math.Abs(apixel_x) ^ 2) + (Math.Abs(apixel_y) ^ 2)) ^ 0.5)
                            ' The first matching point decides: the loop exits either way, and
                            ' area_flag is True only when that radius reaches the vertex.
                            If cas2_single / picked_mm_per_pix >= pixel_x Then
                                area_flag = True
                                Exit Sub
                            End If
                            Exit For
                        End If
                    Next
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the same test as anaz_point, but for a confirmed area it samples the shadow solid
    ''' itself. Every 5 degrees of the outline at each station is converted to plan pixels and
    ''' passed to chk_areas, and the first point inside the current area sets area_flag. Areas with
    ''' any other status fall back to anaz_point's vertex-0 test. The aloop counters are used
    ''' because chk_areas advances loop1_short and loop2_short.
    ''' </summary>
    Friend Sub anazz_hour(ByVal amin As Short, ByVal aday As Byte, ByVal amonth As Byte, ByVal teep As Byte)
        Dim scs1_se, scs2_se, scs1_sw, scs2_sw, scs1_se1, scs2_se1, scs1_sw1, scs2_sw1, asigna As Single, asignb As Single
        Dim adegrees As Single, akk As Byte
        Dim sun_rise As Byte
        area_flag = False
        If tot_areas = 0 Then Exit Sub
        scs1_se = sprd_dim(0, 0)
        scs2_se = sprd_dim(0, 1)
        scs1_sw = sprd_dim(0, 2)
        scs2_sw = sprd_dim(0, 3)
        scs1_se1 = (scs1_se - sprd_dim(1, 0)) / 100
        scs2_se1 = (scs2_se - sprd_dim(1, 1)) / 100
        scs1_sw1 = (scs1_sw - sprd_dim(1, 2)) / 100
        scs2_sw1 = (scs2_sw - sprd_dim(1, 3)) / 100
        'equivelent to total_pixels_from/5
        sun_rise = 5
        calc_alt(False, amin, aday, amonth)   'retrieves altitude
        If alt_in_rad > 0 Then
            adegrees = azi_in_rad - 3.141592653589793
            If adegrees < 0 Then adegrees = adegrees + 6.283185307179586
            shad_thgt = t_hgt_dim / Math.Tan(alt_in_rad)
            shad_shgt = c_hgt_dim / Math.Tan(alt_in_rad)
            If shad_shgt <= 100000 Then
                If shad_thgt > 100000 Then shad_thgt = 100000
                If shad_shgt > shad_thgt Then shad_shgt = shad_thgt - 1000
                tree_stem_y = Math.Cos(adegrees) * shad_shgt
                tree_stem_x = Math.Sin(adegrees) * shad_shgt
                'this is the stem size per line segment

                acas_x1_single = Math.Sin(adegrees) * (shad_thgt - shad_shgt)   ' get the size per 2000 pixels
                acas_y1_single = Math.Cos(adegrees) * (shad_thgt - shad_shgt)   ' get the size per 2000 pixels
                ' get next line for length of mask and shap
                akk = CByte(Int((shad_thgt - shad_shgt) / 1000))
                If akk > 99 Then akk = 99
                If akk < 1 Then akk = 1
                acas2_single = CSng(100 / akk)
                If areas_stat(current_area - 1) = 1 Then
                    ' sun_rise is 5, so each station gives 72 directions.
                    For aloop2_short = 0 To 359 Step sun_rise ' sets off the calc stem
                        asignb = Math.Sin(aloop2_short * 0.017453292F)   ' this gives the y of the points
                        asigna = Math.Cos(aloop2_short * 0.017453292F)   ' this gives the x of the points
                        For aloop3_short = 0 To akk
                            'dist away from stem
                            acas1_single = (aloop3_short * acas2_single)
                            If aloop2_short > 270 Then
                                apixel_x = asignb * (scs2_sw - (scs2_sw1 * acas1_single))
                                apixel_y = asigna * (scs1_se - (scs1_se1 * acas1_single))
                            End If
                            If aloop2_short > 180 And aloop2_short < 271 Then
                                apixel_x = asignb * (scs2_sw - (scs2_sw1 * acas1_single))
                                apixel_y = asigna * (scs2_se - (scs2_se1 * acas1_single))
                            End If
                            If aloop2_short > 90 And aloop2_short < 181 Then
                                apixel_x = asignb * (scs1_sw - (scs1_sw1 * acas1_single))
                                apixel_y = asigna * (scs2_se - (scs2_se1 * acas1_single))
                            End If
                            If aloop2_short < 91 Then
                                apixel_x = asignb * (scs1_sw - (scs1_sw1 * acas1_single))
                                apixel_y = asigna * (scs1_se - (scs1_se1 * acas1_single))
                            End If
                            acas_x_single = tree_stem_x + apixel_x + ((acas_x1_single / 100) * aloop3_short * acas2_single)
                            acas_y_single = tree_stem_y + ((acas_y1_single / 100) * aloop3_short * acas2_single + apixel_y)
                            apixel_x = trees_xpos(teep) + Int(acas_x_single / picked_mm_per_pix)
                            apixel_y = trees_ypos(teep) + Int(acas_y_single / picked_mm_per_pix) * -1
                            ' chk_areas leaves the area index in cas1_short, or -1 when the point
                            ' is outside. Given a single area, it stops after that one.
                            chk_areas(apixel_x, apixel_y, CByte(current_area - 1))
                            If Not cas1_short = -1 Then area_flag = True
                            If area_flag Then
                                Exit Sub
                            End If
                        Next
                    Next
                Else
                    For aloop3_short = 0 To akk
                        'dist away from stem
                        acas1_single = (aloop3_short * acas2_single)
                        acas_x_single = tree_stem_x + acas_x1_single / 100 * aloop3_short * acas2_single
                        acas_y_single = tree_stem_y + (acas_y1_single / 100) * aloop3_short * acas2_single
                        apixel_x = trees_xpos(teep) + Int(acas_x_single / picked_mm_per_pix)
                        apixel_y = trees_ypos(teep) + Int(acas_y_single / picked_mm_per_pix) * -1
                        get_bearing(apixel_x, apixel_y, areas_poz(current_area - 1, 0, 0), areas_poz(current_area - 1, 0, 1))
                        cas3_single = Int(cas1_single)
                        pixel_x = get_distance(apixel_x, apixel_y, areas_poz(current_area - 1, 0, 0), areas_poz(current_area - 1, 0, 1))
                        pixel_y = cas3_single - 90
                        If pixel_y < 0 Then pixel_y = 0
                        For aloop2_short = CShort(pixel_y) To 359
                            asignb = Math.Sin(aloop2_short * 0.017453292F)   ' this gives the y of the points
                            asigna = Math.Cos(aloop2_short * 0.017453292F)   ' this gives the x of the points
                            If aloop2_short > 270 Then
                                apixel_x = asignb * (scs2_sw - (scs2_sw1 * acas1_single))
                                apixel_y = asigna * (scs1_se - (scs1_se1 * acas1_single))
                            End If
                            If aloop2_short > 180 And aloop2_short < 271 Then
                                apixel_x = asignb * (scs2_sw - (scs2_sw1 * acas1_single))
                                apixel_y = asigna * (scs2_se - (scs2_se1 * acas1_single))
                            End If
                            If aloop2_short > 90 And aloop2_short < 181 Then
                                apixel_x = asignb * (scs1_sw - (scs1_sw1 * acas1_single))
                                apixel_y = asigna * (scs2_se - (scs2_se1 * acas1_single))
                            End If
                            If aloop2_short < 91 Then
                                apixel_x = asignb * (scs1_sw - (scs1_sw1 * acas1_single))
                                apixel_y = asigna * (scs1_se - (scs1_se1 * acas1_single))
                            End If
                            cas1_single = CSng(Math.Atan(Math.Abs(apixel_x) / Math.Abs(apixel_y)) / 0.01745329238474369)
                            If apixel_x > 0 And apixel_y < 0 Then cas1_single = 180 - cas1_single
                            If apixel_x <= 0 And apixel_y <= 0 Then cas1_single = 180 + cas1_single
                            If apixel_x < 0 And apixel_y > 0 Then cas1_single = 360 - cas1_single
                            ' area_flag is reset for each tested point, so only a hit ends the
                            ' search with it True.
                            area_flag = False
                            If Math.Round(cas1_single, 0) >= cas3_single Then
                                cas2_single = CSng(((Math.Abs(apixel_x) ^ 2) + (Math.Abs(apixel_y) ^ 2)) ^ 0.5)
                                If cas2_single / picked_mm_per_pix >= pixel_x Then
                                    area_flag = True
                                    Exit Sub
                                End If
                                Exit For
                            End If
                        Next
                    Next
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Height of the current area for get_dime, or 0 (no target adjustment) when there are no areas
    ''' or they are hidden; current_area is 1-based.
    ''' </summary>
    Friend Function get_target_height() As Int32
        If tot_areas = 0 Then Return 0
        If hide_area Then Return 0
        Return CInt(areas_height(current_area - 1))
    End Function
    ''' <summary>
    ''' Loads tree tree_num's heights and spreads into t_hgt_dim, c_hgt_dim and sprd_dim, and
    ''' applies the metre and percent adjustments unless nemoo is True. It then reduces the values
    ''' to the part of the tree above a target at height targ_hgt, which the shadow routines project
    ''' as if the target were ground level.
    ''' </summary>
    Friend Sub get_dime(ByVal tree_num As Byte, ByVal targ_hgt As Int32)
        ' this sub sets the % values we have to evaluate this obj against
        ' type class dimension
        t_hgt_dim = aythh(tree_num)
        c_hgt_dim = ayshh(tree_num)
        sprd_dim(0, 0) = aycs(tree_num, 0, 0)
        sprd_dim(0, 1) = aycs(tree_num, 0, 1)
        sprd_dim(0, 2) = aycs(tree_num, 0, 2)
        sprd_dim(0, 3) = aycs(tree_num, 0, 3)
        sprd_dim(1, 0) = aycs(tree_num, 1, 0)
        sprd_dim(1, 1) = aycs(tree_num, 1, 1)
        sprd_dim(1, 2) = aycs(tree_num, 1, 2)
        sprd_dim(1, 3) = aycs(tree_num, 1, 3)
        If nemoo Then target_hght_stat = 1 : Exit Sub
        ' Metres are added first, then the percentage of the adjusted value: 10000 with 2 metres
        ' and 10 percent gives 12000, then 13200.
        If tree_hgt_m <> 0 Then t_hgt_dim = t_hgt_dim + (tree_hgt_m * 1000)
        If tree_hgt_p <> 0 Then t_hgt_dim = t_hgt_dim + ((t_hgt_dim / 100) * tree_hgt_p)

        If tree_sprd_m <> 0 Then
            sprd_dim(0, 0) = sprd_dim(0, 0) + (tree_sprd_m * 1000)
            sprd_dim(0, 1) = sprd_dim(0, 1) + (tree_sprd_m * 1000)
            sprd_dim(0, 2) = sprd_dim(0, 2) + (tree_sprd_m * 1000)
            sprd_dim(0, 3) = sprd_dim(0, 3) + (tree_sprd_m * 1000)
            sprd_dim(1, 0) = sprd_dim(1, 0) + (tree_sprd_m * 1000)
            sprd_dim(1, 1) = sprd_dim(1, 1) + (tree_sprd_m * 1000)
            sprd_dim(1, 2) = sprd_dim(1, 2) + (tree_sprd_m * 1000)
            sprd_dim(1, 3) = sprd_dim(1, 3) + (tree_sprd_m * 1000)
        End If
        If tree_sprd_p <> 0 Then
            sprd_dim(0, 0) = CInt(sprd_dim(0, 0) + ((sprd_dim(0, 0) / 100) * tree_sprd_p))
            sprd_dim(0, 1) = CInt(sprd_dim(0, 1) + ((sprd_dim(0, 1) / 100) * tree_sprd_p))
            sprd_dim(0, 2) = CInt(sprd_dim(0, 2) + ((sprd_dim(0, 2) / 100) * tree_sprd_p))
            sprd_dim(0, 3) = CInt(sprd_dim(0, 3) + ((sprd_dim(0, 3) / 100) * tree_sprd_p))
            sprd_dim(1, 0) = CInt(sprd_dim(1, 0) + ((sprd_dim(1, 0) / 100) * tree_sprd_p))
            sprd_dim(1, 1) = CInt(sprd_dim(1, 1) + ((sprd_dim(1, 1) / 100) * tree_sprd_p))
            sprd_dim(1, 2) = CInt(sprd_dim(1, 2) + ((sprd_dim(1, 2) / 100) * tree_sprd_p))
            sprd_dim(1, 3) = CInt(sprd_dim(1, 3) + ((sprd_dim(1, 3) / 100) * tree_sprd_p))
        End If
        ' targ_hgt 0 means no target. A target at or above the top sets target_hght_stat 0 and
        ' leaves the values unreduced.
        If targ_hgt = 0 Then target_hght_stat = 1 : Exit Sub
        If targ_hgt >= t_hgt_dim Then target_hght_stat = 0 : Exit Sub
        ' added this routine since 26.03.2006
        If targ_hgt <= c_hgt_dim Then
            c_hgt_dim = c_hgt_dim - targ_hgt
            t_hgt_dim = t_hgt_dim - targ_hgt
            target_hght_stat = 1
        ElseIf targ_hgt < 0 Then
            c_hgt_dim = c_hgt_dim + targ_hgt
            t_hgt_dim = t_hgt_dim + targ_hgt
            target_hght_stat = 1
        Else
            ' get totalnot zero
            cas2_single = 100 / ((t_hgt_dim - c_hgt_dim) / (t_hgt_dim - targ_hgt))
            ' now get it scaled
            cas1_single = CSng((sprd_dim(0, 0) - sprd_dim(1, 0)) / 100)
            sprd_dim(0, 0) = CInt((cas1_single * cas2_single) + sprd_dim(1, 0))
            '04.02.2007 fix
            cas1_single = CSng((sprd_dim(0, 1) - sprd_dim(1, 1)) / 100)
            sprd_dim(0, 1) = CInt((cas1_single * cas2_single) + sprd_dim(1, 1))
            '04.02.2007/f
            cas1_single = CSng((sprd_dim(0, 2) - sprd_dim(1, 2)) / 100)
            sprd_dim(0, 2) = CInt((cas1_single * cas2_single) + sprd_dim(1, 2))
            cas1_single = CSng((sprd_dim(0, 3) - sprd_dim(1, 3)) / 100)
            sprd_dim(0, 3) = CInt((cas1_single * cas2_single) + sprd_dim(1, 3))
            c_hgt_dim = 0
            t_hgt_dim = t_hgt_dim - targ_hgt
            target_hght_stat = 1
        End If
    End Sub
    ''' <summary>
    ''' Applies the height adjustment to a single value as get_dime does, except that when both
    ''' adjustments are set only the metres count. Example: 10000 with 2 metres gives 12000; with no
    ''' metres and 10 percent it gives 11000.
    ''' </summary>
    Friend Function mogdd_hgt(ByVal vip As Int32) As Int32
        If nemoo Then Return vip
        If tree_hgt_m <> 0 Then Return CInt(vip + (tree_hgt_m * 1000))
        If tree_hgt_p <> 0 Then Return CInt(vip + ((vip / 100) * tree_hgt_p))
        Return vip
    End Function
    ''' <summary>
    ''' Spread counterpart of mogdd_hgt, with the same precedence.
    ''' </summary>
    Friend Function mogd_sprd(ByVal vip As Int32) As Int32
        If nemoo Then Return vip
        If tree_sprd_m <> 0 Then Return CInt(vip + (tree_sprd_m * 1000))
        If tree_sprd_p <> 0 Then Return CInt(vip + ((vip / 100) * tree_sprd_p))
        Return vip
    End Function

    ''' <summary>
    ''' Sets pixel_x and pixel_y to the point at sank degrees (0 north, clockwise) on outline which
    ''' of sprd_dim, so get_dime's adjustments are included. x is the sine times the east or west
    ''' spread, and y the cosine times the north or south spread. Example: sank 45 with east 4000
    ''' and north 6000 gives about 2828 and 4243.
    ''' </summary>
    Friend Sub get_csp_mod(ByVal sank As Single, ByVal which As Byte, ByVal tnuk As Byte)
        ' same as below except declares it with the changes set in
        ' sprd_dim array used only by bullet dialog for basic real time feedback
        If sank < 91 Then
            pixel_x = Math.Sin(sank * 0.017453292F) * sprd_dim(which, 2)   ' for second cardinal ( 0 which = azi direct) from 91 to 180 on x sep ****
            pixel_y = Math.Cos(sank * 0.017453292F) * sprd_dim(which, 0)   ' for second cardinal ( 0 which = azi direct) from 91 to 180 on x sep ****
        ElseIf sank < 181 Then
            pixel_x = Math.Sin(sank * 0.017453292F) * sprd_dim(which, 2)   ' for first cardinal ( 0 which = azi direct) from 0 to 90 on x sep ****
            pixel_y = Math.Cos(sank * 0.017453292F) * sprd_dim(which, 1)    ' for first cardinal ( 0 which = azi direct) from 0 to 90 on x sep
        ElseIf sank < 271 Then
            pixel_x = Math.Sin(sank * 0.017453292F) * sprd_dim(which, 3)   ' for first cardinal ( 0 which = azi direct) from 0 to 90 on x sep
            pixel_y = Math.Cos(sank * 0.017453292F) * sprd_dim(which, 1)   ' for first cardinal ( 0 which = azi direct) from 0 to 90 on x sep
        Else
            pixel_x = Math.Sin(sank * 0.017453292F) * sprd_dim(which, 3)   ' for second cardinal ( 0 which = azi direct) from 91 to 180 on x sep ****
            pixel_y = Math.Cos(sank * 0.017453292F) * sprd_dim(which, 0)   ' for second cardinal ( 0 which = azi direct) from 91 to 180 on x sep ****
        End If
    End Sub
    ''' <summary>
    ''' Computes the same point from tree tnuk's stored aycs spreads, without the user adjustments;
    ''' get_max_length uses it.
    ''' </summary>
    Friend Sub get_csp_nomod(ByVal sank As Single, ByVal which As Byte, ByVal tnuk As Byte)
        ' get circle at this angle offset by specified interger
        If sank < 91 Then
            pixel_x = Math.Sin(sank * 0.017453292F) * aycs(tnuk, which, 2)   ' for second cardinal ( 0 which = azi direct) from 91 to 180 on x sep ****
            pixel_y = Math.Cos(sank * 0.017453292F) * aycs(tnuk, which, 0)   ' for second cardinal ( 0 which = azi direct) from 91 to 180 on x sep ****
        ElseIf sank < 181 Then
            pixel_x = Math.Sin(sank * 0.017453292F) * aycs(tnuk, which, 2)   ' for first cardinal ( 0 which = azi direct) from 0 to 90 on x sep ****
            pixel_y = Math.Cos(sank * 0.017453292F) * aycs(tnuk, which, 1)   ' for first cardinal ( 0 which = azi direct) from 0 to 90 on x sep
        ElseIf sank < 271 Then
            pixel_x = Math.Sin(sank * 0.017453292F) * aycs(tnuk, which, 3)   ' for first cardinal ( 0 which = azi direct) from 0 to 90 on x sep
            pixel_y = Math.Cos(sank * 0.017453292F) * aycs(tnuk, which, 1)   ' for first cardinal ( 0 which = azi direct) from 0 to 90 on x sep
        Else
            pixel_x = Math.Sin(sank * 0.017453292F) * aycs(tnuk, which, 3)   ' for second cardinal ( 0 which = azi direct) from 91 to 180 on x sep ****
            pixel_y = Math.Cos(sank * 0.017453292F) * aycs(tnuk, which, 0)   ' for second cardinal ( 0 which = azi direct) from 91 to 180 on x sep ****
        End If
    End Sub

    ''' <summary>
    ''' Returns in cas2_single the outline radius of tree tnuk in direction sank degrees. It walks
    ''' the parameter angle from 0 to 359 and stops at the first point whose rounded bearing reaches
    ''' sank. On a circle the two angles agree, so the result is just the radius. If no point
    ''' qualifies, cas2_single keeps its earlier value.
    ''' </summary>
    Friend Sub get_cs_XYT(ByVal sank As Single, ByVal which As Byte, ByVal tnuk As Byte)
        Dim jkl As Short
        ' same as below except redundant stuff removed utilises get cs n
        ' extracts radius length
        For jkl = 0 To 359
            If jkl < 91 Then
                pixel_x = Math.Sin(jkl * 0.017453292F) * aycs(tnuk, which, 2)   ' for second cardinal ( 0 which = azi direct) from 91 to 180 on x sep ****
                pixel_y = Math.Cos(jkl * 0.017453292F) * aycs(tnuk, which, 0)   ' for second cardinal ( 0 which = azi direct) from 91 to 180 on x sep ****
            End If
            ' top
            If jkl > 90 And jkl < 181 Then
                pixel_x = Math.Sin(jkl * 0.017453292F) * aycs(tnuk, which, 2)   ' for first cardinal ( 0 which = azi direct) from 0 to 90 on x sep ****
                pixel_y = Math.Cos(jkl * 0.017453292F) * aycs(tnuk, which, 1)   ' for first cardinal ( 0 which = azi direct) from 0 to 90 on x sep
            End If
            ' bottom
            If jkl > 180 And jkl < 271 Then
                pixel_x = Math.Sin(jkl * 0.017453292F) * aycs(tnuk, which, 3)   ' for first cardinal ( 0 which = azi direct) from 0 to 90 on x sep
                pixel_y = Math.Cos(jkl * 0.017453292F) * aycs(tnuk, which, 1)   ' for first cardinal ( 0 which = azi direct) from 0 to 90 on x sep
            End If
            If jkl > 270 Then
                pixel_x = Math.Sin(jkl * 0.017453292F) * aycs(tnuk, which, 3)   ' for second cardinal ( 0 which = azi direct) from 91 to 180 on x sep ****
                pixel_y = Math.Cos(jkl * 0.017453292F) * aycs(tnuk, which, 0)   ' for second cardinal ( 0 which = azi direct) from 91 to 180 on x sep ****
            End If

            cas1_single = CSng(Math.Atan(Math.Abs(pixel_x) / Math.Abs(pixel_y)) / 0.01745329238474369)
            If pixel_x > 0 And pixel_y < 0 Then cas1_single = 180 - cas1_single
            If pixel_x <= 0 And pixel_y <= 0 Then cas1_single = 180 + cas1_single
            If pixel_x < 0 And pixel_y > 0 Then cas1_single = 360 - cas1_single
            If Math.Round(cas1_single, 0) >= sank Then
                cas2_single = CSng(((Math.Abs(pixel_x) ^ 2) + (Math.Abs(pixel_y) ^ 2)) ^ 0.5)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns Val of the text as a Single. Val reads the leading number, so "12.5m" gives 12.5 and
    ''' text without a number gives 0.
    ''' </summary>
    Friend Function pro_val(ByVal itext As String, ByVal ival As Short) As Single
        Return CSng(Val(itext))
    End Function
    ''' <summary>
    ''' Copies an area slot's status, legality, name, height and five vertices. areas_angles is not
    ''' copied, so calc_areas has to run before chk_areas uses the destination slot.
    ''' </summary>
    Friend Sub copy_area(ByVal dest As Byte, ByVal source As Byte)
        areas_stat(dest) = areas_stat(source)
        areas_legal(dest) = areas_legal(source)
        areas_name(dest) = areas_name(source)
        areas_height(dest) = areas_height(source)
        areas_poz(dest, 0, 0) = areas_poz(source, 0, 0)
        areas_poz(dest, 0, 1) = areas_poz(source, 0, 1)
        areas_poz(dest, 1, 0) = areas_poz(source, 1, 0)
        areas_poz(dest, 1, 1) = areas_poz(source, 1, 1)
        areas_poz(dest, 2, 0) = areas_poz(source, 2, 0)
        areas_poz(dest, 2, 1) = areas_poz(source, 2, 1)
        areas_poz(dest, 3, 0) = areas_poz(source, 3, 0)
        areas_poz(dest, 3, 1) = areas_poz(source, 3, 1)
        areas_poz(dest, 4, 0) = areas_poz(source, 4, 0)
        areas_poz(dest, 4, 1) = areas_poz(source, 4, 1)
    End Sub
    ''' <summary>
    ''' Copies all eight per-tree arrays declared here from one tree slot to another.
    ''' </summary>
    Friend Sub copy_tree(ByVal dest As Byte, ByVal source As Byte)
        aycs(dest, 1, 0) = aycs(source, 1, 0)
        aycs(dest, 1, 1) = aycs(source, 1, 1)
        aycs(dest, 1, 2) = aycs(source, 1, 2)
        aycs(dest, 1, 3) = aycs(source, 1, 3)
        aycs(dest, 0, 0) = aycs(source, 0, 0)
        aycs(dest, 0, 1) = aycs(source, 0, 1)
        aycs(dest, 0, 2) = aycs(source, 0, 2)
        aycs(dest, 0, 3) = aycs(source, 0, 3)
        trees_xpos(dest) = trees_xpos(source)
        trees_ypos(dest) = trees_ypos(source)
        trees_name(dest) = trees_name(source)
        aythh(dest) = aythh(source)
        ayshh(dest) = ayshh(source)
        trees_shape_s(dest) = trees_shape_s(source)
        trees_shape_p(dest) = trees_shape_p(source)
    End Sub
    ''' <summary>
    ''' Returns in cas1_single the bearing in degrees, clockwise from north, from the source plan
    ''' point to the target. y is flipped because plan y grows downward. Example: from (0,0) to
    ''' (10,-10) both deltas are 10, giving 45; to (10,10) dy is -10, giving 180 - 45 = 135.
    ''' Identical points give 0.
    ''' </summary>
    Friend Sub get_bearing(ByVal sourcex As Single, ByVal sourcey As Single, ByVal targx As Single, ByVal targy As Single)
        ' note we are using distance.... which should equte aproriately
        cas_x_single = targx - sourcex
        cas_y_single = sourcey - targy
        If cas_x_single = 0 And cas_y_single = 0 Then cas1_single = 0 Else cas1_single = CSng(Math.Atan(Math.Abs(cas_x_single) / Math.Abs(cas_y_single)) / 0.01745329238474369)
        If cas_x_single > 0 And cas_y_single < 0 Then cas1_single = 180 - cas1_single
        If cas_x_single <= 0 And cas_y_single <= 0 Then cas1_single = 180 + cas1_single
        If cas_x_single < 0 And cas_y_single > 0 Then cas1_single = 360 - cas1_single
    End Sub
    ''' <summary>
    ''' Point-in-area test using calc_areas's vertex bearings. The point is inside when, at all five
    ''' vertices, its bearing lies in the wedge from the next-vertex bearing clockwise round to the
    ''' previous-vertex bearing. It returns the area index in cas1_short, or -1. iarea 99 tests
    ''' every confirmed area and returns the first hit; any other value tests that one area. With
    ''' tot_areas 0 the loop never runs and cas1_short is left as it was.
    ''' </summary>
    Friend Sub chk_areas(ByVal inp_x As Single, ByVal inp_y As Single, ByVal iarea As Byte)
        For loop1_short = 0 To tot_areas - 1
            ' note I'm cheating here by passing it as a short and the gets skewered
            ' this var in the blk dec near the top
            If iarea = 99 Then cas1_byte = CByte(loop1_short) Else cas1_byte = iarea
            cas1_short = -1
            If areas_stat(cas1_byte) = 1 Then cas1_short = 0 Else GoTo skipper
            For loop2_short = 0 To 4
                ' check the bearing of the point against this bearing
                get_bearing(areas_poz(cas1_byte, loop2_short, 0), areas_poz(cas1_byte, loop2_short, 1), inp_x, inp_y)
                ' When the previous-vertex bearing is the smaller one, the wedge crosses north:
                ' the point passes if its bearing is below the previous bearing or at least the
                ' next one.
                If areas_angles(cas1_byte, loop2_short, 0) < areas_angles(cas1_byte, loop2_short, 1) Then
                    If cas1_single < areas_angles(cas1_byte, loop2_short, 0) Then
                    ElseIf cas1_single < areas_angles(cas1_byte, loop2_short, 1) Then
                        Exit For
                    End If
                Else
                    ' Otherwise the wedge is the plain range between the two. Example: at vertex
                    ' (10,0) with next 180 and previous 270, the point (5,5) has bearing 225 and
                    ' passes.
                    If cas1_single < areas_angles(cas1_byte, loop2_short, 0) And cas1_single > areas_angles(cas1_byte, loop2_short, 1) Then
                    Else
                        Exit For
                    End If
                End If
                ' Counts the vertices passed; a failing vertex exits early, so 5 means inside.
                cas1_short = cas1_short + 1
            Next
            If cas1_short = 5 Then
                cas1_short = cas1_byte
                Exit For
            Else
                cas1_short = -1
                If Not iarea = 99 Then Exit For
            End If
skipper:
        Next
    End Sub
    ''' <summary>
    ''' Applies chk_areas's five-vertex wedge test to one area and returns True when the point is
    ''' inside. The area tested is the one in cas1_byte, which the caller must set.
    ''' </summary>
    Friend Function do_point_area(ByVal inp_x As Single, ByVal inp_y As Single, ByVal iarea As Byte) As Boolean
        cas1_short = 0
        For loop2_short = 0 To 4
            ' check the bearing of the point against this bearing
            get_bearing(areas_poz(cas1_byte, loop2_short, 0), areas_poz(cas1_byte, loop2_short, 1), inp_x, inp_y)
            If areas_angles(cas1_byte, loop2_short, 0) < areas_angles(cas1_byte, loop2_short, 1) Then
                If cas1_single < areas_angles(cas1_byte, loop2_short, 0) Then
                ElseIf cas1_single < areas_angles(cas1_byte, loop2_short, 1) Then
                    Exit For
                End If
            Else
                If cas1_single < areas_angles(cas1_byte, loop2_short, 0) And cas1_single > areas_angles(cas1_byte, loop2_short, 1) Then
                Else
                    Exit For
                End If
            End If
            cas1_short = cas1_short + 1
        Next

        If cas1_short = 5 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Area of polygon dun by the trapezoid form of the shoelace formula, with pixels converted
    ''' through picked_mm_per_pix and each factor divided by 1000. Vertex 0 is repeated at index 5
    ''' to close the ring. Example: at one unit per pixel, a 1000 by 1000 square traced clockwise on
    ''' the plan gives 1, and traced the other way gives -1.
    ''' </summary>
    Friend Function calc_area_area(ByVal dun As Byte) As Single
        Dim cas_a_x(5) As Short, cas_a_y(5) As Short
        Dim acas1_single, acas2_single As Single
        cas_a_x(0) = areas_poz(dun, 0, 0) : cas_a_y(0) = areas_poz(dun, 0, 1)
        cas_a_x(1) = areas_poz(dun, 1, 0) : cas_a_y(1) = areas_poz(dun, 1, 1)
        cas_a_x(2) = areas_poz(dun, 2, 0) : cas_a_y(2) = areas_poz(dun, 2, 1)
        cas_a_x(3) = areas_poz(dun, 3, 0) : cas_a_y(3) = areas_poz(dun, 3, 1)
        cas_a_x(4) = areas_poz(dun, 4, 0) : cas_a_y(4) = areas_poz(dun, 4, 1)
        cas_a_x(5) = areas_poz(dun, 0, 0) : cas_a_y(5) = areas_poz(dun, 0, 1)
        calc_area_area = 0
        For loop1_short = 0 To 4
            acas1_single = ((cas_a_x(loop1_short) * picked_mm_per_pix) - (cas_a_x(loop1_short + 1) * picked_mm_per_pix))
            acas2_single = ((cas_a_y(loop1_short) * picked_mm_per_pix) + (cas_a_y(loop1_short + 1) * picked_mm_per_pix))
            acas1_single = (acas2_single / 1000) * (acas1_single / 1000)
            calc_area_area = calc_area_area + acas1_single
        Next
        calc_area_area = calc_area_area / 2
    End Function
    ''' <summary>
    ''' Area covered by dano row boo. The top edge is walked left to right and the bottom edge right
    ''' to left, each column converted to plan pixels around the current tree, consecutive
    ''' duplicates dropped and the ring integrated as in calc_area_area. With how True, each run of
    ''' adjacent complete columns is its own polygon and the areas are summed; with how False, all
    ''' complete columns form one polygon, using the module fields x1, y1, x2 and y2 as scratch. Any
    ''' runtime error returns -2.
    ''' </summary>
    Friend Function calc_array_area(ByVal boo As Byte, ByVal how As Boolean) As Single
        ' if how false space saving mode is on else double buffer is used
        Dim abrx, abry, abrx2, acomp1, acomp2 As Single
        Dim lsarray_x(1602), lsarray_y(1602) As Single
        Dim xx, yy, zz, pcount As Short
        Dim calc_list As Integer, kbot As Integer = 0
        Dim tcas1_single, tcas2_single As Single
        On Error GoTo errr
        calc_list = 0 ' resets the number of intersects on this line to 0 to begin with
        actual_x = trees_xpos(current_tree)
        actual_y = trees_ypos(current_tree)

        If how = True Then
            calc_array_area = 0
            xx = -400   ' here xx is the scan start point
            zz = 0
            Do While xx < 400
                x2 = 0
                y2 = 0
                calc_list = 0
                For loop1_short = xx To 400
                    ' Finds the first complete column at or after xx; reaching column 400 ends the
                    ' function with the total so far.
                    If dano_cont(boo, loop1_short + 400, 0) And dano_cont(boo, loop1_short + 400, 1) Then yy = loop1_short : Exit For
                Next
                If Not loop1_short < 400 Then Exit Function
                'fill shape from upper cont to lower cont
                For loop1_short = yy To 400
                    ' Collects the top edge until the run ends, remembering in xx where to resume.
                    If dano_cont(boo, loop1_short + 400, 0) = False Or dano_cont(boo, loop1_short + 400, 1) = False Then xx = loop1_short : Exit For ' when it gets to the bottom do we get the last point...
                    abry = dano(boo, loop1_short + 400, 0) / picked_mm_per_pix ' y > south 0 is north  1 is south
                    abrx = dano_x(boo, loop1_short + 400, 0) / picked_mm_per_pix
                    abrx = actual_x + abrx
                    abry = actual_y + abry

                    If acomp1 = abrx And acomp2 = abry Then Continue For
                    lsarray_x(calc_list) = abrx
                    lsarray_y(calc_list) = abry
                    calc_list = calc_list + 1
                    acomp1 = abrx
                    acomp2 = abry
                Next
                ' then scan the bottom back up
                cas1_short = loop1_short
                ' Walks back from the column that ended the run to the run's first column, adding
                ' the bottom edges.
                For loop1_short = -400 To 400
                    If dano_cont(boo, cas1_short + 400, 0) And dano_cont(boo, cas1_short + 400, 1) Then
                        abry = dano(boo, cas1_short + 400, 1) / picked_mm_per_pix ' y > south 0 is north  1 is south
                        abrx = dano_x(boo, cas1_short + 400, 1) / picked_mm_per_pix
                        abrx = actual_x + abrx
                        abry = actual_y + abry
                        If Not (acomp1 = abrx And acomp2 = abry) Then
                            lsarray_x(calc_list) = abrx
                            lsarray_y(calc_list) = abry
                            calc_list = calc_list + 1
                            acomp1 = abrx
                            acomp2 = abry
                        End If
                    End If
                    If Not cas1_short > yy Then Exit For
                    cas1_short = cas1_short - 1
                    If Not cas1_short > -400 Then Exit For
                Next
                ' Repeats the first point after the last, so the sum wraps round the ring.
                lsarray_x(calc_list) = lsarray_x(0)
                lsarray_y(calc_list) = lsarray_y(0)
                pcount = CShort(calc_list)
                abrx2 = 0
                For loop1_short = 0 To pcount - 1
                    ' Each edge adds (x_i - x_next) times (y_i + y_next), halved below; with this
                    ' walk order a shape on the plan comes out positive.
                    tcas1_single = lsarray_x(loop1_short) * picked_mm_per_pix - lsarray_x(loop1_short + 1) * picked_mm_per_pix
                    tcas2_single = lsarray_y(loop1_short) * picked_mm_per_pix + lsarray_y(loop1_short + 1) * picked_mm_per_pix
                    tcas1_single = (tcas2_single / 1000) * (tcas1_single / 1000)
                    abrx2 = abrx2 + tcas1_single
                Next
                abrx2 = abrx2 / 2
                calc_array_area = calc_array_area + abrx2
            Loop
        Else
            x2 = 0
            y2 = 0
            For loop1_short = -400 To 400
                ' how False: every complete column goes into one polygon, even across gaps.
                If dano_cont(boo, loop1_short + 400, 0) = False Or dano_cont(boo, loop1_short + 400, 1) = False Then GoTo skipper
                y1 = dano(boo, loop1_short + 400, 0) / picked_mm_per_pix ' y > south 0 is north  1 is south
                x1 = dano_x(boo, loop1_short + 400, 0) / picked_mm_per_pix
                x1 = actual_x + x1
                y1 = actual_y + y1
                ' start pow area algo
                ' if the point is the same as before get out and do not add it ie
                ' first prob is redundancy on flat areas need to weed out these

                If x2 = x1 And y2 = y1 Then GoTo skipper

                lsarray_x(kbot) = x1
                lsarray_y(kbot) = y1
                kbot = kbot + 1
                ' allings y shift syst to the edge
                x2 = x1
                y2 = y1
skipper:
            Next
            ' The bottom edge is walked from column 400 back down to -400.
            cas1_short = 400
            For loop1_short = -400 To 400
                If dano_cont(boo, cas1_short + 400, 0) = False Or dano_cont(boo, cas1_short + 400, 1) = False Then GoTo skipper1
                x1 = dano_x(boo, cas1_short + 400, 1) / picked_mm_per_pix
                y1 = dano(boo, cas1_short + 400, 1) / picked_mm_per_pix
                x1 = actual_x + x1
                y1 = actual_y + y1
                ' start pow area algo
                ' if the point is the same as before get out and do not add it ie
                ' first prob is redundancy on flat areas need to weed out these

                If x2 = x1 And y2 = y1 Then GoTo skipper1

                lsarray_x(kbot) = x1
                lsarray_y(kbot) = y1
                kbot = kbot + 1
                ' allings y shift syst to the edge
                x2 = x1
                y2 = y1
skipper1:
                cas1_short = cas1_short - 1
            Next
            lsarray_x(kbot) = lsarray_x(0)
            lsarray_y(kbot) = lsarray_y(0)
            pcount = CShort(kbot)
            calc_array_area = 0
            For loop1_short = 0 To pcount - 1
                tcas1_single = lsarray_x(loop1_short) * picked_mm_per_pix - lsarray_x(loop1_short + 1) * picked_mm_per_pix
                tcas2_single = lsarray_y(loop1_short) * picked_mm_per_pix + lsarray_y(loop1_short + 1) * picked_mm_per_pix
                tcas1_single = (tcas2_single / 1000) * (tcas1_single / 1000)
                calc_array_area = calc_array_area + tcas1_single
            Next
            calc_array_area = calc_array_area / 2
        End If
        Exit Function
errr:
        calc_array_area = -2
    End Function
    ''' <summary>
    ''' Area covered by alizon slot boo, built like calc_array_area's single-polygon mode. A column
    ''' is used when its top value is non-zero, which after fruggy's cleanup means both edges are
    ''' set.
    ''' </summary>
    Friend Function calc_tree_array_area(ByVal boo As Byte) As Single
        ' same as calc_array_area but simply scans the the alizon containers and treats alizzon_x(boo,400+cas1_short,0) on both this as the northerly line
        ' same imp as where you store the tallest as the absvt max then the aliz_x is the actual x position of this point
        Dim asarray_x(1602), asarray_y(1602) As Single
        Dim seq2 As Integer, seq_count As Short
        Dim tcas1_single, tcas2_single As Single

        seq2 = 0 ' resets the number of intersects on this line to 0 to begin with
        actual_x = trees_xpos(current_tree)
        actual_y = trees_ypos(current_tree)


        x2 = 0
        y2 = 0
        For loop1_short = -400 To 400
            If Not alizon(boo, loop1_short + 400, 0) = 0 Then
                x1 = alizon_x(boo, loop1_short + 400, 0) / picked_mm_per_pix
                y1 = alizon(boo, loop1_short + 400, 0) / picked_mm_per_pix
                x1 = actual_x + x1
                y1 = actual_y + y1
                ' start pow area algo
                ' if the point is the same as before get out and do not add it ie
                ' first prob is redundancy on flat areas need to weed out these

                If x2 = x1 And y2 = y1 Then GoTo skipper

                asarray_x(seq2) = x1
                asarray_y(seq2) = y1
                seq2 = seq2 + 1
                ' allings y shift syst to the edge
                x2 = x1
                y2 = y1
            End If
skipper:
        Next


        cas1_short = 400
        For loop1_short = -400 To 400
            If Not alizon(boo, cas1_short + 400, 0) = 0 Then
                ' The return walk tests the top value but reads the bottom edge.
                x1 = alizon_x(boo, cas1_short + 400, 1) / picked_mm_per_pix
                y1 = alizon(boo, cas1_short + 400, 1) / picked_mm_per_pix
                x1 = actual_x + x1
                y1 = actual_y + y1

                ' start pow area algo
                ' if the point is the same as before get out and do not add it ie
                ' first prob is redundancy on flat areas need to weed out these


                If x2 = x1 And y2 = y1 Then GoTo skipper1

                asarray_x(seq2) = x1
                asarray_y(seq2) = y1
                seq2 = seq2 + 1
                ' allings y shift syst to the edge
                x2 = x1
                y2 = y1
            End If
skipper1:
            cas1_short = cas1_short - 1
        Next

        asarray_x(seq2) = asarray_x(0)
        asarray_y(seq2) = asarray_y(0)
        seq_count = CShort(seq2)
        calc_tree_array_area = 0
        For loop1_short = 0 To seq_count - 1

            tcas1_single = asarray_x(loop1_short) * picked_mm_per_pix - asarray_x(loop1_short + 1) * picked_mm_per_pix
            tcas2_single = asarray_y(loop1_short) * picked_mm_per_pix + asarray_y(loop1_short + 1) * picked_mm_per_pix
            tcas1_single = (tcas2_single / 1000) * (tcas1_single / 1000)
            calc_tree_array_area = calc_tree_array_area + tcas1_single
        Next
        calc_tree_array_area = calc_tree_array_area / 2
    End Function

    ''' <summary>
    ''' Computes the sun's declination, altitude and azimuth for minute ctim of zero-based day cda
    ''' and month cmon of cyeara, at lat_in_rad and long_in_rad, using the standard low-precision
    ''' solar position formulas. Any runtime error shows a message box and leaves the outputs as far
    ''' as they had been computed.
    ''' </summary>
    Friend Sub calc_alt(ByVal fsolar As Boolean, ByVal ctim As Single, ByVal cda As Byte, ByVal cmon As Byte)
        On Error GoTo ender
        ' Summer time adds 60 minutes. def_zone 1 covers from after bst_start in March (month 2)
        ' through bst_end in October (month 9); def_zone 2 starts after bst_start in April (month
        ' 3). Other zones never shift.
        summ_time = 0
        If def_zone = 1 Then
            If cmon = 2 And cda > bst_start Then summ_time = 60
            If cmon = 9 And cda <= bst_end Then summ_time = 60
            If cmon > 2 And cmon < 9 Then summ_time = 60
        End If
        If def_zone = 2 Then
            If cmon = 3 And cda > bst_start Then summ_time = 60
            If cmon = 9 And cda <= bst_end Then summ_time = 60
            If cmon > 3 And cmon < 9 Then summ_time = 60
        End If
        ' Universal time in hours: the minutes, less the def_hour offset and the summer shift,
        ' over 60. Example: ctim 720, def_hour 0 and summer time give 11.
        ker = (ctim + (def_hour * 60 * -1) - summ_time) / 60 ' leaves us in the hours.whats/60
        ' Day number from a fixed epoch plus the day fraction from ker; cmon + 1 and cda + 1 turn
        ' the zero-based month and day into calendar values.
        sday = 367 * (cyeara) - Int(7 * (cyeara + Int((cmon + 1 + 9) / 12)) / 4) + Int(275 * (cmon + 1) / 9) + (cda + 1) - 730531.5 + (ker / 24)
        'uses greenwich mean meridan time (same as UTC)
        lass = 280.461 + 0.9856474 * sday

        ' lass, the sun's mean longitude in degrees, is reduced to 0 to 360; Int floors, so a
        ' negative value also lands in range.
        lass = lass - (Int(lass / 360) * 360)

        'note keper val accepts decimal degrees not rads !
        cub = 357.528 + 0.9856003 * sday
        ' cub, the mean anomaly, is reduced the same way.
        cub = cub - (Int(cub / 360) * 360)

        ' Ecliptic longitude: the mean longitude plus the equation-of-centre terms in the mean
        ' anomaly.
        jadd = lass + 1.915 * Math.Sin(cub * 0.01745329238474369) + 0.02 * Math.Sin(2 * cub * 0.01745329238474369)
        jadd = jadd - (Int(jadd / 360) * 360)

        ' Obliquity of the ecliptic in degrees, slowly decreasing with the day number. The
        ' declination is asin of sin obliquity times sin ecliptic longitude.
        geb = 23.439 - 0.0000004 * sday
        'lass and geb are correct
        ' now azi and dec !
        dec_in_rad = CSng(Math.Asin(Math.Sin(geb * 0.01745329238474369) * (Math.Sin(jadd * 0.01745329238474369))))
        ' now get azi and alt these are needed to give bearing and
        ' zenith angle respectively

        calt_spare_y = CSng(Math.Cos(geb * 0.01745329238474369) * Math.Sin(jadd * 0.01745329238474369))
        ' Right ascension comes from atan of cos ε sin λ over cos λ; the two sign tests put it in
        ' the right quadrant, 0 to 360 degrees, in bun.
        calt_spare_x = CSng(Math.Cos(jadd * 0.01745329238474369))
        ' first get obq *sin long and then obq * cox long
        ' we should have atn (sin/cos)
        calt_pro_1 = CSng(Math.Atan(calt_spare_y / calt_spare_x))
        calt_pro_1 = calt_pro_1 / 0.017453292F
        bun = calt_pro_1
        If calt_spare_x < 0 Then bun = calt_pro_1 + 180
        If calt_spare_y < 0 And calt_spare_x > 0 Then bun = calt_pro_1 + 360

        ' Greenwich sidereal time in degrees plus the longitude gives local sidereal time. The
        ' While lifts only negative values; larger ones are handled by the wrap of h_a.
        sx1 = 280.46061837 + 360.98564736629 * sday + long_in_rad / 0.017453292F

        While sx1 < 0
            sx1 = sx1 + 360
        End While
        ' now zenith angle
        If time_type = False Or fsolar Then
            ' Clock-based hour angle at 15 degrees per hour from noon: ctim 900 gives 45 degrees
            ' and ctim 720 gives 0.
            h_a = (Int(ctim / 60) - 12 + (ctim - Int(ctim / 60) * 60) * (1 / 60)) * 15 * 0.01745329238474369
        Else
            ' Otherwise the hour angle is local sidereal time minus right ascension, reduced to 0
            ' to 2π.
            h_a = (sx1 - bun) * 0.01745329238474369
            h_a = h_a - (Int(h_a / 6.2831855F) * 6.2831855F)
            While h_a < 0
                h_a = h_a + 6.2831855F
            End While
        End If


        'is radians
        alt_in_rad = CSng(Math.Sin(dec_in_rad) * Math.Sin(lat_in_rad) + Math.Cos(dec_in_rad) * Math.Cos(lat_in_rad) * Math.Cos(h_a))
        ' Altitude from sin alt = sin dec sin lat + cos dec cos lat cos H.
        alt_in_rad = CSng(Math.Asin(alt_in_rad))
        ' Azimuth from north, via atan of -cos dec cos lat sin H over sin dec - sin lat sin alt,
        ' with the same quadrant corrections, ending in 0 to 2π.
        calt_spare_y = CSng(-Math.Cos(dec_in_rad) * Math.Cos(lat_in_rad) * Math.Sin(h_a))
        calt_spare_x = CSng(Math.Sin(dec_in_rad) - Math.Sin(lat_in_rad) * Math.Sin(alt_in_rad))
        azi_in_rad = CSng(Math.Atan(calt_spare_y / calt_spare_x))
        ' so we want atn(calt_spare_y/calt_spare_x))
        If calt_spare_x < 0 Then azi_in_rad = azi_in_rad + Math.PI
        If calt_spare_y < 0 And calt_spare_x > 0 Then azi_in_rad = azi_in_rad + 6.2831855F
        Exit Sub
ender:

        MsgBox("error in calc alt")

    End Sub
    ''' <summary>
    ''' Treats the fractional part as hundredths and rescales it to sixtieths: 5.5 gives 5 + 0.5 /
    ''' 100 * 60 = 5.3, and 12.3 gives 12.18. The result is returned boxed as an Object.
    ''' </summary>
    Friend Function conv_to_seccy(ByVal cas As Single) As Object
        Dim a As Single = Int(cas)
        ' now need to get rid of decimal plaxes !
        cas = cas - a
        cas = cas / 100
        cas = cas * 60
        conv_to_seccy = a + cas
    End Function
    ''' <summary>
    ''' Adds .0 to whole numbers, so 3 prints as 3.0 while 3.5 stays 3.5.
    ''' </summary>
    Friend Function chk_tterm(ByVal ttt As Single) As String
        ' does this digit have a decimal go good if not convert
        If ttt - Int(ttt) = 0 Then Return CStr(ttt) & ".0"
        Return CStr(ttt)
    End Function
    ''' <summary>
    ''' 7 gives 07; values of 10 and above are unchanged.
    ''' </summary>
    Friend Function tterm(ByVal ttt As Byte) As String
        ' puts extra leading zero on
        If ttt < 10 Then Return "0" & CStr(ttt)
        Return CStr(ttt)
    End Function
End Module
End Namespace
