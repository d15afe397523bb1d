' Holds the program-wide state that forms and other modules read and write directly as Friend
' fields: drawing surfaces and fonts, map and view coordinates, picking and plotting buffers, and
' parallel arrays that describe trees, houses, areas, points, layers and data-entry fields. Arrays
' in one group share an index, so the same slot in every houses_ array describes one house, and
' the fields_ arrays are all indexed by field number. Four routines sit on top of this state.
' disp_screens decides whether Form1 redraws its list and map, get_list_edit_screen_usertext turns
' a field's stored text into a display string, and load_a_unit_cb and unload_a_unit_cb convert
' between a unit factor and a combo box selection.
Imports System.IO
Imports allavex.axon
Imports allavex.reel_mod


Namespace allavex
Partial Module main_mod
    'TITLE AllaVexow v1.1
    ' V 102:
    ' Cute runner character - part debugged; best-track arcs put in.
    ' V 103
    ' Scroll-bar on tree - tree attribute window.
    ' V 104
    ' Houses can have ends with a "line" thickness.  Scale compressed for pho=0.75
    ' V 105 major variables increased to 6 characters
    ' V 106 One-handed only works with Get
    ' V 107 April 27, 2011 Property !(syntax error) added
    ' V108  May 7, 2011    Upgraded field grid to 18 columns plus changed all fields with many columns to MW4BWW format.  Removed obsolete files.
    ' V109 May 16, 2011 Small changes for Provincial Arborist.
    ' V110  May 21 Added 3rd label to double-labeled controls (button, combo and checkbox)
    ' .1    June 5 DB query saves QUERY table to database file when running query from text box.  Field error limits checked.
    ' .2    June 6j
    ' .3    June 7  Default setting for version 1.1
    ' .4   June 10 Render rowspanned cells.
    ' .5   June 11
    ' .6   June 18
    ' .7    June 22 added 3 options to CHooseApp: HTML, NetSuite to EverestPro and EP to NetSuite.
    ' .8 June 27 4DigParS.. changed to 3DigParS.  And File Transfer changed to NetSuite...
    ' .9 Add 3 combos to File Transfer - YearsFrom, YearsTo etc for limiting export.
    ' .10 June 27 Update File Transfer (AKA NetSuite, HTML, EverestPro)
    'Major change added Trunk from Nov 5 2012.
    'NOTES:
    ' Write down what the 3 text areas are.
    ' "Reorder" in the grid-headers controls Hide and Show.

    Friend Const progid As String = "AS1"
    ''' <summary>
    ''' Kept as a string beside progid, so it is compared or joined as text, not as a number.
    ''' </summary>
    Friend Const progvsr As String = "301"
    Friend install_date As String

    ''' <summary>
    ''' Both objects are created once, when the module is first touched, and the same instances are
    ''' shared by every caller for the whole run.
    ''' </summary>
    Friend AXIOM As New axon
    Friend ANAZA As New ana_form
    ''' <summary>
    ''' This defaults to False and is a separate flag from ANAZA, so the form object exists before
    ''' it is ever shown.
    ''' </summary>
    Friend ANAZA_LIVE As Boolean = False 'Analyse window is not displayed.
    Friend current_dump_folder_pathh As String = "" 'this is the path of the current dump (std_out text_1 html) directory.
    Friend latlong_SETi As Boolean = False
    Friend stop_ffs As Boolean = False
    Friend map_running As Boolean = False
    Friend doing_mousemove As Boolean = False
    ''' <summary>
    ''' The start and end hours default to 10 and 17, giving a seven-hour span.
    ''' </summary>
    Friend trace_start_hourr As Short = 10
    Friend trace_end_hour As Short = 17
    Friend m2 As String = " m" & Chr(178)
    Friend ANAzzING As Boolean = False
    Friend AA_bit_flag As Boolean = False

    ''' <summary>
    ''' LOCKBIT_looky has upper bound 255 and so holds 256 bytes, indices 0 to 255, one per possible
    ''' byte value.
    ''' </summary>
    Dim LOCKBIT_xloop As Integer
    Dim LOCKBIT_looky(255) As Byte
    Dim LOCKBIT_rgbValues(0) As Byte
    ''' <summary>
    ''' A 1 by 1 pixel bitmap is made at start-up, so P_bit is never Nothing before other code
    ''' replaces it.
    ''' </summary>
    Friend P_bit As New Bitmap(1, 1)

    ''' <summary>
    ''' Shared results slots: one routine writes an intersection point here and the caller reads it
    ''' back, so the pair is only meaningful straight after that write.
    ''' </summary>
    Friend y_intersect As Double
    Friend x_intersect As Double

    'v109 edit control return
    Friend edit_control_return As Boolean

    ''' <summary>
    ''' Shared results of a map pick, read together; got_map_tt is a Short beside three Double
    ''' coordinates.
    ''' </summary>
    Friend got_map_tt As Short
    Friend got_map_x As Double
    Friend got_map_yy As Double
    Friend got_map_z As Double
    ''' <summary>
    ''' The six cross-hair values form two 3D points, (px1, py1, pz1) and (px2, py2, pz2), the
    ''' line's start and end.
    ''' </summary>
    Friend px1 As Double 'get cross-hair line start point.
    Friend px2 As Double 'get cross-hair line end point.
    Friend py1 As Double 'get cross-hair line start point.
    Friend py2 As Double 'get cross-hair line end point.
    Friend pz1 As Double 'get cross-hair line start point.
    Friend pz2 As Double 'get cross-hair line end point.

    Friend gp_int_1, gp_int_2, gp_int_3 As Integer
    Friend gp_boolean As Boolean

    Friend tot_ents_drawn_count As Integer
    Friend ents_drawn_counta As Integer
    ''' <summary>
    ''' Edges of the visible screen area kept in Double, in the same units as the map coordinates
    ''' they are compared against.
    ''' </summary>
    Friend left_scrn, rght_scrn, top_scrn, bot_scrn As Double
    Friend gp_bool_flag As Boolean

    'Axiom_level0 Definitions
    Friend Const name_field_count As Short = 17
    ''' <summary>
    ''' name_field_count is 17, matching the 17 name constants declared from here to name_ucp;
    ''' adding or removing a name means changing that count too.
    ''' </summary>
    Friend Const name_type As String = "type"
    Friend Const name_tag As String = "tag"
    Friend Const name_uhgt As String = "ultimate_height"
    Friend Const name_hgt As String = "height"
    Friend Const name_cat As String = "category"
    Friend Const name_name As String = "name"
    Friend Const name_chgt As String = "crown_height"
    Friend Const name_n As String = "north_canopy"
    Friend Const name_e As String = "east_canopy"
    Friend Const name_s As String = "south_canopy"
    Friend Const name_w As String = "west_canopy"
    Friend Const name_un As String = "ultimate_north"
    Friend Const name_ue As String = "ultimate_east"
    Friend Const name_us As String = "ultimate_south"
    Friend Const name_uw As String = "ultimate_west"
    Friend Const name_xyz As String = "mapxyz"
    Friend Const name_ucp As String = "uc_percent"

    Friend nx1, ny1, nw1, nh1 As Single
    ''' <summary>
    ''' Declared Double although the sx2, sy1 and sy2 values beside it are Single.
    ''' </summary>
    Friend sx1dub As Double 'single but double.
    Friend sx2 As Single
    Friend sy1 As Single
    Friend sy2 As Single

    ''' <summary>
    ''' Each Graphics object here is paired with a Bitmap of the same prefix (c_, m_, AA_, n_, e_),
    ''' so a Graphics drawn through paints into its matching bitmap.
    ''' </summary>
    Friend c_gra As Graphics
    Friend m_gra As Graphics
    Friend m_bit As Bitmap
    Friend c_bit As Bitmap
    Friend AA_bit As Bitmap
    Friend AA_gra As Graphics
    ''' <summary>
    ''' These hold a saved view position, zoom and size so a view can be put back as it was.
    ''' </summary>
    Friend AA_hold_view_xx, AA_hold_view_y, AA_hold_pzoom As Double
    Friend AA_hold_width, AA_hold_height As Integer

    Friend n_gra As Graphics
    Friend n_bit As Bitmap
    ''' <summary>
    ''' Pixel size of m_bit, kept so code need not query the bitmap each time.
    ''' </summary>
    Friend m_bit_width, m_bit_height As Integer

    ''' <summary>
    ''' Half the screen size in pixels, an Integer, so odd sizes round down the way integer division
    ''' does.
    ''' </summary>
    Friend screen_width_halff, screen_height_halff As Integer

    ''' <summary>
    ''' Two pairs of view coordinates: pview_ values and view_ values are stored separately and both
    ''' in Double.
    ''' </summary>
    Friend pview_x, pview_y As Double
    Friend scroll_start_x, scroll_start_y As Single
    Friend view_xx, view_yy As Double

    'v109
    Friend run_vx As Double
    Friend run_vy As Double
    Friend run_vz As Double

    Friend hide_area As Boolean

    ''' <summary>
    ''' pi_2 is a full turn in radians; one_degree is pi_2 divided by 360, so 90 degrees times
    ''' one_degree is about 1.5708 radians.
    ''' </summary>
    Friend Const pi_2 As Double = 6.283185307179586
    Friend Const one_degree As Double = 0.017453292519943295 '(2*Pi/360)

    Friend pb_txta As Font

    Friend pixel_x As Double
    Friend pixel_y As Double

    ''' <summary>
    ''' Shared text pieces used when building messages; winmess ends with a colon, so the message
    ''' text from the system is expected to follow it.
    ''' </summary>
    Friend Const dashe As String = "--------------"
    Friend Const winmess As String = "A File Error has occurred. Windows has returned the following message:"
    Dim get_snum As Short

    Friend Const app_namee As String = "AllaVexow R4"
    Friend Const app_wsq As String = "Allavexow_Work_Space"

    'V 1.1
    Friend axom_strip_field_label As Label
    Friend e_gra As Graphics
    Friend e_bit As Bitmap
    ''' <summary>
    ''' Five Integer layout values for the field grid, all declared on one line and all Integer.
    ''' </summary>
    Friend clm_field, row_line, row_tally_y, clm_tally_x, clm_cell_width As Integer
    Friend drawRect As Rectangle
    Friend drawRect2 As Rectangle
    Friend Const demon As Integer = 2127288


    Friend xx1, yy1, zz1, zz2, xx2, yy2 As Double

    ''' <summary>
    ''' Four separate extents, each given as x1, x2, y1, y2, are kept for the work map, the bitmap
    ''' map, the data map and the DXF map.
    ''' </summary>
    Friend work_map_x1, work_map_x2, work_map_y1, work_map_y2 As Double
    Friend bitmap_map_x1, bitmap_map_x2, bitmap_map_y1, bitmap_map_y2 As Double
    Friend data_map_x1, data_map_x2, data_map_y1, data_map_y2 As Double
    Friend dxf_map_x1, dxf_map_x2, dxf_map_y1, dxf_map_y2 As Double

    Friend load_map_stata As Boolean

    Friend gp_return_text As String

    ''' <summary>
    ''' Four corner points given as x and y pairs, numbered 1 to 4.
    ''' </summary>
    Friend scale_x1, scale_y1, scale_x2, scale_y2, scale_x3, scale_y3, scale_x4, scale_y4 As Double

    'V 1.1 - 8 Aug 2012:
    Friend load_map_bitmap_scale_x, load_map_bitmap_scale_y As Double
    ''' <summary>
    ''' The load_map_bitmap_ values hold placement, scale and rotation for a bitmap being loaded,
    ''' separate from the map_bitmap_ values below that describe the map bitmap itself.
    ''' </summary>
    Friend load_map_bitmap_x, load_map_bitmap_y, load_map_bitmap_rotate As Single
    Friend load_map_bitmap_rot_x, load_map_bitmap_rot_y As Double

    Friend map_bitmap_scale_x, map_bitmap_scale_y As Double
    Friend map_bitmap_x, map_bitmap_y As Double
    ''' <summary>
    ''' map_bitmap is typed Image, not Bitmap, so any Image subclass can be kept here.
    ''' </summary>
    Friend map_bitmap As Image
    Friend map_bitmap_rotate As Single
    Friend map_bitmap_rot_x, map_bitmap_rot_y As Double

    'Resource Manager Variables.
    Friend resource_index As Integer
    ''' <summary>
    ''' Each resource value has a matching _stat Boolean beside it that says whether that value is
    ''' set.
    ''' </summary>
    Friend resource_colour_stat As Boolean
    Friend resource_color As Single
    Friend resource_zz1_stat As Boolean
    Friend resource_zz1 As Single
    Friend resource_zz2_stat As Boolean
    Friend resource_zz2 As Single

    Friend Const vert_lab_max_count As Short = 19 'has been re-dimmed in the past - 32 results in a crash in the DOS window!

    Friend Const dm_txt As String = "Gir|}" & ChrW(&H81) & "wvcumx}.M|si"
    Friend Const rg_path As String = "KSP^hRXWTGSbcdXHW^_ruz{hsgaMTt`rwij<"
    Friend Const rgn_path As String = "ZUO`W]I"
    Friend Const ran_path As String = "ZUO`aCE"
    Friend Const rga_path As String = "KSP^hRXWTGSbcdXHW^_ruz{hsgaMtkiec‚:"
    Friend Const rgan_path As String = "ZUO`W]P"
    Friend Const opa_una As String = "R" & ChrW(&H7F) & "ewcumx}.usowgjumcnq%iw.Dir|/M|si"
    Friend Const can_odem As String = "Fdo.o}z…)Uxh%ao.us{|smooni$dir|/fouq%woquq%iw.dir|/m|si3"
    Friend Const ulk_mess As String = "Xsz{rn+Kp~)hit#e}xi{gi2"
    Friend Const ske_mess As String = "Vxgufukytmx}.hit#E}xi{gi2"
    Friend Const ink_mess As String = "Np~)iwqr|}aumknq%wp}l(Tesily$S||wir;"
    Friend Const mm_mess As String = "V||wir-Deui%Mv|pnugk6"
    Friend Const uke_mess As String = "Vxgufukytmx}.Kp~)Ewtq" & ChrW(&H81)
    Friend Const ikf_mess As String = "Vxgufukytmx}.Kp~)Fu" & ChrW(&H81) & "onu$Iuxqlhm:"
    ''' <summary>
    ''' Two plain-text demo-mode notices, kept as constants next to the other messages.
    ''' </summary>
    Friend Const dem_mess As String = "Any changes to the demo file such as repositioning trees, altering their dimensions etc will disable functions such as Analyser, CAD Export and Text Export. Reload the Demo file to access these functions."
    Friend Const dem_mess2 As String = "This function only works for a limited time after installation so is no longer available in demo mode."

    ''' <summary>
    ''' Note text and a flag for whether it is shown; the text starts empty.
    ''' </summary>
    Friend notes_user_dispp As Boolean = False
    Friend notes_user_notes As String = ""

    Friend avi_LAST_filename As String = ""

    '2024 - only show text once instead of text & category.
    Friend show_tree_text_type As Boolean = True
    ''' <summary>
    ''' Type text and category text have their own flags, and both default to True.
    ''' </summary>
    Friend show_tree_text_cat As Boolean = True

    ''' <summary>
    ''' typ_list_text and typ_list_count form a list with a separate count; the cat_list_ arrays
    ''' below are parallel, one slot per category, with cat_list_count as their length.
    ''' </summary>
    Friend typ_list_text(0) As String
    Friend typ_list_count As Short = 0
    Friend cat_list_text(0) As String
    Friend cat_list_colrs(0) As Integer 'red green blue 000-255 format.
    Friend cat_list_ccii(0) As Integer 'Part1 of CAD layer name.
    Friend cat_list_nsgg(0) As Integer 'Part2 of CAD layer name.
    Friend cat_list_count As Short = 0

    'linkz
    Friend shad_linez_count As Integer = 0 'new shade shadow line_graphical entity for gfx search and angle - called from canopy and 3d xy_drawstak.
    ''' <summary>
    ''' The shadow line coordinates are stored as Long in a two-row array, with x and y kept in
    ''' separate arrays and shad_linez_count as the number in use.
    ''' </summary>
    Friend shad_linez_x(1, 0) As Long 'axiom via canopy and 3d xy_drawstak.
    Friend shad_linez_y(1, 0) As Long
    ''' <summary>
    ''' The shad_linkz_ arrays and brg_ arrays share one index and start with one slot each.
    ''' </summary>
    Friend shad_linkz_count As Integer = 0
    Friend shad_linkz(0) As Integer
    Friend shad_linkz_offset(0) As Short
    Friend shad_linkz_opp_offset(0) As Short
    Friend brg_fwdd(0) As Double
    Friend brg_fwd_adjj(0) As Double

    ''' <summary>
    ''' Both zoom rates start at 1.0, which leaves values they multiply unchanged.
    ''' </summary>
    Friend pzoom_ratee As Double = 1.0
    Friend scroll_mode As Short = 0

    Friend zoom_rrate As Double = 1.0

    Friend run_statar As Byte = 0 '0 = none, 1=run1, 2=run2...
    ''' <summary>
    ''' One slot per tree in each tree_data_ and tree_ array: lower and upper values for north,
    ''' south, east and west, screen limits, heights, tag, type and category with its colour and
    ''' two-part layer number.
    ''' </summary>
    Friend tree_data_loadedd(0) As Boolean
    Friend tree_centre_on_screen(0) As Boolean
    Friend tree_data_north_lower(0) As Single ' >array.
    Friend tree_data_south_lower(0) As Single
    Friend tree_data_east_lower(0) As Single
    Friend tree_data_west_lower(0) As Single
    Friend tree_data_north_upperr(0) As Single
    Friend tree_data_south_upper(0) As Single
    Friend tree_data_east_upper(0) As Single
    Friend tree_data_west_upper(0) As Single
    Friend tree_limitar_left(0) As Single
    Friend tree_limita_right(0) As Single
    Friend tree_limita_top(0) As Single
    Friend tree_limita_bott(0) As Single
    Friend tree_data_lhgtt(0) As Single 'determined by Canopy offset height above terrain
    Friend tree_data_hgt(0) As Single
    Friend tree_data_tagg(0) As String
    Friend tree_data_typa(0) As String
    Friend tree_data_catt(0) As String
    Friend tree_data_catt_col(0) As Integer
    Friend tree_data_catt_ccii(0) As Integer 'Part1 of layer.
    Friend tree_data_catt_nsgggg(0) As Integer 'Part2 of layer.

    ''' <summary>
    ''' The house_ and houses_rebuild_ arrays are parallel, one slot per house, with bounds, centre,
    ''' size, perimeter and area held side by side.
    ''' </summary>
    Friend house_rebuildd(0) As Boolean
    Friend house_rebuild_count(0) As Integer
    Friend house_rebuild_index(0) As Integer
    Friend house_shad_xy_drawstak_count As Integer = 0
    ''' <summary>
    ''' Each _xy_drawstakk array has two rows, x and y, with its own count field declared just above
    ''' it.
    ''' </summary>
    Friend house_shad_xy_drawstakk(1, 0) As Double
    Friend houses_rebuild_lowest_x(0) As Double
    Friend houses_rebuild_highest_x(0) As Double
    Friend houses_rebuild_lowest_y(0) As Double
    Friend houses_rebuild_highest_y(0) As Double
    Friend houses_rebuild_centar(1, 0) As Double
    Friend houses_rebuild_widdy(0) As Double
    Friend houses_rebuild_hgtyy(0) As Double

    Friend houses_rebuild_perim(0) As Double
    Friend houses_rebuild_area(0) As Double

    ''' <summary>
    ''' Canopy, true and trace shadows each keep the same pattern of rebuild flags, counts, indexes
    ''' and a two-row draw stack.
    ''' </summary>
    Friend canopy_rebuildd(0) As Boolean
    Friend canopy_rebuild_count(0) As Integer
    Friend canopy_rebuild_area(0) As Single
    Friend canopy_rebuild_indexx(0) As Integer
    Friend canopy_shad_xy_drawstak_count As Integer = 0
    Friend canopy_shad_xy_drawstakk(1, 0) As Double

    Friend true_rebuild_count(0) As Integer
    Friend true_rebuild_indexx(0) As Integer
    Friend true_rebuildd(0) As Boolean
    Friend true_shad_xy_drawstak_count As Integer = 0
    Friend true_shad_xy_drawstakk(1, 0) As Double
    Friend true_rebuild_area(0) As Single

    Friend trace_rebuild_count(0) As Integer
    Friend trace_rebuild_index(0) As Integer
    Friend trace_rebuild(0) As Boolean
    Friend trace_shad_xy_drawstak_count As Integer = 0
    Friend trace_shad_xy_drawstakk(1, 0) As Double

    ''' <summary>
    ''' areas_pozz has bounds (20, 1, 0): 21 vertex slots, each with two coordinates, for each area
    ''' in the last dimension; areas_pozz_count holds how many vertices are in use.
    ''' </summary>
    Friend areas_pozz(20, 1, 0) As Double
    Friend areas_pozz_count(0) As Integer
    Friend areas_builtt(0) As Boolean
    Friend areas_centar(1, 0) As Double
    Friend areas_widdy(0) As Double
    Friend areas_hgtyy(0) As Double
    Friend areas_pix_widdy(0) As Integer
    Friend areas_pix_hgty(0) As Integer
    Friend areas_lowest_x(0) As Double
    Friend areas_highest_x(0) As Double
    Friend areas_lowest_y(0) As Double
    Friend areas_highest_y(0) As Double
    Friend areas_namea(0) As String
    ''' <summary>
    ''' Parallel arrays, one slot per area, all sized to one element at first; areas_countt is their
    ''' length.
    ''' </summary>
    Friend areas_statt(0) As Byte 'Now includes 10 = 'legal
    Friend areas_legall(0) As Short 'example: Short. 100 = Nofails.  0 = not legal. +1, = has a fail and is legal. -1 = Illegal due to a gofor.
    Friend areas_areakk(0) As Double
    Friend areas_perimm(0) As Double
    Friend areas_heightt(0) As Integer
    ''' <summary>
    ''' Starting at -1, below the first valid index 0, marks that no area and no vertex are current;
    ''' the same -1 start is used for points and houses.
    ''' </summary>
    Friend areas_current As Integer = -1
    Friend areas_vertice_current As Integer = -1
    Friend areas_countt As Integer = 0

    ''' <summary>
    ''' pt_pozz holds x and y in two rows, one column per point, with pt_count as the number in use.
    ''' </summary>
    Friend pt_pozz(1, 0) As Double
    Friend pt_namea(0) As String
    Friend pt_heighttt(0) As Integer
    Friend pt_current As Integer = -1
    Friend pt_count As Integer = 0

    Friend houses_namea(0) As String
    Friend houses_stat(0) As Byte
    Friend houses_legall(0) As Short 'example: Short. 100 = Nofails.  0 = not legal. +1, = has a fail and is legal. -1 = Illegal due to a gofor.
    Friend houses_areakk(0) As Double
    Friend houses_perim(0) As Double
    Friend houses_heightt(0) As Single
    Friend houses_current As Integer = -1
    Friend houses_vertice_current As Integer = -1
    Friend houses_count As Integer = 0
    Friend houses_lowest_x(0) As Double
    Friend houses_highest_x(0) As Double
    Friend houses_lowest_y(0) As Double
    Friend houses_highest_y(0) As Double
    Friend houses_widdy(0) As Double
    Friend houses_hgtyy(0) As Double
    Friend houses_pix_widdy(0) As Integer
    Friend houses_pix_hgty(0) As Integer

    ''' <summary>
    ''' The house vertex store has the same (20, 1, 0) shape as areas_pozz, so each house also has
    ''' 21 vertex slots.
    ''' </summary>
    Friend houses_pozz(20, 1, 0) As Double
    Friend houses_pozz_count(0) As Integer
    Friend houses_builtt(0) As Boolean
    Friend houses_centar(1, 0) As Double

    Friend ucircle_menua As Boolean = False
    Friend anim_menu As Boolean = False

    ''' <summary>
    ''' Shared drawing objects created once at start-up; code that changes their colour changes it
    ''' for every later user.
    ''' </summary>
    Friend nl As String = vbNewLine
    Friend gp_brush As New SolidBrush(Color.Green)
    Friend gp_pen As New Pen(Color.Green)

    ''' <summary>
    ''' Fonts are created once here and reused, rather than made each time text is drawn.
    ''' </summary>
    Friend pb_txt8 As New Font("Microsoft Sans Serif", 8) '.use for time point
    Friend pb_txt10 As New Font("Microsoft Sans Serif", 10)
    Friend pb_txt_n8 As New Font("arial narrow", 8)
    Friend pb_txt12 As New Font("Microsoft Sans Serif", 12)
    Friend pb_txt14 As New Font("Microsoft Sans Serif", 14)
    Friend pb_txt16 As New Font("Microsoft Sans Serif", 16) '.10.0
    Friend pb_txt18 As New Font("Microsoft Sans Serif", 18) '.please wait word.
    Friend pb_txt12bold As New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
    Friend pb_txt10bold As New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

    Friend hold_export_cadd_tab As Short = 0
    Friend hold_io_tab As Short = 0

    Friend lock_text As String = ""
    ''' <summary>
    ''' logi has upper bound 9 and so holds ten entries, with logi_count as the number in use;
    ''' export_command_list also holds ten.
    ''' </summary>
    Friend logi(9) As String
    Friend logi_count As Integer = 0

    ''' <summary>
    ''' A list selection is kept as start and end indexes, both -1 when nothing is selected.
    ''' </summary>
    Friend list_select_stat As Boolean = False
    Friend list_select_start As Integer = -1
    Friend list_select_end As Integer = -1
    Friend export_command_list(9) As String

    Friend jolak As String = ""

    Friend edit_changes_mada As Boolean = False

    ''' <summary>
    ''' A shared rectangle starting at zero size at the origin.
    ''' </summary>
    Friend gp_rect As New Rectangle(0, 0, 0, 0)

    ''' <summary>
    ''' ignore_dsp_map_edit_list starts True, so disp_screens does nothing until other code sets it
    ''' to False.
    ''' </summary>
    Friend esdisp As Boolean = True
    Friend ignore_dsp_map_edit_list As Boolean = True
    Friend ignore_dsp_map_screen As Boolean = True
    Friend ignore_dsp_list_screen As Boolean = True

    ''' <summary>
    ''' Both start at -1 and 0; glesut_ret_line_count is written by get_list_edit_screen_usertext as
    ''' a second result beside its return value.
    ''' </summary>
    Friend axom_strip_field_index As Integer = -1
    Friend glesut_ret_line_count As Integer = 0

    ''' <summary>
    ''' Four shared StringFormat objects; format_modable is the one get_list_edit_screen_usertext
    ''' changes, so its wrap setting depends on the last field it handled.
    ''' </summary>
    Friend format_centre As New StringFormat
    Friend format_left As New StringFormat
    Friend format_right As New StringFormat
    Friend format_modable As New StringFormat 'changes wrap depending on contents of cell!

    ''' <summary>
    ''' Grid cell colours: brushes for borders, backgrounds and text, and Color values for header
    ''' and field cells.
    ''' </summary>
    Friend cell_bdr_col As New SolidBrush(Color.Green)
    Friend cell_bg_col As New SolidBrush(Color.Green)
    Friend hdr_cell_bg_col As Color = Color.Green
    Friend lhdr_cell_bg_col As Color = Color.LightGreen
    Friend fld_scell_bg_col As Color = Color.Thistle
    Friend fld_cell_bg_col As Color = Color.LemonChiffon
    Friend fld_cell_bg_indx_col As Color = Color.LightBlue

    Friend cell_txt_col As New SolidBrush(Color.Black)
    Friend hdr_cell_txt_col As Color = Color.LightGreen
    Friend fld_cell_txt_col As Color = Color.Black

    Friend atext As String = ""
    Friend kate_unlokk As Boolean = False
    Friend kate_unlokk_p2 As Boolean = True
    Friend the_text_dump As String = ""

    ''' <summary>
    ''' A copy buffer with its own count, starting with one slot and a count of zero.
    ''' </summary>
    Friend copy_buff(0) As String
    Friend copy_buff_count As Integer = 0

    Friend grid_font_size_large As Boolean = False
    ''' <summary>
    ''' Mode defaults to 1; disp_screens redraws the map for any value of 0 or more.
    ''' </summary>
    Friend screen_modar As Short = 1 '0 = list, 1 = list & map, 2 = just map.
    Friend screen_2_mode_window1_width As Integer = -1
    Friend show_sun_symbol As Boolean = True
    Friend show_title As Boolean = False
    Friend show_scalebar As Boolean = True
    Friend anim_autoFNm As Boolean = True
    Friend anim_useMPL As Boolean = True
    Friend show_SUNtitle As Boolean = False
    Friend show_zoom_window As Boolean = True

    ''' <summary>
    ''' Two CAD layer text values, each paired with a Boolean for appending a date-time;
    ''' CAD_install_layerz starts at -2.
    ''' </summary>
    Friend lay_sing_text As String = ""
    Friend lay_app_text As String = ""
    Friend use_single_datetimea As Boolean = False
    Friend use_append_datetime As Boolean = False
    Friend CAD_install_layerz As Short = -2
    Friend CAD_use_mtext As Boolean = True
    Friend CAD_use_mcat As Boolean = True

    Friend hide_image As Boolean = False
    Friend work_map_status As Boolean = False
    Friend data_map_status As Boolean = False

    ''' <summary>
    ''' Change flags raised when data, settings or the map change; the map one tells the map to
    ''' redraw.
    ''' </summary>
    Friend changez_map As Boolean = False 'True = tell MAP1 something has changed and needs re-drawing.
    Friend changez_database As Boolean = False
    Friend changez_field_settings As Boolean = False

    Friend zoom_window As Boolean = False
    ''' <summary>
    ''' Both return codes start at -1, before any result is set.
    ''' </summary>
    Friend import_returnn As Short = -1
    Friend gp_return As Short = -1

    Friend accessed_map_screen As Boolean = False  'reset to false when switching to a NEW database file.
    Friend justdraw As Boolean = False

    Friend menu_yappi As Short = 2
    ''' <summary>
    ''' The blip_ arrays have upper bound 3 and so hold four blips, each with status, text and x and
    ''' y.
    ''' </summary>
    Friend blip_status(3) As Boolean
    Friend blip_text(3) As String
    Friend blip_x(3) As Double
    Friend blip_y(3) As Double

    Friend rotate_menu As Boolean = False

    ''' <summary>
    ''' The ucircle_ and uxcircle_ arrays have upper bound 1, so each keeps two circles.
    ''' </summary>
    Friend ucircle_pickedd(1) As Boolean
    Friend ucircle_diam(1) As Single
    Friend ucircle_x(1) As Double
    Friend ucircle_y(1) As Double

    Friend uxcircle_stat(1) As Boolean
    Friend uxcircle_x(1) As Double
    Friend uxcircle_y(1) As Double

    ''' <summary>
    ''' xya_plot_array has three rows and starts with one column; sxya_plot_array is fixed at two
    ''' rows by 2004 columns, indices 0 to 2003.
    ''' </summary>
    Friend xya_plot_array(2, 0) As Double
    Friend xya_plot_array_count As Integer = 0

    Friend sxya_plot_array(1, 2003) As Double
    Friend sxya_plot_array_count As Integer = 0

    Friend export_count As Integer = 0
    Friend export_data(0) As String

    ''' <summary>
    ''' Flags asking for each kind of shadow to be rebuilt; the canopy one also asks for tree data
    ''' to be reloaded.
    ''' </summary>
    Friend recalc_house_shadow As Boolean = False
    Friend recalc_trace_shadow As Boolean = False
    Friend recalc_true_shadow As Boolean = False
    Friend recalc_canopy_shadow_and_reload_tree_datar As Boolean = False
    Friend doing_3d_xy_drawstak As Boolean = False

    ''' <summary>
    ''' Rotation angle and scale multiplier each have a flag saying whether they are in use.
    ''' </summary>
    Friend mapsett_rot_angla As Single = 0
    Friend mapsett_rot_flag As Boolean = False
    Friend smult_val As Single = 0
    Friend smult_flagg As Boolean = False

    ''' <summary>
    ''' map_units_factor is set first, so the inverse on the next line sees 1000 and gets 1000 /
    ''' 1000 = 1; the inverse is only set here, so it must be recomputed if the factor changes.
    ''' </summary>
    Friend map_units_factor As Integer = 1000
    ''' <summary>
    ''' The division is done in Double and stored as Integer, so a factor of 3 would store 333 and
    ''' one above 2000 would store 0.
    ''' </summary>
    Friend map_units_factor_inverse As Integer = 1000 / map_units_factor


    ''' <summary>
    ''' Each map source keeps a path and a status flag; the DXF map has only a status here, and its
    ''' path is dxf_map_pathh.
    ''' </summary>
    Friend load_map_bitmap_path As String = ""
    Friend load_map_bitmap_statuss As Boolean = False
    Friend map_bitmap_path As String = ""
    Friend map_bitmap_status As Boolean = False
    'V1.1.8020
    Friend map_dxf_statas As Boolean = False

    Friend mdf_return_integer As Integer = 0

    ''' <summary>
    ''' error_desc has upper bound 10 and so holds eleven entries.
    ''' </summary>
    Friend error_desc(10) As String
    Friend system_work_path As String = ""
    Friend database_path As String = ""
    Friend dxf_map_pathh As String = "" 'fully qualified file path and file extension for dxf map file name.
    Friend temp_dxf_map_path As String = ""
    Friend dbase_loadDXFmap_path As String = ""
    Friend default_database_pathh As String = ""

    ''' <summary>
    ''' A shared PointF array starting with one point.
    ''' </summary>
    Friend gp_com(0) As PointF

    Friend dspar_pen As New Pen(Color.Gray, 1)

    Friend ignore_dxf_textt As Boolean = False
    Friend use_map_colour As Boolean = False

    ''' <summary>
    ''' The lip arrays form parallel tables with separate totals: text, codes and flags, the rz
    ''' stack and the xy stack.
    ''' </summary>
    Friend lipoo_text_total As Integer = 0
    Friend lipod_texti(0) As String

    Friend lipoo_total As Integer = 0
    Friend lipkode(0) As Byte
    Friend lipstat(0) As Boolean
    Friend liplayy(0) As Byte
    Friend lipodixx(0) As Integer
    Friend lipodizz(0) As Integer

    Friend lipod_rz_stak_total As Integer = 0
    Friend lipod_rz_stak_data(0) As Single
    Friend lipod_rz_stak_idd(0) As SByte

    Friend lipod_xy_stak_totall As Integer = 0
    Friend lipod_xy_stak(1, 0) As Double

    ''' <summary>
    ''' current_nlayers starts at -1 with no layer chosen; the nlayers_ arrays are parallel, one
    ''' slot per layer, with total_nlayers as their length.
    ''' </summary>
    Friend current_nlayers As Short = -1
    Friend total_nlayers As Short = 0
    Friend nlayers(0) As String
    Friend nlayers_stata(0) As Boolean
    Friend nlayers_cadcol(0) As Integer
    Friend nlayers_prgcol(0) As Integer

    ''' <summary>
    ''' Each unpack_ group is a set of parallel string arrays with its own count, filled as stored
    ''' data is unpacked.
    ''' </summary>
    Friend unpack_cb_count As Integer = 0
    Friend unpack_cb_data(0) As String
    Friend unpack_cb_parent(0) As String

    Friend unpack_data_count As Integer = 0
    Friend unpack_data_name(0) As String
    Friend unpack_data_data(0) As String

    ''' <summary>
    ''' Each xyz array has three rows, x, y and z, and one column per point; xyz_count is read by
    ''' get_list_edit_screen_usertext to label multi-point objects.
    ''' </summary>
    Friend xyz_pick_count As Integer = 0
    Friend xyz_pick_arrayy(2, 0) As Double '(xyz, arrayinstance)
    Friend xyz_gp_count As Integer = 0
    Friend xyz_gp_array(2, 0) As Double '(xyz, arrayinstance)
    Friend xyz_count As Integer = 0
    Friend xyz_array(2, 0) As Double '(xyz, arrayinstance)

    Friend unpack_gp_count As Integer = 0
    Friend unpack_gp_data(0) As String

    Friend unpack_combo_count As Integer = 0
    Friend unpack_combo_data(0) As String

    Friend unpack_cb_user_count As Integer = 0
    Friend unpack_cb_user_datar(0) As String
    Friend unpack_cb_user_parent(0) As String

    Friend unpack_listval_count As Integer = 0
    Friend unpack_listval(0) As String
    Friend unpack_listval_status As Integer = 0

    ''' <summary>
    ''' Current record, vertex and field all start at -1, meaning none is selected.
    ''' </summary>
    Friend last_bakup_index As Integer = -1
    Friend current_index As Integer = -1
    Friend current_vertex As Integer = -1
    Friend current_field As Integer = -1
    Friend cell_select_stat As Integer = -1

    'export arbor CAD script
    Friend export_arborcad_script_patha As String = ""
    Friend export_arborcad_dxf_patha As String = ""

    ''' <summary>
    ''' Edit box height in rows: 0 is one row, 1 is two rows, 2 is three rows.
    ''' </summary>
    Friend edit_field_size As Short = 0 '0 = row, 1 = 2 rows, 2 = 3 rows.

    ''' <summary>
    ''' A general data list with its own count, and checkbox controls stored beside the name of each
    ''' control's parent.
    ''' </summary>
    Friend data_count As Integer = 0
    Friend data(0) As String

    Friend cb_count As Integer = 0
    Friend cb_controll(0) As CheckBox
    Friend cb_control_parent(0) As String

    Friend fields_data_errors_countt As Integer = 0
    Friend fields_draw_errors_countt As Integer = 0

    Friend temp_fields_base As Integer = 0
    Friend temp_fields_count As Integer = 0

    ''' <summary>
    ''' Parallel arrays, one slot per field, with fields_count as their length;
    ''' get_list_edit_screen_usertext reads fields_userdata and fields_typea at the same index.
    ''' </summary>
    Friend fields_count As Integer = 0
    Friend fields_controldata1(0) As String
    Friend fields_controldata22(0) As String
    Friend fields_controldata33(0) As String
    Friend fields_controldata4(0) As String
    Friend fields_userdata(0) As String
    Friend fields_gridtitle(0) As String
    Friend fields_edittitle(0) As String
    Friend fields_name(0) As String
    Friend fields_grid_width(0) As Integer
    Friend fields_typea(0) As Short
    Friend fields_status(0) As Short
    Friend fields_soptions(0) As Short
    Friend fields_panel_line(0) As Boolean
    Friend fields_limit(0) As Boolean
    ''' <summary>
    ''' The field limits are Long, so the minimum and maximum can go beyond the Integer range.
    ''' </summary>
    Friend fields_min_limitt(0) As Long 'was Integer
    Friend fields_max_limit(0) As Long 'was Integer
    Friend fields_qpik_start(0) As Single
    Friend fields_qpik_inc(0) As Single

    ''' <summary>
    ''' fields_mandatory keeps two Boolean flags per field, in rows 0 and 1.
    ''' </summary>
    Friend fields_mandatory(1, 0) As Boolean
    Friend fields_data_error(0) As Short

    Friend fields_aux_option_1(0) As Short
    Friend fields_aux_option_2(0) As Short
    Friend fields_aux_option_1_data(0) As String
    Friend fields_aux_option_2_data(0) As String
    Friend fields_unitz(0) As Single
    ''' <summary>
    ''' Four layout rectangles per field: the control, two buttons and the title.
    ''' </summary>
    Friend fields_cont_rect(0) As Rectangle
    Friend fields_but_rect1(0) As Rectangle
    Friend fields_but_rect2(0) As Rectangle
    Friend fields_tit_rect(0) As Rectangle

    ''' <summary>
    ''' force_list and force_map are independent, so a caller can redraw the list, the map, both or
    ''' neither.
    ''' </summary>
    Friend Sub disp_screens(ByVal force_list As Boolean, ByVal force_map As Boolean)
        If ignore_dsp_map_edit_list = True Then Exit Sub 'if user is editing list or map edit (so don't update screens)

        If force_list = True Then Form1.dsp_list_screen()
        If force_map = True Then
            'v200-r1
            If screen_modar >= 0 Then
                ' Runs for any screen_modar of 0 or more, which covers all three mode values 0, 1
                ' and 2; only a negative mode skips it.
                Form1.disp_map_screen()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the display text for field feeld and sets glesut_ret_line_count as a second result,
    ''' so callers must read that count right after the call. It can also set NoWrap on the shared
    ''' format_modable.
    ''' </summary>
    Friend Function get_list_edit_screen_usertext(ByVal feeld As Integer, ByVal cnv_into_list As Boolean) As String
        ' Reset to 1 on every call, so types 100 and 106, and a blank type 108 field, report one
        ' line.
        glesut_ret_line_count = 1
        ' Starts from the stored user text; any type not tested below gets it back unchanged.
        get_list_edit_screen_usertext = fields_userdata(feeld)
        ' Type 100 ignores the stored text and reports an object label with the xyz_count value.
        If fields_typea(feeld) = 100 Then
            get_list_edit_screen_usertext = "S/Obj"
            ' With one point or none the label stays S/Obj. With more, fields_svr_mtypa picks the
            ' label, and values other than 1, 2 or 3 still leave S/Obj.
            If xyz_count > 1 Then
                If fields_svr_mtypa = 1 Then get_list_edit_screen_usertext = "M/Obj"
                If fields_svr_mtypa = 2 Then get_list_edit_screen_usertext = "Line"
                If fields_svr_mtypa = 3 Then get_list_edit_screen_usertext = "C/Lne"
            End If
            ' Example: xyz_count = 4 and fields_svr_mtypa = 2 give "Line (4)"; xyz_count = 1 gives
            ' "S/Obj (1)".
            get_list_edit_screen_usertext = get_list_edit_screen_usertext & " (" & xyz_count & ")"
            ' Only NoWrap is ever set here and never cleared, so for types not handled the flag
            ' stays as an earlier call left it.
            format_modable.FormatFlags = StringFormatFlags.NoWrap
        End If

        If fields_typea(feeld) = 106 Then format_modable.FormatFlags = StringFormatFlags.NoWrap

        If fields_typea(feeld) = 103 Then
            ' The comma-separated text is only converted when cnv_into_list is True; otherwise it
            ' is used as stored.
            If cnv_into_list = True Then get_list_edit_screen_usertext = conv_woop_into_1310(get_list_edit_screen_usertext, ",")
            format_modable.FormatFlags = StringFormatFlags.NoWrap
            ' The count is taken before force_to_3_lines rewrites the text, so it counts the full
            ' text. Example: text with 4 line breaks gives a count of 5.
            glesut_ret_line_count = count_cr(get_list_edit_screen_usertext) + 1 'V1.0
            get_list_edit_screen_usertext = force_to_3_lines(get_list_edit_screen_usertext) 'when edit box, NO wrap set to true!
        End If

        ' Type 108 runs the same steps as type 103 but does not touch format_modable.
        If fields_typea(feeld) = 108 Then
            If get_list_edit_screen_usertext <> "" Then 'allows userdata to be blank without the button disappearing - sort of mirroring that used by combo since clicking on the view button will bring the edit window.  No need to remove it from array.
                ' Conversion and line counting are skipped on blank text, so a blank field returns
                ' "" with a count of 1.
                If cnv_into_list = True Then get_list_edit_screen_usertext = conv_woop_into_1310(get_list_edit_screen_usertext, ",") 'on IO
                glesut_ret_line_count = count_cr(get_list_edit_screen_usertext) + 1 'V1.0
                get_list_edit_screen_usertext = force_to_3_lines(get_list_edit_screen_usertext)
            End If
        End If

    End Function

    ''' <summary>
    ''' Fills the combo with a blank entry and five metric units, then selects the entry whose
    ''' factor equals vala. Indexes 1 to 5 are the factors 0.001, 0.01, 0.1, 1 and 1000.
    ''' </summary>
    Friend Sub load_a_unit_cb(ByVal kav As ComboBox, ByVal vala As Decimal)

        kav.Items.Clear()
        kav.Items.Add("")
        kav.Items.Add("millimeters - (0.001)")
        kav.Items.Add("centimeters - (0.01)")
        kav.Items.Add("decimeters -  (0.1)")
        kav.Items.Add("meters -      (1)")
        kav.Items.Add("kilometers -  (1000)")
        ' Clearing the selection first lets the check at the end tell whether any factor matched.
        kav.SelectedIndex = -1

        ' Each test is separate, but vala can equal at most one factor, so at most one index is
        ' set.
        If vala = 0.001 Then kav.SelectedIndex = 1
        If vala = 0.01 Then kav.SelectedIndex = 2
        If vala = 0.1 Then kav.SelectedIndex = 3
        If vala = 1 Then kav.SelectedIndex = 4
        If vala = 1000 Then kav.SelectedIndex = 5
        ' With no match the value is written as the combo text. Example: vala = 0.5 shows "0.5",
        ' and vala = 0 shows "0", because the blank entry at index 0 is never chosen here.
        If kav.SelectedIndex = -1 Then kav.Text = vala 'V500-1 only done at the "read into userdata" level.
    End Sub

    ''' <summary>
    ''' Turns the combo's selected index back into the factor that load_a_unit_cb uses for that
    ''' index. It reads only SelectedIndex and not the typed text.
    ''' </summary>
    Friend Function unload_a_unit_cb(ByVal kav As ComboBox) As Decimal
        ' With no selection, typed text such as "0.5" from load_a_unit_cb is not read, so the
        ' result is 1.
        If kav.SelectedIndex = -1 Then
            unload_a_unit_cb = 1
        ElseIf kav.SelectedIndex = 0 Then
            unload_a_unit_cb = 1
        ElseIf kav.SelectedIndex = 1 Then
            unload_a_unit_cb = 0.001D
        ElseIf kav.SelectedIndex = 2 Then
            unload_a_unit_cb = 0.01D
        ElseIf kav.SelectedIndex = 3 Then
            unload_a_unit_cb = 0.1D
        ElseIf kav.SelectedIndex = 4 Then
            unload_a_unit_cb = 1
        ElseIf kav.SelectedIndex = 5 Then
            unload_a_unit_cb = 1000
        Else
            ' Any index above 5 falls through to 1, so every path returns a factor and none
            ' returns 0.
            unload_a_unit_cb = 1
        End If

    End Function


End Module 'MAIN_MOD
End Namespace
