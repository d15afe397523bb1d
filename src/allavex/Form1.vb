Imports System.Drawing.Drawing2D

Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Global Variables "

    Dim stretchimage_start_x As Single      'variables for stretch function
    Dim stretchimage_start_y As Single
    ''' <summary>
    ''' Kept in Double while the start points are Single. A Single carries only about seven
    ''' significant digits, which would round away detail in large map coordinates.
    ''' </summary>
    Dim stretchimage_truestart_mapx As Double    '   these are the exact coords
    Dim stretchimage_truestart_mapy As Double    '   confusingly comprised of combos of both pixels and map units
    Dim stretchimage_truestart_scalex As Single  '  tracks the scale to which the image was first modified
    Dim stretchimage_truestart_scaley As Single  '   ...as above.


    Dim pt_ok_for_shadowingg As Boolean          'PT is point, has this been reported and acted on?
    Dim area_ok_for_shadowingg As Boolean
    Dim house_ok_for_shadowing As Boolean
    Dim tree_ok_for_shadowing As Boolean

    Const le_lim As Short = 22      'line thickness limit for zoom levels.


    ''' <summary>
    ''' All four start at 0, not at the extremes of Double. A min/max scan that begins from them
    ''' keeps 0 inside the bounds unless they are reset first.
    ''' </summary>
    Dim lowest_pix_xx As Double
    Dim lowest_pix_y As Double
    Dim highest_pix_x As Double
    Dim highest_pix_y As Double

    Dim mouse_move_inc As Single            '   over zoom scroll increment
    Dim do_sub_map_first As Boolean
    Dim mouse_lock_true_x As Double         '   true map unit of the observers' cursor when mouse lock zoom is on.
    Dim mouse_lock_true_y As Double         '   true map unit of the observers' cursor when mouse lock zoom is on.
    Dim mouse_lock_true_z As Double         '   true map unit of the observers' cursor when mouse lock zoom is on.
    Dim event_x As Integer
    Dim event_y As Integer

    ''' <summary>
    ''' Rectangle.Empty until it is first laid out. Contains on a zero-size rectangle is always
    ''' False, so hit tests against it fail quietly until then.
    ''' </summary>
    Dim text_op_rect As Rectangle           '   in shadow image view, global var stopes the text operations flag's location
    Dim latlong_rect As Rectangle           '   in shadow image view, global var stopes the lat long textbox location

    '   used to send over the type of shadow (1 = hatches, 0 = trace) to the hatch drawing and lower areas. (means can combine the lowest areas.

    Dim doing_a_current_shadow_x As Double          ' trailing depth, drawn by df_itemtable layer's area shadow drawing procedure,
    Dim doing_a_current_shadow_y As Double          ' positions start of temp terrain shadowing from the previously drawn hills.
    ''' <summary>
    ''' Until first set, these Color fields are Color.Empty, whose alpha is 0. Anything drawn with
    ''' them is invisible.
    ''' </summary>
    Dim area_text_col As Color          '   last used area text color selector
    Dim area_line_col As Color          '   last used area line color selector
    Dim area_fill_col As Color          '   last used area fill color selector
    ''' <summary>
    ''' Stored as a Short, so nothing limits it to 0 to 255. When used as an alpha for
    ''' Color.FromArgb it must lie in that range, or the call throws an ArgumentException.
    ''' </summary>
    Dim area_fill_opa As Short          '   last used area opacity color selector


    '################################   GLOBALS RELATED TO THE DXF IMPORT   ################################
    Dim offx As Double
    Dim offy As Double

    Const snap_dia As Short = 12          'snap snap_dia and half for screen
    ''' <summary>
    ''' Must stay equal to snap_dia integer-divided by two (12 \ 2 = 6). Change both constants
    ''' together or the half-size box will no longer be centred on the snap point.
    ''' </summary>
    Const snap_dia_div_2 As Short = 6     'snap dia divided by two (and then floored)

    Dim row_line_master As Integer                      '   variable to store the current highlighted row information
    Dim clm_field_master As Integer                '   "        clm '"      clm variable to store the current highlighted clm information
    Dim selected_grid_column As Integer                 '   "        clm '"      clm variable to store the previous highlighted clm column information

    ''' <summary>
    ''' Setting a scroll bar's Value from code raises ValueChanged just as user scrolling does. This
    ''' flag lets the handler tell the two apart.
    ''' </summary>
    Dim avoid_scroll_bar_change As Boolean
    Dim list_scrn_row_hgt As Integer = 24
    Dim list_scrn_row_tot As Integer   '   var to count the total number of rows
    Dim list_scrn_clm_tot As Integer

    Dim frog As Integer 'frogs mandatory field counter.
    Dim afrog As Integer 'frogs OR field counter.

    ''' <summary>
    ''' Declared Friend, so code anywhere in the assembly can read and change these. Any of that
    ''' code may have changed the value before it is read here.
    ''' </summary>
    Friend temp_kate As String 'this is a  temp variable to find association
    Friend kate As String 'this is a  temp variable to find association
    Dim layindex As Integer

    Dim radial_measure As Boolean           '   flag which controls whether measurement tool should act as a radial measure or linear.

    ''' <summary>
    ''' A HatchBrush owns a GDI+ handle. Dispose the old brush before assigning a new one, or the
    ''' handle lives on until finalization.
    ''' </summary>
    Dim hatchBrush As HatchBrush

    Dim sizeoftext As Size         '   used for testing the size of text strings
    ''' <summary>
    ''' StringFormat is disposable, like the brush above. One instance can serve every centred
    ''' string instead of a new one being created for each draw.
    ''' </summary>
    Dim symbol_drawFormat_cent As StringFormat         '   used for testing the size of text strings
    ''' <summary>
    ''' Assigning SelectedIndex or Text from code raises the combo box's change events. A flag like
    ''' this lets the handler skip changes that code made rather than the user.
    ''' </summary>
    Dim ignore_cb_cb As Boolean             '   used to ignore trees combo box change event
    Dim ignore_Pcb_cb As Boolean
    Dim ignore_Hcb_cb As Boolean
    Dim hold_inc_modar As Boolean           '   used to hold temp the users inc_modar prefrence
    Dim inc_modar As Boolean                '   used to portray the users regard to either use only the most left character (true) as number of an increment,  (false) or the whole number.
    Dim tot_ents_drawn_count As Integer     '   number of entities (rows) drawn as count change_register context, when discovering if an import set of rows linked by file ID grouping is completly draw or not
    Dim ents_drawn_counta As Integer        '   number of entities (rows) drawn as count change_register context, when discovering if an import set of rows linked by file ID grouping is completly draw or not
    Dim ignore_udsp As Boolean              '   used to turn off updating upto date spatial information when the screen change depth event of the zoom tracker bar is on
    Dim snap_mode_user_preff As Boolean     '   used to set a preffered level of snap mode as set by the user.
    Dim snap_moda As Boolean            '   users preffered snap mode is stored here, when the much more selectable snap_mode flag is set false this frees up the users preff.
    Dim snap_mode_available As Boolean      '   variable tested against when waiting for the actual movement of the mouse to trigger backgorund quad patches
    Dim mouse_over_old_select As Integer      '   stores previous rows which have been placed under the mouse ( as it hovers across lines )
    Dim map_mode As Short                '   selects the users current map selection mode, short cuts map variable values used at the same time.
    Dim scroll_mode As Short             '   used to check wether program is scrolling or not.
    Dim scroll_start_x As Single
    Dim scroll_start_y As Single
    ''' <summary>
    ''' A Short caps the vertex index at 32767. A polygon with more vertices cannot be addressed
    ''' through this field.
    ''' </summary>
    Dim move_area_vertice_modw As Short             '   value used to store the vertex in a polygon relating to an area that is being moved.
    Dim move_house_vertice_modw As Short            '   "        value used to store the vertex in a polygon relating to a house that is being moved.

    Friend map_running As Boolean        '   global variable to say that the map is running (ie screenplot flag, yes)
    ''' <summary>
    ''' Storing a Single here rounds it to the nearest whole number, with halves going to the even
    ''' neighbour. For example, 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Dim hold_scroll_start_x As Integer      '   temporary store for scroll start x
    Dim hold_scroll_start_y As Integer      '   temporary store for scroll start y

    '########## Image Variables ###########
    Friend ss_image As Bitmap       '   Image file used to cache hatches and symbols when drawn the first time

    Dim zoom_targ_rect As Rectangle    '   temp storage of subsets of images for zooming in reasteration
    ''' <summary>
    ''' Rectangle is a structure, so assigning one of these copies it. Changing the copy leaves the
    ''' stored value as it was.
    ''' </summary>
    Dim zoom_sorse_rect As Rectangle    '   temp storage of subsets of images for zooming in reasteration


    ' for caching the results per tree, as the index on the map, where each tree row is drawn (treeplot) {but only when entire map has been requested}
    Dim BUILT_TREE_INDEX_FLAG As Boolean    '   states whether complete tree index built
    ''' <summary>
    ''' Nothing until it is dimensioned, so reading an element before the index is built throws a
    ''' NullReferenceException. BUILT_TREE_INDEX_FLAG starts False, so check it before touching the
    ''' array.
    ''' </summary>
    Dim BUILT_TREE_INDEX() As Integer      '   array for the entire table.
    Dim BUILT_TREE_INDEX_COUNT As Integer      '   counter which is not actually referal to a row but rather each run through (for speed)

#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
End Namespace
