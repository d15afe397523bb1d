Option Strict Off
Option Explicit On

Imports System.IO

Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dxf_form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent creates every control field above. Until it returns they are Nothing, so
    ''' nothing may use them earlier in construction.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form release its window and controls even if disposing the
        ' component list throws.
        Try
            ' disposing is False when called from the finalizer, where other managed objects must
            ' not be touched. AndAlso skips the call when no component container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents alert_lab As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents OpenDXFMapFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dxf_map_layer_menu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RemoveLayerEntitiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ConvertPolylinesIntoCirclesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportMapAsDXFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button6 As System.Windows.Forms.Button

    Dim dxf_mod_moda As Short = -1
    Dim conversion_overflow As Integer = 0
    Dim conversion_type As Short = 0
    Dim easting As Double
    Dim northing As Double
    Dim easting2 As Double
    Dim northing2 As Double

    Dim q_gra As Graphics  '' The quick draw graphics oject - dispose of when not wanted.
    Dim q_bit As Bitmap    '' The quick draw bitmap 
    Dim c_gra As Graphics  '' The constant draw graphics oject - dispose of when not wanted.
    Dim c_bit As Bitmap    '' The contant draw bitmap

    Dim abort_dxf_conv As Boolean = False  '' Detect when import/convert halted - only meaningful when done_dxf_convert already set.

    '' Handle block scores in dxf conversion
    Dim blocki_active As Boolean = False  '' Is a block currently being processed.
    Dim block_idd As Short  '' Held the ID of the current block till it reaches it is placed in an array.
    Dim block_id_xx_dps As Double = 0, block_id_y_dps As Double = 0, block_id_z_dps As Double = 0  '' Holds offset values in decimal points
    ''' <summary>
    ''' VB upper bounds are inclusive, so this buffer holds 2 by 21 = 42 strings, not 1 by 20.
    ''' </summary>
    Dim doing_codes(1, 20) As String  '' The (im)port count buffer. Keeps track of the last entries incase of a file stitching problem.
    Dim doing_codes_count As Integer  ''  Number of items in the above buffer.
    Dim doing_count As Integer        '' Counter for dxf importing.
    ''''''''

    Dim cur_target As Short  '' Dxf - Current map target - either annot or maps batch or singular.
    Dim cur_layerr As Short  ''  | SHX - current layer value.
    Dim cur_colour As Short  ''  | SHX current colour value.
    Dim cur_linetype As String   ''  | SHX current linetype.
    Dim cur_linetypescalee As Single  ''  | SHX current line type scale value.

    Dim ig_mapar As Boolean = True

    '' DXF
    Dim boun_box As Boolean = False, boun_boxx_dspit As Boolean = False, boun_boxx_markit As Boolean = False  '' Marks whether or not different text can be displayed within the schedule box offset.
    ''' <summary>
    ''' All four are Double through the shared As clause and start at 0.
    ''' </summary>
    Dim boun_box_x1, boun_box_x2, boun_box_y1, boun_box_y2 As Double  ''' Marks the top left of the info box + height and width.

    Dim removed_small_arcs As Integer, removed_small_circles As Integer, removed_small_length_lines As Integer, removed_small_length_plines As Integer  '' counters for deleted enties.
    ''' <summary>
    ''' The trailing As Integer also types ellipse_extrusion_reject_count. In a VB Dim list, a name
    ''' without its own As clause takes the type of the next As clause.
    ''' </summary>
    Dim removed_small_length_psegs As Integer, removed_zero_length_lines As Integer, ellipse_extrusion_reject_count, ellipse_extrusion_convert_count As Integer
    Dim solid_extrusion_reject_count As Integer, solid_extrusion_convert_count As Integer, arc_extrusion_reject_count As Integer, arc_extrusion_convert_count As Integer
    Dim arc_explode_scale_mismatch_count As Integer
    Dim shp_output_entity_countt As Integer  '' The number of entities parsed into the ASCII shp file.
    Dim doing_shp_reduce As Boolean, doing_shp_reduce_countt As Integer, doing_shp_reduce_count_reset As Integer
    Dim extract_it As Boolean = False, extract_x1, extract_x2, extract_y1, extract_y2 As Double

    Dim mapa_changes As Boolean = False  '' The occurence of important map changes.

    Dim loaded_dxf_pathh As String = ""  '' Holds the full address of the loaded DXF file.
    Dim loaded_shp_path As String = ""  '' Holds the name of the loaded (binary) shape file.

    Dim read_b1, read_b2, read_b3, read_b4, read_b5, read_b6, read_b7, read_b8 As Byte  '' byte store for input file

    ''' <summary>
    ''' Inclusive bounds make this start as 2 by 1, one column of two values, so its length is 2
    ''' while pt_arra_count is still 0.
    ''' </summary>
    Dim pt_arra_count As Integer = 0, pt_arra(1, 0) As Double
    ''' <summary>
    ''' Both arrays start with one element at index 0 while pti_arra_count is 0.
    ''' </summary>
    Dim pti_arra_count As Integer = 0, pti_arra(0) As Integer, pti_arra_counts(0) As Integer

    ''' <summary>
    ''' In the shapefile main header, file code and file length are big-endian while version and
    ''' shape type are little-endian. File length counts 16-bit words, so 1000 means 2000 bytes.
    ''' </summary>
    Dim shp_file_code, shp_file_size, shp_file_version, shp_file_type As Integer
    Dim shp_file_bb_xmin, shp_file_bb_ymin, shp_file_bb_xmax, shp_file_bb_ymax As Double
    Dim shp_file_bb_zmin, shp_file_bb_zmax, shp_file_bb_mmin, shp_file_bb_mmax As Double
    ''' <summary>
    ''' Record number and content length are big-endian and content length is in 16-bit words. Shape
    ''' type, part and point counts are little-endian.
    ''' </summary>
    Dim shp_rec_numb, shp_rec_clen, shp_rec_shptyp, shp_rec_numparts, shp_rec_numpoints As Integer
    Dim shp_rec_bb_xmin, shp_rec_bb_ymin, shp_rec_bb_xmax, shp_rec_bb_ymax As Double

    ''' <summary>
    ''' Sizes match the digits in the names: 8, 16, 32 and 64 bits.
    ''' </summary>
    Dim i8 As Byte  '' For byte conversion.
    Dim i16 As Short  '' for short conversions
    Dim i32 As Integer '' for int
    Dim d64 As Double '' for double
    ''' <summary>
    ''' BinaryReader reads multi-byte values as little-endian only, so big-endian shapefile fields
    ''' need their bytes reordered.
    ''' </summary>
    Dim br As System.IO.BinaryReader

    ''' <summary>
    ''' Only x1_text gets an initial value. x1 to z2 are Doubles starting at 0 and load_map_stata
    ''' starts False.
    ''' </summary>
    Dim x1_text As String = "", x1, x2, y1, y2, z1, z2 As Double, load_map_stata As Boolean '' Load_map_state helps to syncronise this form and the main map loading routine.
    Dim ig_konts As Boolean = True
    Dim ig_dlaya As Boolean = True
    ''' <summary>
    ''' The bounds 2 and 0 are inclusive, so this starts as 3 by 1.
    ''' </summary>
    Dim lipoka(2, 0) As Short
#Region "flags"
    ''' <summary>
    ''' xti and bti are Strings. Every flag after them is Boolean and starts False.
    ''' </summary>
    Dim xti, bti As String, xti_flag, x1_flag, x2_flag, y1_flag, y2_flag, z1_flag, z2_flag, x1_textflag As Boolean
    Dim az1, az2, az3, az4 As Double, az1_flag, az2_flaga, az3_flag, az4_flag, bt_flag As Boolean
#End Region

End Class
End Namespace
