Namespace allavex
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cms_list = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteAboveToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.PasteBelowToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DisableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarkSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.MarkAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.UnMarkAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.list_pana = New System.Windows.Forms.Panel()
        Me.lpb = New System.Windows.Forms.PictureBox()
        Me.hsb = New System.Windows.Forms.HScrollBar()
        Me.vsb = New System.Windows.Forms.VScrollBar()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.map_pana = New System.Windows.Forms.Panel()
        Me.in_out_pana = New System.Windows.Forms.Panel()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.mpb = New System.Windows.Forms.PictureBox()
        Me.sb_lab = New System.Windows.Forms.Label()
        Me.sidebar_pana = New System.Windows.Forms.Panel()
        Me.opu_tb = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.mbar_tima = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tdate2_lab = New System.Windows.Forms.Label()
        Me.local_lab = New System.Windows.Forms.Label()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.solar_lab = New System.Windows.Forms.Label()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.menu_pana = New System.Windows.Forms.Panel()
        Me.Button59 = New System.Windows.Forms.Button()
        Me.Button58 = New System.Windows.Forms.Button()
        Me.mbar_pt = New System.Windows.Forms.Panel()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.Button53 = New System.Windows.Forms.Button()
        Me.Button54 = New System.Windows.Forms.Button()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.PTtally_lab = New System.Windows.Forms.Label()
        Me.PTcb_mode = New System.Windows.Forms.ComboBox()
        Me.Button55 = New System.Windows.Forms.Button()
        Me.Button56 = New System.Windows.Forms.Button()
        Me.mbar_house = New System.Windows.Forms.Panel()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Htally_lab = New System.Windows.Forms.Label()
        Me.Hcb_mode = New System.Windows.Forms.ComboBox()
        Me.Button49 = New System.Windows.Forms.Button()
        Me.Button50 = New System.Windows.Forms.Button()
        Me.mbar_anim = New System.Windows.Forms.Panel()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.iv_combo = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.mbar_area = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Ptally_lab = New System.Windows.Forms.Label()
        Me.Pcb_mode = New System.Windows.Forms.ComboBox()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.mbar_rotate = New System.Windows.Forms.Panel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.rot_nu = New System.Windows.Forms.NumericUpDown()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.map_info_lab = New System.Windows.Forms.Label()
        Me.mbar_cancel = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.mbar_circs = New System.Windows.Forms.Panel()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.c1_pik_but = New System.Windows.Forms.Button()
        Me.c1_val_but = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c2_pik_but = New System.Windows.Forms.Button()
        Me.c2_val_but = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.mbar_multi2 = New System.Windows.Forms.Panel()
        Me.vert_lab = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.map_ml_fin_but = New System.Windows.Forms.Button()
        Me.map_ml_canc_but = New System.Windows.Forms.Button()
        Me.mbar_multi1 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.mbar_select = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.tally_lab = New System.Windows.Forms.Label()
        Me.cb_mode = New System.Windows.Forms.ComboBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.lockzoom_but = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Button57 = New System.Windows.Forms.Button()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.main_3_pana = New System.Windows.Forms.Panel()
        Me.main_2_pana = New System.Windows.Forms.Panel()
        Me.header_pana = New System.Windows.Forms.Panel()
        Me.note_but = New System.Windows.Forms.Button()
        Me.wb_slider = New System.Windows.Forms.Panel()
        Me.uC_but = New System.Windows.Forms.Button()
        Me.uH_but = New System.Windows.Forms.Button()
        Me.scr_1_e_but = New System.Windows.Forms.Button()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.tdate_lab = New System.Windows.Forms.Label()
        Me.scr_mult_but = New System.Windows.Forms.Button()
        Me.scr_map_but = New System.Windows.Forms.Button()
        Me.scr_list_but = New System.Windows.Forms.Button()
        Me.tbox_but = New System.Windows.Forms.Button()
        Me.ms_but = New System.Windows.Forms.Button()
        Me.io_but = New System.Windows.Forms.Button()
        Me.main_pana = New System.Windows.Forms.Panel()
        Me.mp2_split = New System.Windows.Forms.Splitter()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.snapmode_lab = New System.Windows.Forms.Label()
        Me.cms_map = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZoomObjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RasterMapImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnimationMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.PickAndZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MeasureBetween2PointsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyMapScreenToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMapScreenToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.AdvancedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepositionAllTreesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.RepositionDXFMapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.status_path_lab = New System.Windows.Forms.Label()
        Me.err_stat_lab = New System.Windows.Forms.Label()
        Me.batt_lab = New System.Windows.Forms.Label()
        Me.status_total_lab = New System.Windows.Forms.Label()
        Me.cms_clm_list = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EraseColumnContentsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.EnterTextToColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyColumnToColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator49 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExtractNumberFromTextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.MathOperationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultiplyAllValuesByNumberToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DivideAllValuesByNumberToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddAllValluesWithNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubtractAllValuesWithNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextFormattingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvertToUpperCaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvertToLowerCaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ModifyColumnContentsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveMandatoryErrorCheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_setts = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GridFontSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SmallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LargeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ModifyTemplateFieldsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FieldFunctionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FieldSettingsHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReloadDefaultFieldSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveFieldSettingsAsDefaultSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveFieldSettingsToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.LoadFieldSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportFieldSettingsFromDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.ResetFieldsToDefaultSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetFieldOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.ModifyXYZValuesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultiplyAllXYZValuesBy1000ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.DivideAllXYZValuesBy1000ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.YouToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.axon_strip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.shad_strip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.January21stNoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.February21stNoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.March21stNoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.April21stNoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.May21stNoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.June21stNoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.July21stNoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.August21stNoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.September21stNoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.October21stNoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.November21stNoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.December21stNoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_poly = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RePlotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteAreaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator55 = New System.Windows.Forms.ToolStripSeparator()
        Me.cms_add_area_vertex = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_del_area_vertex = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_tree_Rclick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cms_replot_s_vertice = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_delete_s_vertice = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_add_vertice = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator54 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteTreeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.DisableEnableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_polyadd_Rclicka = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_treeplot_Rclicka = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_list_func = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem38 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteAllRowsUsingXYLinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_house = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator47 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator()
        Me.cms_del_house_vertex = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_add_house_vertex = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_image = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem32 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HiseShowImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem33 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_pt = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ReplotToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem35 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem36 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator52 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem37 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator53 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem39 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2.SuspendLayout()
        Me.cms_list.SuspendLayout()
        Me.list_pana.SuspendLayout()
        CType(Me.lpb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.map_pana.SuspendLayout()
        Me.in_out_pana.SuspendLayout()
        CType(Me.mpb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sidebar_pana.SuspendLayout()
        Me.mbar_tima.SuspendLayout()
        Me.menu_pana.SuspendLayout()
        Me.mbar_pt.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.mbar_house.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.mbar_anim.SuspendLayout()
        Me.mbar_area.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.mbar_rotate.SuspendLayout()
        CType(Me.rot_nu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mbar_cancel.SuspendLayout()
        Me.mbar_circs.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.mbar_multi2.SuspendLayout()
        Me.mbar_multi1.SuspendLayout()
        Me.mbar_select.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.main_3_pana.SuspendLayout()
        Me.main_2_pana.SuspendLayout()
        Me.header_pana.SuspendLayout()
        Me.wb_slider.SuspendLayout()
        Me.main_pana.SuspendLayout()
        Me.cms_map.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.cms_clm_list.SuspendLayout()
        Me.cms_setts.SuspendLayout()
        Me.axon_strip.SuspendLayout()
        Me.shad_strip.SuspendLayout()
        Me.cms_poly.SuspendLayout()
        Me.cms_tree_Rclick.SuspendLayout()
        Me.cms_polyadd_Rclicka.SuspendLayout()
        Me.cms_treeplot_Rclicka.SuspendLayout()
        Me.cms_list_func.SuspendLayout()
        Me.cms_house.SuspendLayout()
        Me.cms_image.SuspendLayout()
        Me.cms_pt.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Button35)
        Me.Panel2.Controls.Add(Me.Button27)
        Me.Panel2.Controls.Add(Me.Button16)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(460, 40)
        Me.Panel2.TabIndex = 2
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(7, 4)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(18, 31)
        Me.Label27.TabIndex = 45
        Me.Label27.Text = "?"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(380, 5)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 30)
        Me.Label19.TabIndex = 54
        Me.Label19.Text = "Functions ..."
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(289, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 30)
        Me.Label7.TabIndex = 53
        Me.Label7.Text = "Row ..."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(191, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 30)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "Column ..."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button35
        '
        Me.Button35.BackColor = System.Drawing.Color.White
        Me.Button35.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button35.Image = My.Resources.Resources.new_copyadd_data
        Me.Button35.Location = New System.Drawing.Point(150, 2)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(35, 35)
        Me.Button35.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.Button35, "Copy current object and create new entry")
        Me.Button35.UseVisualStyleBackColor = False
        '
        'Button27
        '
        Me.Button27.BackColor = System.Drawing.Color.White
        Me.Button27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button27.Image = My.Resources.Resources.new_zoom_obj
        Me.Button27.Location = New System.Drawing.Point(31, 2)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(35, 35)
        Me.Button27.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Button27, "Zoom current map object")
        Me.Button27.UseVisualStyleBackColor = False
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.Color.White
        Me.Button16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button16.Image = My.Resources.Resources.new_pick_obj2
        Me.Button16.Location = New System.Drawing.Point(70, 2)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(35, 35)
        Me.Button16.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Button16, "Pick map location")
        Me.Button16.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.White
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = My.Resources.Resources.new_add_data
        Me.Button1.Location = New System.Drawing.Point(110, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(35, 35)
        Me.Button1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Button1, "Add a new entry")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'cms_list
        '
        Me.cms_list.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_list.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditWindowToolStripMenuItem, Me.ToolStripSeparator31, Me.CopyToolStripMenuItem, Me.CutToolStripMenuItem, Me.ToolStripSeparator6, Me.PasteToolStripMenuItem, Me.ToolStripSeparator1, Me.TestToolStripMenuItem, Me.ToolStripSeparator2, Me.DisableToolStripMenuItem, Me.MarkToolStripMenuItem, Me.StatusToolStripMenuItem})
        Me.cms_list.Name = "cms_list"
        Me.cms_list.ShowImageMargin = False
        Me.cms_list.Size = New System.Drawing.Size(226, 268)
        '
        'EditWindowToolStripMenuItem
        '
        Me.EditWindowToolStripMenuItem.Name = "EditWindowToolStripMenuItem"
        Me.EditWindowToolStripMenuItem.Size = New System.Drawing.Size(225, 30)
        Me.EditWindowToolStripMenuItem.Text = "Edit Window"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(222, 6)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(225, 30)
        Me.CopyToolStripMenuItem.Text = "Copy row(s)"
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(225, 30)
        Me.CutToolStripMenuItem.Text = "Cut Row(s)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(222, 6)
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PasteAboveToolStripMenuItem1, Me.ToolStripSeparator8, Me.ReplaceToolStripMenuItem, Me.ToolStripSeparator17, Me.PasteBelowToolStripMenuItem1})
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(225, 30)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'PasteAboveToolStripMenuItem1
        '
        Me.PasteAboveToolStripMenuItem1.Name = "PasteAboveToolStripMenuItem1"
        Me.PasteAboveToolStripMenuItem1.Size = New System.Drawing.Size(186, 30)
        Me.PasteAboveToolStripMenuItem1.Text = "Paste Above"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(183, 6)
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(186, 30)
        Me.ReplaceToolStripMenuItem.Text = "Replace"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(183, 6)
        '
        'PasteBelowToolStripMenuItem1
        '
        Me.PasteBelowToolStripMenuItem1.Name = "PasteBelowToolStripMenuItem1"
        Me.PasteBelowToolStripMenuItem1.Size = New System.Drawing.Size(186, 30)
        Me.PasteBelowToolStripMenuItem1.Text = "Paste Below"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(222, 6)
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(225, 30)
        Me.TestToolStripMenuItem.Text = "Delete Row(s)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(222, 6)
        '
        'DisableToolStripMenuItem
        '
        Me.DisableToolStripMenuItem.Name = "DisableToolStripMenuItem"
        Me.DisableToolStripMenuItem.Size = New System.Drawing.Size(225, 30)
        Me.DisableToolStripMenuItem.Text = "Disable/Enable Row"
        '
        'MarkToolStripMenuItem
        '
        Me.MarkToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MarkSelectedToolStripMenuItem, Me.ToolStripSeparator18, Me.MarkAllToolStripMenuItem, Me.ToolStripSeparator19, Me.UnMarkAllToolStripMenuItem})
        Me.MarkToolStripMenuItem.Name = "MarkToolStripMenuItem"
        Me.MarkToolStripMenuItem.Size = New System.Drawing.Size(225, 30)
        Me.MarkToolStripMenuItem.Text = "Mark Row"
        '
        'MarkSelectedToolStripMenuItem
        '
        Me.MarkSelectedToolStripMenuItem.Name = "MarkSelectedToolStripMenuItem"
        Me.MarkSelectedToolStripMenuItem.Size = New System.Drawing.Size(203, 30)
        Me.MarkSelectedToolStripMenuItem.Text = "Mark Selected"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(200, 6)
        '
        'MarkAllToolStripMenuItem
        '
        Me.MarkAllToolStripMenuItem.Name = "MarkAllToolStripMenuItem"
        Me.MarkAllToolStripMenuItem.Size = New System.Drawing.Size(203, 30)
        Me.MarkAllToolStripMenuItem.Text = "Mark All"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(200, 6)
        '
        'UnMarkAllToolStripMenuItem
        '
        Me.UnMarkAllToolStripMenuItem.Name = "UnMarkAllToolStripMenuItem"
        Me.UnMarkAllToolStripMenuItem.Size = New System.Drawing.Size(203, 30)
        Me.UnMarkAllToolStripMenuItem.Text = "UnMark All"
        '
        'StatusToolStripMenuItem
        '
        Me.StatusToolStripMenuItem.Name = "StatusToolStripMenuItem"
        Me.StatusToolStripMenuItem.Size = New System.Drawing.Size(225, 30)
        Me.StatusToolStripMenuItem.Text = "Error Status"
        '
        'list_pana
        '
        Me.list_pana.BackColor = System.Drawing.Color.Wheat
        Me.list_pana.Controls.Add(Me.lpb)
        Me.list_pana.Controls.Add(Me.hsb)
        Me.list_pana.Controls.Add(Me.vsb)
        Me.list_pana.Controls.Add(Me.Panel2)
        Me.list_pana.Dock = System.Windows.Forms.DockStyle.Fill
        Me.list_pana.Location = New System.Drawing.Point(0, 0)
        Me.list_pana.Name = "list_pana"
        Me.list_pana.Size = New System.Drawing.Size(460, 595)
        Me.list_pana.TabIndex = 2
        '
        'lpb
        '
        Me.lpb.BackColor = System.Drawing.Color.White
        Me.lpb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lpb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lpb.Location = New System.Drawing.Point(0, 40)
        Me.lpb.Name = "lpb"
        Me.lpb.Size = New System.Drawing.Size(435, 530)
        Me.lpb.TabIndex = 3
        Me.lpb.TabStop = False
        '
        'hsb
        '
        Me.hsb.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.hsb.Location = New System.Drawing.Point(0, 570)
        Me.hsb.Name = "hsb"
        Me.hsb.Size = New System.Drawing.Size(435, 25)
        Me.hsb.TabIndex = 5
        '
        'vsb
        '
        Me.vsb.Dock = System.Windows.Forms.DockStyle.Right
        Me.vsb.LargeChange = 5000
        Me.vsb.Location = New System.Drawing.Point(435, 40)
        Me.vsb.Maximum = 100000
        Me.vsb.Name = "vsb"
        Me.vsb.Size = New System.Drawing.Size(25, 555)
        Me.vsb.SmallChange = 500
        Me.vsb.TabIndex = 4
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'map_pana
        '
        Me.map_pana.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.map_pana.Controls.Add(Me.in_out_pana)
        Me.map_pana.Controls.Add(Me.mpb)
        Me.map_pana.Controls.Add(Me.sb_lab)
        Me.map_pana.Controls.Add(Me.sidebar_pana)
        Me.map_pana.Controls.Add(Me.menu_pana)
        Me.map_pana.Dock = System.Windows.Forms.DockStyle.Fill
        Me.map_pana.Location = New System.Drawing.Point(0, 0)
        Me.map_pana.Name = "map_pana"
        Me.map_pana.Size = New System.Drawing.Size(864, 595)
        Me.map_pana.TabIndex = 5
        '
        'in_out_pana
        '
        Me.in_out_pana.BackColor = System.Drawing.Color.WhiteSmoke
        Me.in_out_pana.Controls.Add(Me.Button14)
        Me.in_out_pana.Controls.Add(Me.Button15)
        Me.in_out_pana.Location = New System.Drawing.Point(84, 354)
        Me.in_out_pana.Name = "in_out_pana"
        Me.in_out_pana.Size = New System.Drawing.Size(118, 52)
        Me.in_out_pana.TabIndex = 23
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.Silver
        Me.Button14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.Location = New System.Drawing.Point(4, 5)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(52, 42)
        Me.Button14.TabIndex = 8
        Me.Button14.Text = "IN"
        Me.Button14.UseVisualStyleBackColor = False
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.Silver
        Me.Button15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.Location = New System.Drawing.Point(62, 5)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(52, 42)
        Me.Button15.TabIndex = 9
        Me.Button15.Text = "OUT"
        Me.Button15.UseVisualStyleBackColor = False
        '
        'mpb
        '
        Me.mpb.BackColor = System.Drawing.Color.White
        Me.mpb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mpb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mpb.Location = New System.Drawing.Point(0, 324)
        Me.mpb.Name = "mpb"
        Me.mpb.Size = New System.Drawing.Size(673, 271)
        Me.mpb.TabIndex = 3
        Me.mpb.TabStop = False
        '
        'sb_lab
        '
        Me.sb_lab.BackColor = System.Drawing.Color.WhiteSmoke
        Me.sb_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sb_lab.Dock = System.Windows.Forms.DockStyle.Right
        Me.sb_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sb_lab.Location = New System.Drawing.Point(673, 324)
        Me.sb_lab.Name = "sb_lab"
        Me.sb_lab.Size = New System.Drawing.Size(18, 271)
        Me.sb_lab.TabIndex = 78
        Me.sb_lab.Text = "<"
        Me.sb_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sidebar_pana
        '
        Me.sidebar_pana.BackColor = System.Drawing.Color.WhiteSmoke
        Me.sidebar_pana.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sidebar_pana.Controls.Add(Me.opu_tb)
        Me.sidebar_pana.Controls.Add(Me.Label18)
        Me.sidebar_pana.Controls.Add(Me.Label6)
        Me.sidebar_pana.Controls.Add(Me.mbar_tima)
        Me.sidebar_pana.Dock = System.Windows.Forms.DockStyle.Right
        Me.sidebar_pana.Location = New System.Drawing.Point(691, 324)
        Me.sidebar_pana.Name = "sidebar_pana"
        Me.sidebar_pana.Size = New System.Drawing.Size(173, 271)
        Me.sidebar_pana.TabIndex = 27
        '
        'opu_tb
        '
        Me.opu_tb.BackColor = System.Drawing.Color.WhiteSmoke
        Me.opu_tb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.opu_tb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.opu_tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opu_tb.Location = New System.Drawing.Point(0, 20)
        Me.opu_tb.MaxLength = 3000
        Me.opu_tb.Multiline = True
        Me.opu_tb.Name = "opu_tb"
        Me.opu_tb.ReadOnly = True
        Me.opu_tb.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.opu_tb.Size = New System.Drawing.Size(171, 39)
        Me.opu_tb.TabIndex = 29
        Me.opu_tb.WordWrap = False
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(154, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(18, 20)
        Me.Label18.TabIndex = 77
        Me.Label18.Text = "X"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.LightGray
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(171, 20)
        Me.Label6.TabIndex = 76
        Me.Label6.Text = "STATISTICS"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mbar_tima
        '
        Me.mbar_tima.BackColor = System.Drawing.Color.WhiteSmoke
        Me.mbar_tima.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mbar_tima.Controls.Add(Me.Label13)
        Me.mbar_tima.Controls.Add(Me.Label12)
        Me.mbar_tima.Controls.Add(Me.tdate2_lab)
        Me.mbar_tima.Controls.Add(Me.local_lab)
        Me.mbar_tima.Controls.Add(Me.Button36)
        Me.mbar_tima.Controls.Add(Me.Button28)
        Me.mbar_tima.Controls.Add(Me.Button25)
        Me.mbar_tima.Controls.Add(Me.solar_lab)
        Me.mbar_tima.Controls.Add(Me.Button23)
        Me.mbar_tima.Controls.Add(Me.Button21)
        Me.mbar_tima.Controls.Add(Me.Button19)
        Me.mbar_tima.Controls.Add(Me.Button22)
        Me.mbar_tima.Controls.Add(Me.Button24)
        Me.mbar_tima.Controls.Add(Me.Button12)
        Me.mbar_tima.Controls.Add(Me.Button11)
        Me.mbar_tima.Controls.Add(Me.Button13)
        Me.mbar_tima.Controls.Add(Me.Label17)
        Me.mbar_tima.Controls.Add(Me.Label15)
        Me.mbar_tima.Controls.Add(Me.Label16)
        Me.mbar_tima.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.mbar_tima.Location = New System.Drawing.Point(0, 59)
        Me.mbar_tima.Name = "mbar_tima"
        Me.mbar_tima.Size = New System.Drawing.Size(171, 210)
        Me.mbar_tima.TabIndex = 28
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(-1, 66)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(27, 21)
        Me.Label13.TabIndex = 76
        Me.Label13.Text = "Min"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.LightGray
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(169, 21)
        Me.Label12.TabIndex = 75
        Me.Label12.Text = "DATE/TIME"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tdate2_lab
        '
        Me.tdate2_lab.BackColor = System.Drawing.Color.White
        Me.tdate2_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tdate2_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tdate2_lab.Location = New System.Drawing.Point(2, 21)
        Me.tdate2_lab.Name = "tdate2_lab"
        Me.tdate2_lab.Size = New System.Drawing.Size(165, 20)
        Me.tdate2_lab.TabIndex = 72
        Me.tdate2_lab.Text = "Min"
        Me.tdate2_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.tdate2_lab, "Date/time of shadow generation")
        '
        'local_lab
        '
        Me.local_lab.BackColor = System.Drawing.Color.WhiteSmoke
        Me.local_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.local_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.local_lab.Location = New System.Drawing.Point(39, 41)
        Me.local_lab.Name = "local_lab"
        Me.local_lab.Size = New System.Drawing.Size(64, 18)
        Me.local_lab.TabIndex = 73
        Me.local_lab.Text = "Local"
        Me.local_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button36
        '
        Me.Button36.BackColor = System.Drawing.Color.Silver
        Me.Button36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button36.Location = New System.Drawing.Point(4, 186)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(162, 23)
        Me.Button36.TabIndex = 71
        Me.Button36.Text = "Select 21st Month"
        Me.Button36.UseVisualStyleBackColor = False
        '
        'Button28
        '
        Me.Button28.BackColor = System.Drawing.Color.Silver
        Me.Button28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button28.Location = New System.Drawing.Point(38, 152)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(60, 32)
        Me.Button28.TabIndex = 61
        Me.Button28.Text = "<M"
        Me.Button28.UseVisualStyleBackColor = False
        '
        'Button25
        '
        Me.Button25.BackColor = System.Drawing.Color.Silver
        Me.Button25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button25.Location = New System.Drawing.Point(102, 152)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(60, 32)
        Me.Button25.TabIndex = 60
        Me.Button25.Text = "M>"
        Me.Button25.UseVisualStyleBackColor = False
        '
        'solar_lab
        '
        Me.solar_lab.BackColor = System.Drawing.Color.WhiteSmoke
        Me.solar_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.solar_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.solar_lab.Location = New System.Drawing.Point(104, 41)
        Me.solar_lab.Name = "solar_lab"
        Me.solar_lab.Size = New System.Drawing.Size(57, 18)
        Me.solar_lab.TabIndex = 74
        Me.solar_lab.Text = "Solar"
        Me.solar_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button23
        '
        Me.Button23.BackColor = System.Drawing.Color.Silver
        Me.Button23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button23.Location = New System.Drawing.Point(102, 60)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(36, 32)
        Me.Button23.TabIndex = 58
        Me.Button23.Text = ">"
        Me.Button23.UseVisualStyleBackColor = False
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.Silver
        Me.Button21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button21.Location = New System.Drawing.Point(102, 122)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(60, 32)
        Me.Button21.TabIndex = 54
        Me.Button21.Text = "D>"
        Me.Button21.UseVisualStyleBackColor = False
        '
        'Button19
        '
        Me.Button19.BackColor = System.Drawing.Color.Silver
        Me.Button19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button19.Location = New System.Drawing.Point(38, 60)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(23, 32)
        Me.Button19.TabIndex = 57
        Me.Button19.Text = "<"
        Me.Button19.UseVisualStyleBackColor = False
        '
        'Button22
        '
        Me.Button22.BackColor = System.Drawing.Color.Silver
        Me.Button22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button22.Location = New System.Drawing.Point(38, 122)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(60, 32)
        Me.Button22.TabIndex = 53
        Me.Button22.Text = "<D"
        Me.Button22.UseVisualStyleBackColor = False
        '
        'Button24
        '
        Me.Button24.BackColor = System.Drawing.Color.Silver
        Me.Button24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button24.Location = New System.Drawing.Point(139, 60)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(23, 32)
        Me.Button24.TabIndex = 59
        Me.Button24.Text = ">"
        Me.Button24.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Silver
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.Location = New System.Drawing.Point(102, 92)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(60, 32)
        Me.Button12.TabIndex = 46
        Me.Button12.Text = "H>"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.Silver
        Me.Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.Location = New System.Drawing.Point(38, 92)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(60, 32)
        Me.Button11.TabIndex = 45
        Me.Button11.Text = "<H"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.Silver
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.Location = New System.Drawing.Point(62, 60)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(36, 32)
        Me.Button13.TabIndex = 56
        Me.Button13.Text = "<"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(-1, 157)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 21)
        Me.Label17.TabIndex = 79
        Me.Label17.Text = "Month"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(-1, 97)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(39, 21)
        Me.Label15.TabIndex = 77
        Me.Label15.Text = "Hour"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(-1, 128)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(27, 21)
        Me.Label16.TabIndex = 78
        Me.Label16.Text = "Day"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'menu_pana
        '
        Me.menu_pana.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.menu_pana.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.menu_pana.Controls.Add(Me.Button59)
        Me.menu_pana.Controls.Add(Me.Button58)
        Me.menu_pana.Controls.Add(Me.mbar_pt)
        Me.menu_pana.Controls.Add(Me.mbar_house)
        Me.menu_pana.Controls.Add(Me.mbar_anim)
        Me.menu_pana.Controls.Add(Me.mbar_area)
        Me.menu_pana.Controls.Add(Me.mbar_rotate)
        Me.menu_pana.Controls.Add(Me.map_info_lab)
        Me.menu_pana.Controls.Add(Me.mbar_cancel)
        Me.menu_pana.Controls.Add(Me.mbar_circs)
        Me.menu_pana.Controls.Add(Me.mbar_multi2)
        Me.menu_pana.Controls.Add(Me.mbar_multi1)
        Me.menu_pana.Controls.Add(Me.mbar_select)
        Me.menu_pana.Dock = System.Windows.Forms.DockStyle.Top
        Me.menu_pana.Location = New System.Drawing.Point(0, 0)
        Me.menu_pana.Name = "menu_pana"
        Me.menu_pana.Size = New System.Drawing.Size(864, 324)
        Me.menu_pana.TabIndex = 24
        '
        'Button59
        '
        Me.Button59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button59.Location = New System.Drawing.Point(562, 141)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(78, 36)
        Me.Button59.TabIndex = 82
        Me.Button59.Text = "Set Ground Height"
        Me.ToolTip1.SetToolTip(Me.Button59, "Set Structure height")
        Me.Button59.UseVisualStyleBackColor = True
        Me.Button59.Visible = False
        '
        'Button58
        '
        Me.Button58.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button58.Location = New System.Drawing.Point(580, 278)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(81, 36)
        Me.Button58.TabIndex = 82
        Me.Button58.Text = "Set Ground Height"
        Me.ToolTip1.SetToolTip(Me.Button58, "Set Structure height")
        Me.Button58.UseVisualStyleBackColor = True
        Me.Button58.Visible = False
        '
        'mbar_pt
        '
        Me.mbar_pt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.mbar_pt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mbar_pt.Controls.Add(Me.Label29)
        Me.mbar_pt.Controls.Add(Me.Label30)
        Me.mbar_pt.Controls.Add(Me.Button52)
        Me.mbar_pt.Controls.Add(Me.Button53)
        Me.mbar_pt.Controls.Add(Me.Button54)
        Me.mbar_pt.Controls.Add(Me.Panel11)
        Me.mbar_pt.Controls.Add(Me.Button55)
        Me.mbar_pt.Controls.Add(Me.Button56)
        Me.mbar_pt.Location = New System.Drawing.Point(50, 273)
        Me.mbar_pt.Name = "mbar_pt"
        Me.mbar_pt.Size = New System.Drawing.Size(520, 40)
        Me.mbar_pt.TabIndex = 35
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Image = My.Resources.Resources.pt_obj
        Me.Label29.Location = New System.Drawing.Point(2, 6)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(39, 26)
        Me.Label29.TabIndex = 81
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label30.ContextMenuStrip = Me.cms_list
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(378, 4)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(77, 30)
        Me.Label30.TabIndex = 80
        Me.Label30.Text = "Select ..."
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button52
        '
        Me.Button52.BackColor = System.Drawing.Color.White
        Me.Button52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button52.Image = My.Resources.Resources.new_zoom_obj
        Me.Button52.Location = New System.Drawing.Point(47, 2)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(35, 35)
        Me.Button52.TabIndex = 78
        Me.ToolTip1.SetToolTip(Me.Button52, "Zoom Point")
        Me.Button52.UseVisualStyleBackColor = False
        '
        'Button53
        '
        Me.Button53.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button53.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button53.Image = My.Resources.Resources.right_object
        Me.Button53.Location = New System.Drawing.Point(288, 2)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(35, 35)
        Me.Button53.TabIndex = 77
        Me.ToolTip1.SetToolTip(Me.Button53, "Select next item")
        Me.Button53.UseVisualStyleBackColor = False
        '
        'Button54
        '
        Me.Button54.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button54.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button54.Image = My.Resources.Resources.left_object1
        Me.Button54.Location = New System.Drawing.Point(82, 3)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(35, 35)
        Me.Button54.TabIndex = 76
        Me.ToolTip1.SetToolTip(Me.Button54, "Select previous item")
        Me.Button54.UseVisualStyleBackColor = False
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.MintCream
        Me.Panel11.Controls.Add(Me.PTtally_lab)
        Me.Panel11.Controls.Add(Me.PTcb_mode)
        Me.Panel11.Location = New System.Drawing.Point(118, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(169, 40)
        Me.Panel11.TabIndex = 75
        '
        'PTtally_lab
        '
        Me.PTtally_lab.BackColor = System.Drawing.Color.Snow
        Me.PTtally_lab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PTtally_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PTtally_lab.Location = New System.Drawing.Point(0, 0)
        Me.PTtally_lab.Name = "PTtally_lab"
        Me.PTtally_lab.Size = New System.Drawing.Size(169, 19)
        Me.PTtally_lab.TabIndex = 28
        Me.PTtally_lab.Text = "lxxxxxxx"
        Me.PTtally_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PTcb_mode
        '
        Me.PTcb_mode.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PTcb_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PTcb_mode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PTcb_mode.FormattingEnabled = True
        Me.PTcb_mode.ItemHeight = 13
        Me.PTcb_mode.Location = New System.Drawing.Point(0, 19)
        Me.PTcb_mode.Name = "PTcb_mode"
        Me.PTcb_mode.Size = New System.Drawing.Size(169, 21)
        Me.PTcb_mode.TabIndex = 11
        '
        'Button55
        '
        Me.Button55.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button55.Location = New System.Drawing.Point(461, 3)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(47, 31)
        Me.Button55.TabIndex = 67
        Me.Button55.Text = "Close"
        Me.Button55.UseVisualStyleBackColor = False
        '
        'Button56
        '
        Me.Button56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button56.Location = New System.Drawing.Point(328, 4)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(47, 31)
        Me.Button56.TabIndex = 47
        Me.Button56.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.Button56, "Add a new point.")
        Me.Button56.UseVisualStyleBackColor = True
        '
        'mbar_house
        '
        Me.mbar_house.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.mbar_house.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mbar_house.Controls.Add(Me.Label28)
        Me.mbar_house.Controls.Add(Me.Label26)
        Me.mbar_house.Controls.Add(Me.Button51)
        Me.mbar_house.Controls.Add(Me.Label22)
        Me.mbar_house.Controls.Add(Me.Button42)
        Me.mbar_house.Controls.Add(Me.Button43)
        Me.mbar_house.Controls.Add(Me.Button48)
        Me.mbar_house.Controls.Add(Me.Panel10)
        Me.mbar_house.Controls.Add(Me.Button49)
        Me.mbar_house.Controls.Add(Me.Button50)
        Me.mbar_house.Location = New System.Drawing.Point(6, 183)
        Me.mbar_house.Name = "mbar_house"
        Me.mbar_house.Size = New System.Drawing.Size(620, 40)
        Me.mbar_house.TabIndex = 34
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(599, 8)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(18, 22)
        Me.Label28.TabIndex = 83
        Me.Label28.Text = "?"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Image = My.Resources.Resources.house_ob1
        Me.Label26.Location = New System.Drawing.Point(2, 5)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(39, 26)
        Me.Label26.TabIndex = 82
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button51
        '
        Me.Button51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button51.Location = New System.Drawing.Point(380, 1)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(65, 36)
        Me.Button51.TabIndex = 81
        Me.Button51.Text = "Height"
        Me.ToolTip1.SetToolTip(Me.Button51, "Set Structure height")
        Me.Button51.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label22.ContextMenuStrip = Me.cms_list
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(452, 4)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 30)
        Me.Label22.TabIndex = 80
        Me.Label22.Text = "Select ..."
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button42
        '
        Me.Button42.BackColor = System.Drawing.Color.White
        Me.Button42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button42.Image = My.Resources.Resources.new_zoom_obj
        Me.Button42.Location = New System.Drawing.Point(47, 1)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(35, 35)
        Me.Button42.TabIndex = 78
        Me.ToolTip1.SetToolTip(Me.Button42, "Zoom Structure")
        Me.Button42.UseVisualStyleBackColor = False
        '
        'Button43
        '
        Me.Button43.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button43.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button43.Image = My.Resources.Resources.right_object
        Me.Button43.Location = New System.Drawing.Point(288, 1)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(35, 35)
        Me.Button43.TabIndex = 77
        Me.ToolTip1.SetToolTip(Me.Button43, "Select next item")
        Me.Button43.UseVisualStyleBackColor = False
        '
        'Button48
        '
        Me.Button48.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button48.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button48.Image = My.Resources.Resources.left_object1
        Me.Button48.Location = New System.Drawing.Point(82, 2)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(35, 35)
        Me.Button48.TabIndex = 76
        Me.ToolTip1.SetToolTip(Me.Button48, "Select previous item")
        Me.Button48.UseVisualStyleBackColor = False
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.MintCream
        Me.Panel10.Controls.Add(Me.Htally_lab)
        Me.Panel10.Controls.Add(Me.Hcb_mode)
        Me.Panel10.Location = New System.Drawing.Point(118, -1)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(169, 40)
        Me.Panel10.TabIndex = 75
        '
        'Htally_lab
        '
        Me.Htally_lab.BackColor = System.Drawing.Color.Snow
        Me.Htally_lab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Htally_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Htally_lab.Location = New System.Drawing.Point(0, 0)
        Me.Htally_lab.Name = "Htally_lab"
        Me.Htally_lab.Size = New System.Drawing.Size(169, 19)
        Me.Htally_lab.TabIndex = 28
        Me.Htally_lab.Text = "lxxxxxxx"
        Me.Htally_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Hcb_mode
        '
        Me.Hcb_mode.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Hcb_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Hcb_mode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hcb_mode.FormattingEnabled = True
        Me.Hcb_mode.ItemHeight = 13
        Me.Hcb_mode.Location = New System.Drawing.Point(0, 19)
        Me.Hcb_mode.Name = "Hcb_mode"
        Me.Hcb_mode.Size = New System.Drawing.Size(169, 21)
        Me.Hcb_mode.TabIndex = 11
        '
        'Button49
        '
        Me.Button49.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button49.Location = New System.Drawing.Point(537, 3)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(59, 32)
        Me.Button49.TabIndex = 67
        Me.Button49.Text = "Close"
        Me.Button49.UseVisualStyleBackColor = False
        '
        'Button50
        '
        Me.Button50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button50.Location = New System.Drawing.Point(327, 1)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(47, 36)
        Me.Button50.TabIndex = 47
        Me.Button50.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.Button50, "Add a new structure")
        Me.Button50.UseVisualStyleBackColor = True
        '
        'mbar_anim
        '
        Me.mbar_anim.BackColor = System.Drawing.Color.Thistle
        Me.mbar_anim.Controls.Add(Me.Button38)
        Me.mbar_anim.Controls.Add(Me.iv_combo)
        Me.mbar_anim.Controls.Add(Me.Label21)
        Me.mbar_anim.Controls.Add(Me.Button30)
        Me.mbar_anim.Controls.Add(Me.Button26)
        Me.mbar_anim.Controls.Add(Me.Button18)
        Me.mbar_anim.Controls.Add(Me.Label20)
        Me.mbar_anim.Controls.Add(Me.Button41)
        Me.mbar_anim.Location = New System.Drawing.Point(15, 227)
        Me.mbar_anim.Name = "mbar_anim"
        Me.mbar_anim.Size = New System.Drawing.Size(439, 40)
        Me.mbar_anim.TabIndex = 33
        '
        'Button38
        '
        Me.Button38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button38.Location = New System.Drawing.Point(5, 6)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(85, 28)
        Me.Button38.TabIndex = 81
        Me.Button38.Text = "Make AVI"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'iv_combo
        '
        Me.iv_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.iv_combo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.iv_combo.FormattingEnabled = True
        Me.iv_combo.Items.AddRange(New Object() {"0.5 min", "1 min", "2 mins", "3 mins", "4 mins", "5 mins", "10 mins", "15 mins"})
        Me.iv_combo.Location = New System.Drawing.Point(139, 8)
        Me.iv_combo.Name = "iv_combo"
        Me.iv_combo.Size = New System.Drawing.Size(88, 24)
        Me.iv_combo.TabIndex = 82
        Me.ToolTip1.SetToolTip(Me.iv_combo, "Set interval rate")
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(86, 6)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(56, 28)
        Me.Label21.TabIndex = 83
        Me.Label21.Text = "Interval:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button30
        '
        Me.Button30.BackColor = System.Drawing.Color.GhostWhite
        Me.Button30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button30.Location = New System.Drawing.Point(275, 3)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(24, 34)
        Me.Button30.TabIndex = 80
        Me.ToolTip1.SetToolTip(Me.Button30, "Stop Animation")
        Me.Button30.UseVisualStyleBackColor = False
        '
        'Button26
        '
        Me.Button26.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button26.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button26.Image = My.Resources.Resources.left_object1
        Me.Button26.Location = New System.Drawing.Point(239, 3)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(35, 34)
        Me.Button26.TabIndex = 79
        Me.ToolTip1.SetToolTip(Me.Button26, "Animate backwards")
        Me.Button26.UseVisualStyleBackColor = False
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button18.Image = My.Resources.Resources.right_object
        Me.Button18.Location = New System.Drawing.Point(300, 3)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(35, 34)
        Me.Button18.TabIndex = 78
        Me.ToolTip1.SetToolTip(Me.Button18, "Animate forwards")
        Me.Button18.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(412, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(18, 22)
        Me.Label20.TabIndex = 44
        Me.Label20.Text = "?"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button41
        '
        Me.Button41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button41.Location = New System.Drawing.Point(345, 3)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(59, 34)
        Me.Button41.TabIndex = 22
        Me.Button41.Text = "Close"
        Me.Button41.UseVisualStyleBackColor = False
        '
        'mbar_area
        '
        Me.mbar_area.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.mbar_area.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mbar_area.Controls.Add(Me.Label25)
        Me.mbar_area.Controls.Add(Me.Label14)
        Me.mbar_area.Controls.Add(Me.Button47)
        Me.mbar_area.Controls.Add(Me.Button46)
        Me.mbar_area.Controls.Add(Me.Button31)
        Me.mbar_area.Controls.Add(Me.Panel7)
        Me.mbar_area.Controls.Add(Me.Button32)
        Me.mbar_area.Controls.Add(Me.Button29)
        Me.mbar_area.Location = New System.Drawing.Point(6, 139)
        Me.mbar_area.Name = "mbar_area"
        Me.mbar_area.Size = New System.Drawing.Size(533, 40)
        Me.mbar_area.TabIndex = 32
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Image = My.Resources.Resources.poly_obj2
        Me.Label25.Location = New System.Drawing.Point(2, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(39, 26)
        Me.Label25.TabIndex = 81
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.ContextMenuStrip = Me.cms_list
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(380, 4)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 30)
        Me.Label14.TabIndex = 80
        Me.Label14.Text = "Select ..."
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button47
        '
        Me.Button47.BackColor = System.Drawing.Color.White
        Me.Button47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button47.Image = My.Resources.Resources.new_zoom_obj
        Me.Button47.Location = New System.Drawing.Point(47, 2)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(35, 35)
        Me.Button47.TabIndex = 78
        Me.ToolTip1.SetToolTip(Me.Button47, "Zoom Area.")
        Me.Button47.UseVisualStyleBackColor = False
        '
        'Button46
        '
        Me.Button46.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button46.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button46.Image = My.Resources.Resources.right_object
        Me.Button46.Location = New System.Drawing.Point(288, 2)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(35, 35)
        Me.Button46.TabIndex = 77
        Me.ToolTip1.SetToolTip(Me.Button46, "Select next item")
        Me.Button46.UseVisualStyleBackColor = False
        '
        'Button31
        '
        Me.Button31.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button31.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button31.Image = My.Resources.Resources.left_object1
        Me.Button31.Location = New System.Drawing.Point(82, 3)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(35, 35)
        Me.Button31.TabIndex = 76
        Me.ToolTip1.SetToolTip(Me.Button31, "Select previous item")
        Me.Button31.UseVisualStyleBackColor = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.MintCream
        Me.Panel7.Controls.Add(Me.Ptally_lab)
        Me.Panel7.Controls.Add(Me.Pcb_mode)
        Me.Panel7.Location = New System.Drawing.Point(118, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(169, 40)
        Me.Panel7.TabIndex = 75
        '
        'Ptally_lab
        '
        Me.Ptally_lab.BackColor = System.Drawing.Color.Snow
        Me.Ptally_lab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Ptally_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ptally_lab.Location = New System.Drawing.Point(0, 0)
        Me.Ptally_lab.Name = "Ptally_lab"
        Me.Ptally_lab.Size = New System.Drawing.Size(169, 19)
        Me.Ptally_lab.TabIndex = 28
        Me.Ptally_lab.Text = "lxxxxxxx"
        Me.Ptally_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Pcb_mode
        '
        Me.Pcb_mode.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Pcb_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Pcb_mode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pcb_mode.FormattingEnabled = True
        Me.Pcb_mode.ItemHeight = 13
        Me.Pcb_mode.Location = New System.Drawing.Point(0, 19)
        Me.Pcb_mode.Name = "Pcb_mode"
        Me.Pcb_mode.Size = New System.Drawing.Size(169, 21)
        Me.Pcb_mode.TabIndex = 11
        '
        'Button32
        '
        Me.Button32.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button32.Location = New System.Drawing.Point(466, 3)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(59, 32)
        Me.Button32.TabIndex = 67
        Me.Button32.Text = "Close"
        Me.Button32.UseVisualStyleBackColor = False
        '
        'Button29
        '
        Me.Button29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button29.Location = New System.Drawing.Point(327, 3)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(47, 31)
        Me.Button29.TabIndex = 47
        Me.Button29.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.Button29, "Add a new area.")
        Me.Button29.UseVisualStyleBackColor = True
        '
        'mbar_rotate
        '
        Me.mbar_rotate.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.mbar_rotate.Controls.Add(Me.Label24)
        Me.mbar_rotate.Controls.Add(Me.rot_nu)
        Me.mbar_rotate.Controls.Add(Me.Label23)
        Me.mbar_rotate.Controls.Add(Me.Button10)
        Me.mbar_rotate.Controls.Add(Me.Button8)
        Me.mbar_rotate.Controls.Add(Me.Label10)
        Me.mbar_rotate.Controls.Add(Me.Button5)
        Me.mbar_rotate.Controls.Add(Me.Button9)
        Me.mbar_rotate.Location = New System.Drawing.Point(333, 50)
        Me.mbar_rotate.Name = "mbar_rotate"
        Me.mbar_rotate.Size = New System.Drawing.Size(483, 40)
        Me.mbar_rotate.TabIndex = 30
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label24.ContextMenuStrip = Me.cms_list
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(355, 5)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(96, 30)
        Me.Label24.TabIndex = 81
        Me.Label24.Text = "Functions..."
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rot_nu
        '
        Me.rot_nu.DecimalPlaces = 1
        Me.rot_nu.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rot_nu.Location = New System.Drawing.Point(96, 9)
        Me.rot_nu.Maximum = New Decimal(New Integer() {359, 0, 0, 0})
        Me.rot_nu.Minimum = New Decimal(New Integer() {359, 0, 0, -2147483648})
        Me.rot_nu.Name = "rot_nu"
        Me.rot_nu.Size = New System.Drawing.Size(86, 26)
        Me.rot_nu.TabIndex = 45
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(53, 6)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(45, 28)
        Me.Label23.TabIndex = 50
        Me.Label23.Text = "Rotate:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button10
        '
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.Location = New System.Drawing.Point(297, 1)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(50, 38)
        Me.Button10.TabIndex = 47
        Me.Button10.Text = "Stretch"
        Me.ToolTip1.SetToolTip(Me.Button10, "Stretch Image")
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Location = New System.Drawing.Point(192, 1)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(45, 38)
        Me.Button8.TabIndex = 46
        Me.Button8.Text = "Move"
        Me.ToolTip1.SetToolTip(Me.Button8, "Move image")
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(458, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(18, 22)
        Me.Label10.TabIndex = 44
        Me.Label10.Text = "?"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(241, 1)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(52, 38)
        Me.Button5.TabIndex = 16
        Me.Button5.Text = "Pick BP"
        Me.ToolTip1.SetToolTip(Me.Button5, "Set Image BasePoint")
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.Location = New System.Drawing.Point(1, 4)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(47, 33)
        Me.Button9.TabIndex = 22
        Me.Button9.Text = "Close"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'map_info_lab
        '
        Me.map_info_lab.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.map_info_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.map_info_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.map_info_lab.ForeColor = System.Drawing.Color.Black
        Me.map_info_lab.Location = New System.Drawing.Point(755, 182)
        Me.map_info_lab.Name = "map_info_lab"
        Me.map_info_lab.Size = New System.Drawing.Size(95, 40)
        Me.map_info_lab.TabIndex = 29
        Me.map_info_lab.Text = "dfdfd"
        Me.map_info_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mbar_cancel
        '
        Me.mbar_cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.mbar_cancel.Controls.Add(Me.Label5)
        Me.mbar_cancel.Controls.Add(Me.Button3)
        Me.mbar_cancel.Location = New System.Drawing.Point(728, 95)
        Me.mbar_cancel.Name = "mbar_cancel"
        Me.mbar_cancel.Size = New System.Drawing.Size(95, 40)
        Me.mbar_cancel.TabIndex = 29
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(74, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(18, 22)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "?"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(2, 4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(69, 32)
        Me.Button3.TabIndex = 25
        Me.Button3.Text = "Cancel"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'mbar_circs
        '
        Me.mbar_circs.BackColor = System.Drawing.Color.PaleGreen
        Me.mbar_circs.Controls.Add(Me.Button7)
        Me.mbar_circs.Controls.Add(Me.Label8)
        Me.mbar_circs.Controls.Add(Me.Panel8)
        Me.mbar_circs.Controls.Add(Me.Panel4)
        Me.mbar_circs.Controls.Add(Me.Button6)
        Me.mbar_circs.Location = New System.Drawing.Point(310, 94)
        Me.mbar_circs.Name = "mbar_circs"
        Me.mbar_circs.Size = New System.Drawing.Size(402, 40)
        Me.mbar_circs.TabIndex = 28
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(292, 6)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(24, 28)
        Me.Button7.TabIndex = 45
        Me.Button7.Text = "X"
        Me.ToolTip1.SetToolTip(Me.Button7, "Remove Circles")
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(382, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(18, 22)
        Me.Label8.TabIndex = 44
        Me.Label8.Text = "?"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.PaleGreen
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.Label2)
        Me.Panel8.Controls.Add(Me.c1_pik_but)
        Me.Panel8.Controls.Add(Me.c1_val_but)
        Me.Panel8.Location = New System.Drawing.Point(5, 3)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(139, 34)
        Me.Panel8.TabIndex = 31
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 28)
        Me.Label2.TabIndex = 49
        Me.Label2.Text = "C1"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'c1_pik_but
        '
        Me.c1_pik_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c1_pik_but.Location = New System.Drawing.Point(94, 3)
        Me.c1_pik_but.Name = "c1_pik_but"
        Me.c1_pik_but.Size = New System.Drawing.Size(42, 28)
        Me.c1_pik_but.TabIndex = 29
        Me.c1_pik_but.Text = "Pick"
        Me.ToolTip1.SetToolTip(Me.c1_pik_but, "Click position for circle on  map")
        Me.c1_pik_but.UseVisualStyleBackColor = True
        '
        'c1_val_but
        '
        Me.c1_val_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c1_val_but.Location = New System.Drawing.Point(27, 3)
        Me.c1_val_but.Name = "c1_val_but"
        Me.c1_val_but.Size = New System.Drawing.Size(65, 28)
        Me.c1_val_but.TabIndex = 28
        Me.c1_val_but.Text = "Set value"
        Me.ToolTip1.SetToolTip(Me.c1_val_but, "Set radius for circle")
        Me.c1_val_but.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.PaleGreen
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.c2_pik_but)
        Me.Panel4.Controls.Add(Me.c2_val_but)
        Me.Panel4.Location = New System.Drawing.Point(147, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(139, 34)
        Me.Panel4.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 28)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "C2"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'c2_pik_but
        '
        Me.c2_pik_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c2_pik_but.Location = New System.Drawing.Point(93, 3)
        Me.c2_pik_but.Name = "c2_pik_but"
        Me.c2_pik_but.Size = New System.Drawing.Size(42, 28)
        Me.c2_pik_but.TabIndex = 31
        Me.c2_pik_but.Text = "Pick"
        Me.ToolTip1.SetToolTip(Me.c2_pik_but, "Click position for circle on  map")
        Me.c2_pik_but.UseVisualStyleBackColor = True
        '
        'c2_val_but
        '
        Me.c2_val_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c2_val_but.Location = New System.Drawing.Point(26, 3)
        Me.c2_val_but.Name = "c2_val_but"
        Me.c2_val_but.Size = New System.Drawing.Size(65, 28)
        Me.c2_val_but.TabIndex = 30
        Me.c2_val_but.Text = "Set value"
        Me.ToolTip1.SetToolTip(Me.c2_val_but, "Set radius for circle")
        Me.c2_val_but.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(320, 6)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(59, 28)
        Me.Button6.TabIndex = 22
        Me.Button6.Text = "Close"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'mbar_multi2
        '
        Me.mbar_multi2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.mbar_multi2.Controls.Add(Me.vert_lab)
        Me.mbar_multi2.Controls.Add(Me.Label9)
        Me.mbar_multi2.Controls.Add(Me.map_ml_fin_but)
        Me.mbar_multi2.Controls.Add(Me.map_ml_canc_but)
        Me.mbar_multi2.Location = New System.Drawing.Point(12, 96)
        Me.mbar_multi2.Name = "mbar_multi2"
        Me.mbar_multi2.Size = New System.Drawing.Size(273, 40)
        Me.mbar_multi2.TabIndex = 27
        '
        'vert_lab
        '
        Me.vert_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.vert_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vert_lab.Location = New System.Drawing.Point(189, 6)
        Me.vert_lab.Name = "vert_lab"
        Me.vert_lab.Size = New System.Drawing.Size(58, 28)
        Me.vert_lab.TabIndex = 50
        Me.vert_lab.Text = "C1"
        Me.vert_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(253, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 22)
        Me.Label9.TabIndex = 44
        Me.Label9.Text = "?"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'map_ml_fin_but
        '
        Me.map_ml_fin_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.map_ml_fin_but.Location = New System.Drawing.Point(72, 4)
        Me.map_ml_fin_but.Name = "map_ml_fin_but"
        Me.map_ml_fin_but.Size = New System.Drawing.Size(114, 33)
        Me.map_ml_fin_but.TabIndex = 16
        Me.map_ml_fin_but.Text = "vvvvvvvv"
        Me.ToolTip1.SetToolTip(Me.map_ml_fin_but, "Close the shape by linking back to first point")
        Me.map_ml_fin_but.UseVisualStyleBackColor = True
        '
        'map_ml_canc_but
        '
        Me.map_ml_canc_but.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.map_ml_canc_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.map_ml_canc_but.Location = New System.Drawing.Point(0, 4)
        Me.map_ml_canc_but.Name = "map_ml_canc_but"
        Me.map_ml_canc_but.Size = New System.Drawing.Size(69, 33)
        Me.map_ml_canc_but.TabIndex = 22
        Me.map_ml_canc_but.Text = "Cancel"
        Me.map_ml_canc_but.UseVisualStyleBackColor = False
        '
        'mbar_multi1
        '
        Me.mbar_multi1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.mbar_multi1.Controls.Add(Me.Label11)
        Me.mbar_multi1.Controls.Add(Me.Button20)
        Me.mbar_multi1.Controls.Add(Me.Button37)
        Me.mbar_multi1.Location = New System.Drawing.Point(12, 52)
        Me.mbar_multi1.Name = "mbar_multi1"
        Me.mbar_multi1.Size = New System.Drawing.Size(253, 40)
        Me.mbar_multi1.TabIndex = 26
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(225, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(18, 22)
        Me.Label11.TabIndex = 44
        Me.Label11.Text = "?"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button20
        '
        Me.Button20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button20.Location = New System.Drawing.Point(3, 3)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(69, 34)
        Me.Button20.TabIndex = 25
        Me.Button20.Text = "Cancel"
        Me.Button20.UseVisualStyleBackColor = False
        '
        'Button37
        '
        Me.Button37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button37.Location = New System.Drawing.Point(74, 4)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(145, 32)
        Me.Button37.TabIndex = 23
        Me.Button37.Text = "Multiple Tree Group"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'mbar_select
        '
        Me.mbar_select.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.mbar_select.Controls.Add(Me.Panel5)
        Me.mbar_select.Controls.Add(Me.Panel6)
        Me.mbar_select.Controls.Add(Me.Panel3)
        Me.mbar_select.Location = New System.Drawing.Point(12, 6)
        Me.mbar_select.Name = "mbar_select"
        Me.mbar_select.Size = New System.Drawing.Size(719, 40)
        Me.mbar_select.TabIndex = 25
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.MintCream
        Me.Panel5.Controls.Add(Me.tally_lab)
        Me.Panel5.Controls.Add(Me.cb_mode)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(75, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(254, 40)
        Me.Panel5.TabIndex = 30
        '
        'tally_lab
        '
        Me.tally_lab.BackColor = System.Drawing.Color.Snow
        Me.tally_lab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tally_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tally_lab.Location = New System.Drawing.Point(0, 0)
        Me.tally_lab.Name = "tally_lab"
        Me.tally_lab.Size = New System.Drawing.Size(254, 19)
        Me.tally_lab.TabIndex = 27
        Me.tally_lab.Text = "lxxxxxxx"
        Me.tally_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.tally_lab, "An orange background indicates no XYZ present. Red indicates an error.")
        '
        'cb_mode
        '
        Me.cb_mode.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cb_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_mode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_mode.FormattingEnabled = True
        Me.cb_mode.ItemHeight = 13
        Me.cb_mode.Location = New System.Drawing.Point(0, 19)
        Me.cb_mode.Name = "cb_mode"
        Me.cb_mode.Size = New System.Drawing.Size(254, 21)
        Me.cb_mode.TabIndex = 11
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.PaleGreen
        Me.Panel6.Controls.Add(Me.Button34)
        Me.Panel6.Controls.Add(Me.lockzoom_but)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(75, 40)
        Me.Panel6.TabIndex = 31
        '
        'Button34
        '
        Me.Button34.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button34.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button34.Image = My.Resources.Resources.left_object1
        Me.Button34.Location = New System.Drawing.Point(38, 2)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(35, 35)
        Me.Button34.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Button34, "Select previous item")
        Me.Button34.UseVisualStyleBackColor = False
        '
        'lockzoom_but
        '
        Me.lockzoom_but.BackColor = System.Drawing.Color.White
        Me.lockzoom_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lockzoom_but.Image = My.Resources.Resources.new_zoomlok_obj
        Me.lockzoom_but.Location = New System.Drawing.Point(1, 2)
        Me.lockzoom_but.Name = "lockzoom_but"
        Me.lockzoom_but.Size = New System.Drawing.Size(35, 35)
        Me.lockzoom_but.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.lockzoom_but, "Toggle zoom lock on objects.")
        Me.lockzoom_but.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.PaleGreen
        Me.Panel3.Controls.Add(Me.Button57)
        Me.Panel3.Controls.Add(Me.Button39)
        Me.Panel3.Controls.Add(Me.Button2)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Button33)
        Me.Panel3.Controls.Add(Me.Button4)
        Me.Panel3.Controls.Add(Me.Button40)
        Me.Panel3.Controls.Add(Me.Button17)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(329, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(390, 40)
        Me.Panel3.TabIndex = 30
        '
        'Button57
        '
        Me.Button57.BackColor = System.Drawing.Color.White
        Me.Button57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button57.Image = My.Resources.Resources.pt_obj
        Me.Button57.Location = New System.Drawing.Point(290, 3)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(48, 35)
        Me.Button57.TabIndex = 55
        Me.ToolTip1.SetToolTip(Me.Button57, "Target Point Menu")
        Me.Button57.UseVisualStyleBackColor = False
        '
        'Button39
        '
        Me.Button39.BackColor = System.Drawing.Color.White
        Me.Button39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button39.Image = My.Resources.Resources.house_ob1
        Me.Button39.Location = New System.Drawing.Point(341, 3)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(48, 35)
        Me.Button39.TabIndex = 54
        Me.ToolTip1.SetToolTip(Me.Button39, "Structure Menu")
        Me.Button39.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.White
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Image = My.Resources.Resources.poly_obj2
        Me.Button2.Location = New System.Drawing.Point(239, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(48, 35)
        Me.Button2.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.Button2, "Target Area Menu")
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.ContextMenuStrip = Me.cms_list
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(159, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 30)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = "Select ..."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button33
        '
        Me.Button33.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button33.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button33.Image = My.Resources.Resources.right_object
        Me.Button33.Location = New System.Drawing.Point(2, 2)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(35, 35)
        Me.Button33.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.Button33, "Select next item")
        Me.Button33.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.White
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Image = My.Resources.Resources.new_copyadd_obj
        Me.Button4.Location = New System.Drawing.Point(116, 2)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(35, 35)
        Me.Button4.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.Button4, "Copy current object and plot on map.")
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button40
        '
        Me.Button40.BackColor = System.Drawing.Color.White
        Me.Button40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button40.Image = My.Resources.Resources.new_pick_obj2
        Me.Button40.Location = New System.Drawing.Point(40, 2)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(35, 35)
        Me.Button40.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.Button40, "Pick location for the selected Object." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Button40.UseVisualStyleBackColor = False
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.Color.White
        Me.Button17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button17.Image = My.Resources.Resources.new_add_obj
        Me.Button17.Location = New System.Drawing.Point(78, 2)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(35, 35)
        Me.Button17.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.Button17, "Add a new object and Pick its location on map.")
        Me.Button17.UseVisualStyleBackColor = False
        '
        'main_3_pana
        '
        Me.main_3_pana.BackColor = System.Drawing.Color.PeachPuff
        Me.main_3_pana.Controls.Add(Me.map_pana)
        Me.main_3_pana.Dock = System.Windows.Forms.DockStyle.Fill
        Me.main_3_pana.Location = New System.Drawing.Point(473, 0)
        Me.main_3_pana.Name = "main_3_pana"
        Me.main_3_pana.Size = New System.Drawing.Size(864, 595)
        Me.main_3_pana.TabIndex = 12
        '
        'main_2_pana
        '
        Me.main_2_pana.BackColor = System.Drawing.Color.SeaShell
        Me.main_2_pana.Controls.Add(Me.list_pana)
        Me.main_2_pana.Dock = System.Windows.Forms.DockStyle.Left
        Me.main_2_pana.Location = New System.Drawing.Point(0, 0)
        Me.main_2_pana.Name = "main_2_pana"
        Me.main_2_pana.Size = New System.Drawing.Size(460, 595)
        Me.main_2_pana.TabIndex = 14
        '
        'header_pana
        '
        Me.header_pana.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.header_pana.Controls.Add(Me.note_but)
        Me.header_pana.Controls.Add(Me.wb_slider)
        Me.header_pana.Controls.Add(Me.tbox_but)
        Me.header_pana.Controls.Add(Me.ms_but)
        Me.header_pana.Controls.Add(Me.io_but)
        Me.header_pana.Dock = System.Windows.Forms.DockStyle.Top
        Me.header_pana.Location = New System.Drawing.Point(0, 0)
        Me.header_pana.Name = "header_pana"
        Me.header_pana.Size = New System.Drawing.Size(1337, 42)
        Me.header_pana.TabIndex = 17
        '
        'note_but
        '
        Me.note_but.BackColor = System.Drawing.Color.WhiteSmoke
        Me.note_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.note_but.Location = New System.Drawing.Point(986, 3)
        Me.note_but.Name = "note_but"
        Me.note_but.Size = New System.Drawing.Size(57, 35)
        Me.note_but.TabIndex = 51
        Me.note_but.Text = "NOTE"
        Me.ToolTip1.SetToolTip(Me.note_but, "Map window")
        Me.note_but.UseVisualStyleBackColor = False
        '
        'wb_slider
        '
        Me.wb_slider.BackColor = System.Drawing.Color.Transparent
        Me.wb_slider.Controls.Add(Me.uC_but)
        Me.wb_slider.Controls.Add(Me.uH_but)
        Me.wb_slider.Controls.Add(Me.scr_1_e_but)
        Me.wb_slider.Controls.Add(Me.Button45)
        Me.wb_slider.Controls.Add(Me.Button44)
        Me.wb_slider.Controls.Add(Me.tdate_lab)
        Me.wb_slider.Controls.Add(Me.scr_mult_but)
        Me.wb_slider.Controls.Add(Me.scr_map_but)
        Me.wb_slider.Controls.Add(Me.scr_list_but)
        Me.wb_slider.Location = New System.Drawing.Point(255, 1)
        Me.wb_slider.Name = "wb_slider"
        Me.wb_slider.Size = New System.Drawing.Size(618, 39)
        Me.wb_slider.TabIndex = 0
        '
        'uC_but
        '
        Me.uC_but.BackColor = System.Drawing.Color.White
        Me.uC_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uC_but.Image = My.Resources.Resources.uc_but
        Me.uC_but.Location = New System.Drawing.Point(575, 3)
        Me.uC_but.Name = "uC_but"
        Me.uC_but.Size = New System.Drawing.Size(40, 35)
        Me.uC_but.TabIndex = 61
        Me.ToolTip1.SetToolTip(Me.uC_but, "Set Crown Overide to use ultimate values")
        Me.uC_but.UseVisualStyleBackColor = False
        '
        'uH_but
        '
        Me.uH_but.BackColor = System.Drawing.Color.White
        Me.uH_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uH_but.Image = My.Resources.Resources.uh_but
        Me.uH_but.Location = New System.Drawing.Point(535, 3)
        Me.uH_but.Name = "uH_but"
        Me.uH_but.Size = New System.Drawing.Size(40, 35)
        Me.uH_but.TabIndex = 60
        Me.ToolTip1.SetToolTip(Me.uH_but, "Set Height Overide  to use ultimate value")
        Me.uH_but.UseVisualStyleBackColor = False
        '
        'scr_1_e_but
        '
        Me.scr_1_e_but.BackColor = System.Drawing.Color.White
        Me.scr_1_e_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.scr_1_e_but.Location = New System.Drawing.Point(52, 2)
        Me.scr_1_e_but.Name = "scr_1_e_but"
        Me.scr_1_e_but.Size = New System.Drawing.Size(46, 35)
        Me.scr_1_e_but.TabIndex = 59
        Me.scr_1_e_but.Text = "EDIT"
        Me.ToolTip1.SetToolTip(Me.scr_1_e_but, "List window")
        Me.scr_1_e_but.UseVisualStyleBackColor = False
        '
        'Button45
        '
        Me.Button45.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button45.Image = My.Resources.Resources.lat_but
        Me.Button45.Location = New System.Drawing.Point(465, 3)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(50, 35)
        Me.Button45.TabIndex = 58
        Me.ToolTip1.SetToolTip(Me.Button45, "Set Latitude/Longitude")
        Me.Button45.UseVisualStyleBackColor = False
        '
        'Button44
        '
        Me.Button44.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button44.Image = My.Resources.Resources.ana_but
        Me.Button44.Location = New System.Drawing.Point(415, 3)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(50, 35)
        Me.Button44.TabIndex = 57
        Me.ToolTip1.SetToolTip(Me.Button44, "Analyzer Window")
        Me.Button44.UseVisualStyleBackColor = False
        '
        'tdate_lab
        '
        Me.tdate_lab.BackColor = System.Drawing.Color.Gainsboro
        Me.tdate_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tdate_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tdate_lab.Location = New System.Drawing.Point(211, 2)
        Me.tdate_lab.Name = "tdate_lab"
        Me.tdate_lab.Size = New System.Drawing.Size(194, 35)
        Me.tdate_lab.TabIndex = 56
        Me.tdate_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.tdate_lab, "Date/time of shadow generation.")
        '
        'scr_mult_but
        '
        Me.scr_mult_but.BackColor = System.Drawing.Color.White
        Me.scr_mult_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.scr_mult_but.Location = New System.Drawing.Point(144, 2)
        Me.scr_mult_but.Name = "scr_mult_but"
        Me.scr_mult_but.Size = New System.Drawing.Size(55, 35)
        Me.scr_mult_but.TabIndex = 38
        Me.scr_mult_but.Text = "L/Map"
        Me.ToolTip1.SetToolTip(Me.scr_mult_but, "List/map windows")
        Me.scr_mult_but.UseVisualStyleBackColor = False
        '
        'scr_map_but
        '
        Me.scr_map_but.BackColor = System.Drawing.Color.White
        Me.scr_map_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.scr_map_but.Location = New System.Drawing.Point(98, 2)
        Me.scr_map_but.Name = "scr_map_but"
        Me.scr_map_but.Size = New System.Drawing.Size(46, 35)
        Me.scr_map_but.TabIndex = 39
        Me.scr_map_but.Text = "MAP"
        Me.ToolTip1.SetToolTip(Me.scr_map_but, "Map window")
        Me.scr_map_but.UseVisualStyleBackColor = False
        '
        'scr_list_but
        '
        Me.scr_list_but.BackColor = System.Drawing.Color.White
        Me.scr_list_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.scr_list_but.Location = New System.Drawing.Point(6, 2)
        Me.scr_list_but.Name = "scr_list_but"
        Me.scr_list_but.Size = New System.Drawing.Size(46, 35)
        Me.scr_list_but.TabIndex = 37
        Me.scr_list_but.Text = "LIST"
        Me.ToolTip1.SetToolTip(Me.scr_list_but, "List window")
        Me.scr_list_but.UseVisualStyleBackColor = False
        '
        'tbox_but
        '
        Me.tbox_but.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tbox_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbox_but.Image = My.Resources.Resources.setts_but
        Me.tbox_but.Location = New System.Drawing.Point(54, 4)
        Me.tbox_but.Name = "tbox_but"
        Me.tbox_but.Size = New System.Drawing.Size(46, 35)
        Me.tbox_but.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.tbox_but, "Settings")
        Me.tbox_but.UseVisualStyleBackColor = False
        '
        'ms_but
        '
        Me.ms_but.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ms_but.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ms_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ms_but.ForeColor = System.Drawing.Color.DimGray
        Me.ms_but.Image = My.Resources.Resources.cog
        Me.ms_but.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ms_but.Location = New System.Drawing.Point(1053, 3)
        Me.ms_but.Name = "ms_but"
        Me.ms_but.Size = New System.Drawing.Size(77, 35)
        Me.ms_but.TabIndex = 20
        Me.ms_but.Text = "Map"
        Me.ms_but.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.ms_but, "Map settings")
        Me.ms_but.UseVisualStyleBackColor = False
        '
        'io_but
        '
        Me.io_but.BackColor = System.Drawing.Color.WhiteSmoke
        Me.io_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_but.ForeColor = System.Drawing.Color.DimGray
        Me.io_but.Location = New System.Drawing.Point(4, 4)
        Me.io_but.Name = "io_but"
        Me.io_but.Size = New System.Drawing.Size(46, 35)
        Me.io_but.TabIndex = 39
        Me.io_but.Text = "I/O"
        Me.ToolTip1.SetToolTip(Me.io_but, "Interface Menu")
        Me.io_but.UseVisualStyleBackColor = False
        '
        'main_pana
        '
        Me.main_pana.BackColor = System.Drawing.Color.Thistle
        Me.main_pana.Controls.Add(Me.main_3_pana)
        Me.main_pana.Controls.Add(Me.mp2_split)
        Me.main_pana.Controls.Add(Me.main_2_pana)
        Me.main_pana.Dock = System.Windows.Forms.DockStyle.Fill
        Me.main_pana.Location = New System.Drawing.Point(0, 42)
        Me.main_pana.Name = "main_pana"
        Me.main_pana.Size = New System.Drawing.Size(1337, 595)
        Me.main_pana.TabIndex = 18
        '
        'mp2_split
        '
        Me.mp2_split.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.mp2_split.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.mp2_split.Location = New System.Drawing.Point(460, 0)
        Me.mp2_split.Name = "mp2_split"
        Me.mp2_split.Size = New System.Drawing.Size(13, 595)
        Me.mp2_split.TabIndex = 17
        Me.mp2_split.TabStop = False
        '
        'snapmode_lab
        '
        Me.snapmode_lab.BackColor = System.Drawing.Color.GhostWhite
        Me.snapmode_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.snapmode_lab.Dock = System.Windows.Forms.DockStyle.Right
        Me.snapmode_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.snapmode_lab.Location = New System.Drawing.Point(1195, 0)
        Me.snapmode_lab.Name = "snapmode_lab"
        Me.snapmode_lab.Size = New System.Drawing.Size(86, 24)
        Me.snapmode_lab.TabIndex = 4
        Me.snapmode_lab.Text = "Snap Mode"
        Me.snapmode_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.snapmode_lab, "Toggle Snap")
        '
        'cms_map
        '
        Me.cms_map.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_map.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomObjectToolStripMenuItem, Me.ToolStripSeparator9, Me.ToolStripMenuItem2, Me.RasterMapImageToolStripMenuItem, Me.AnimationMenuToolStripMenuItem, Me.ToolStripSeparator7, Me.PickAndZoomToolStripMenuItem, Me.ToolStripMenuItem1, Me.MeasureBetween2PointsToolStripMenuItem, Me.ToolStripSeparator5, Me.ToolStripMenuItem3, Me.ToolStripSeparator3, Me.ToolStripMenuItem4, Me.ToolStripSeparator4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripSeparator43, Me.CopyMapScreenToFileToolStripMenuItem, Me.CopyMapScreenToClipboardToolStripMenuItem, Me.ToolStripSeparator21, Me.AdvancedToolStripMenuItem})
        Me.cms_map.Name = "cms_list"
        Me.cms_map.Size = New System.Drawing.Size(343, 466)
        '
        'ZoomObjectToolStripMenuItem
        '
        Me.ZoomObjectToolStripMenuItem.Image = My.Resources.Resources.new_zoom_obj
        Me.ZoomObjectToolStripMenuItem.Name = "ZoomObjectToolStripMenuItem"
        Me.ZoomObjectToolStripMenuItem.Size = New System.Drawing.Size(342, 30)
        Me.ZoomObjectToolStripMenuItem.Text = "Zoom Object"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(339, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = My.Resources.Resources.circs_menu
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(342, 30)
        Me.ToolStripMenuItem2.Text = "Circles Menu"
        '
        'RasterMapImageToolStripMenuItem
        '
        Me.RasterMapImageToolStripMenuItem.Image = My.Resources.Resources.map_menu
        Me.RasterMapImageToolStripMenuItem.Name = "RasterMapImageToolStripMenuItem"
        Me.RasterMapImageToolStripMenuItem.Size = New System.Drawing.Size(342, 30)
        Me.RasterMapImageToolStripMenuItem.Text = "Map Image Menu"
        '
        'AnimationMenuToolStripMenuItem
        '
        Me.AnimationMenuToolStripMenuItem.Image = My.Resources.Resources.anim1
        Me.AnimationMenuToolStripMenuItem.Name = "AnimationMenuToolStripMenuItem"
        Me.AnimationMenuToolStripMenuItem.Size = New System.Drawing.Size(342, 30)
        Me.AnimationMenuToolStripMenuItem.Text = "Animation Menu"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(339, 6)
        '
        'PickAndZoomToolStripMenuItem
        '
        Me.PickAndZoomToolStripMenuItem.Name = "PickAndZoomToolStripMenuItem"
        Me.PickAndZoomToolStripMenuItem.Size = New System.Drawing.Size(342, 30)
        Me.PickAndZoomToolStripMenuItem.Text = "Pick and Zoom"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(342, 30)
        Me.ToolStripMenuItem1.Text = "Zoom All"
        '
        'MeasureBetween2PointsToolStripMenuItem
        '
        Me.MeasureBetween2PointsToolStripMenuItem.Image = My.Resources.Resources.dis_menu
        Me.MeasureBetween2PointsToolStripMenuItem.Name = "MeasureBetween2PointsToolStripMenuItem"
        Me.MeasureBetween2PointsToolStripMenuItem.Size = New System.Drawing.Size(342, 30)
        Me.MeasureBetween2PointsToolStripMenuItem.Text = "Measure between 2 Points"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(339, 6)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = My.Resources.Resources.mag_menu
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(342, 30)
        Me.ToolStripMenuItem3.Text = "Magnifier"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(339, 6)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = My.Resources.Resources.del_menu
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(342, 30)
        Me.ToolStripMenuItem4.Text = "Delete Tree"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(339, 6)
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(342, 30)
        Me.ToolStripMenuItem5.Text = "View Snap Point Details"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(342, 30)
        Me.ToolStripMenuItem6.Text = "Distance Overlay"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(339, 6)
        '
        'CopyMapScreenToFileToolStripMenuItem
        '
        Me.CopyMapScreenToFileToolStripMenuItem.Name = "CopyMapScreenToFileToolStripMenuItem"
        Me.CopyMapScreenToFileToolStripMenuItem.Size = New System.Drawing.Size(342, 30)
        Me.CopyMapScreenToFileToolStripMenuItem.Text = "Copy Map Screen to File..."
        '
        'CopyMapScreenToClipboardToolStripMenuItem
        '
        Me.CopyMapScreenToClipboardToolStripMenuItem.Name = "CopyMapScreenToClipboardToolStripMenuItem"
        Me.CopyMapScreenToClipboardToolStripMenuItem.Size = New System.Drawing.Size(342, 30)
        Me.CopyMapScreenToClipboardToolStripMenuItem.Text = "Copy Map Screen to Clipboard"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(339, 6)
        '
        'AdvancedToolStripMenuItem
        '
        Me.AdvancedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RepositionAllTreesToolStripMenuItem, Me.ToolStripSeparator22, Me.RepositionDXFMapToolStripMenuItem})
        Me.AdvancedToolStripMenuItem.Name = "AdvancedToolStripMenuItem"
        Me.AdvancedToolStripMenuItem.Size = New System.Drawing.Size(342, 30)
        Me.AdvancedToolStripMenuItem.Text = "Advanced..."
        '
        'RepositionAllTreesToolStripMenuItem
        '
        Me.RepositionAllTreesToolStripMenuItem.Name = "RepositionAllTreesToolStripMenuItem"
        Me.RepositionAllTreesToolStripMenuItem.Size = New System.Drawing.Size(349, 30)
        Me.RepositionAllTreesToolStripMenuItem.Text = "Reposition All Trees and Targets"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(346, 6)
        '
        'RepositionDXFMapToolStripMenuItem
        '
        Me.RepositionDXFMapToolStripMenuItem.Name = "RepositionDXFMapToolStripMenuItem"
        Me.RepositionDXFMapToolStripMenuItem.Size = New System.Drawing.Size(349, 30)
        Me.RepositionDXFMapToolStripMenuItem.Text = "Reposition DXF Map"
        '
        'fbd
        '
        Me.fbd.RootFolder = System.Environment.SpecialFolder.Personal
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.PaleGreen
        Me.Panel1.Controls.Add(Me.status_path_lab)
        Me.Panel1.Controls.Add(Me.err_stat_lab)
        Me.Panel1.Controls.Add(Me.snapmode_lab)
        Me.Panel1.Controls.Add(Me.batt_lab)
        Me.Panel1.Controls.Add(Me.status_total_lab)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 637)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1337, 24)
        Me.Panel1.TabIndex = 19
        '
        'status_path_lab
        '
        Me.status_path_lab.BackColor = System.Drawing.Color.Lavender
        Me.status_path_lab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.status_path_lab.Location = New System.Drawing.Point(176, 0)
        Me.status_path_lab.Name = "status_path_lab"
        Me.status_path_lab.Size = New System.Drawing.Size(1019, 24)
        Me.status_path_lab.TabIndex = 0
        Me.status_path_lab.Text = "Label5"
        Me.status_path_lab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'err_stat_lab
        '
        Me.err_stat_lab.BackColor = System.Drawing.Color.Gainsboro
        Me.err_stat_lab.Dock = System.Windows.Forms.DockStyle.Left
        Me.err_stat_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.err_stat_lab.Location = New System.Drawing.Point(103, 0)
        Me.err_stat_lab.Name = "err_stat_lab"
        Me.err_stat_lab.Size = New System.Drawing.Size(73, 24)
        Me.err_stat_lab.TabIndex = 5
        Me.err_stat_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'batt_lab
        '
        Me.batt_lab.BackColor = System.Drawing.Color.GhostWhite
        Me.batt_lab.Dock = System.Windows.Forms.DockStyle.Right
        Me.batt_lab.Location = New System.Drawing.Point(1281, 0)
        Me.batt_lab.Name = "batt_lab"
        Me.batt_lab.Size = New System.Drawing.Size(56, 24)
        Me.batt_lab.TabIndex = 3
        Me.batt_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'status_total_lab
        '
        Me.status_total_lab.BackColor = System.Drawing.Color.GhostWhite
        Me.status_total_lab.Dock = System.Windows.Forms.DockStyle.Left
        Me.status_total_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.status_total_lab.Location = New System.Drawing.Point(0, 0)
        Me.status_total_lab.Name = "status_total_lab"
        Me.status_total_lab.Size = New System.Drawing.Size(103, 24)
        Me.status_total_lab.TabIndex = 1
        Me.status_total_lab.Text = "Label5"
        Me.status_total_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cms_clm_list
        '
        Me.cms_clm_list.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_clm_list.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EraseColumnContentsToolStripMenuItem1, Me.ToolStripSeparator12, Me.EnterTextToColumnToolStripMenuItem, Me.ToolStripMenuItem13, Me.SortToolStripMenuItem, Me.ToolStripSeparator48, Me.CopyColumnToColumnToolStripMenuItem, Me.ToolStripSeparator49, Me.ExtractNumberFromTextToolStripMenuItem, Me.ToolStripSeparator28, Me.MathOperationsToolStripMenuItem, Me.TextFormattingToolStripMenuItem, Me.ToolStripSeparator15, Me.ModifyColumnContentsToolStripMenuItem1, Me.ToolStripSeparator16, Me.RemoveMandatoryErrorCheckToolStripMenuItem})
        Me.cms_clm_list.Name = "cms_list"
        Me.cms_clm_list.ShowImageMargin = False
        Me.cms_clm_list.Size = New System.Drawing.Size(316, 340)
        '
        'EraseColumnContentsToolStripMenuItem1
        '
        Me.EraseColumnContentsToolStripMenuItem1.Name = "EraseColumnContentsToolStripMenuItem1"
        Me.EraseColumnContentsToolStripMenuItem1.Size = New System.Drawing.Size(315, 30)
        Me.EraseColumnContentsToolStripMenuItem1.Text = "Erase Column Contents"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(312, 6)
        '
        'EnterTextToColumnToolStripMenuItem
        '
        Me.EnterTextToColumnToolStripMenuItem.Name = "EnterTextToColumnToolStripMenuItem"
        Me.EnterTextToColumnToolStripMenuItem.Size = New System.Drawing.Size(315, 30)
        Me.EnterTextToColumnToolStripMenuItem.Text = "Set Column Text"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(315, 30)
        Me.ToolStripMenuItem13.Text = "ReNumber Column"
        '
        'SortToolStripMenuItem
        '
        Me.SortToolStripMenuItem.Name = "SortToolStripMenuItem"
        Me.SortToolStripMenuItem.Size = New System.Drawing.Size(315, 30)
        Me.SortToolStripMenuItem.Text = "Sort Column Numerically"
        '
        'ToolStripSeparator48
        '
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripSeparator48.Size = New System.Drawing.Size(312, 6)
        '
        'CopyColumnToColumnToolStripMenuItem
        '
        Me.CopyColumnToColumnToolStripMenuItem.Name = "CopyColumnToColumnToolStripMenuItem"
        Me.CopyColumnToColumnToolStripMenuItem.Size = New System.Drawing.Size(315, 30)
        Me.CopyColumnToColumnToolStripMenuItem.Text = "Copy Column to Column"
        '
        'ToolStripSeparator49
        '
        Me.ToolStripSeparator49.Name = "ToolStripSeparator49"
        Me.ToolStripSeparator49.Size = New System.Drawing.Size(312, 6)
        '
        'ExtractNumberFromTextToolStripMenuItem
        '
        Me.ExtractNumberFromTextToolStripMenuItem.Name = "ExtractNumberFromTextToolStripMenuItem"
        Me.ExtractNumberFromTextToolStripMenuItem.Size = New System.Drawing.Size(315, 30)
        Me.ExtractNumberFromTextToolStripMenuItem.Text = "Extract First Number from Text"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(312, 6)
        '
        'MathOperationsToolStripMenuItem
        '
        Me.MathOperationsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MultiplyAllValuesByNumberToolStripMenuItem1, Me.DivideAllValuesByNumberToolStripMenuItem1, Me.ToolStripSeparator23, Me.AddAllValluesWithNumberToolStripMenuItem, Me.SubtractAllValuesWithNumberToolStripMenuItem})
        Me.MathOperationsToolStripMenuItem.Name = "MathOperationsToolStripMenuItem"
        Me.MathOperationsToolStripMenuItem.Size = New System.Drawing.Size(315, 30)
        Me.MathOperationsToolStripMenuItem.Text = "Math Operations"
        '
        'MultiplyAllValuesByNumberToolStripMenuItem1
        '
        Me.MultiplyAllValuesByNumberToolStripMenuItem1.Name = "MultiplyAllValuesByNumberToolStripMenuItem1"
        Me.MultiplyAllValuesByNumberToolStripMenuItem1.Size = New System.Drawing.Size(351, 30)
        Me.MultiplyAllValuesByNumberToolStripMenuItem1.Text = "Multiply All Values by number"
        '
        'DivideAllValuesByNumberToolStripMenuItem1
        '
        Me.DivideAllValuesByNumberToolStripMenuItem1.Name = "DivideAllValuesByNumberToolStripMenuItem1"
        Me.DivideAllValuesByNumberToolStripMenuItem1.Size = New System.Drawing.Size(351, 30)
        Me.DivideAllValuesByNumberToolStripMenuItem1.Text = "Divide All Values by number"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(348, 6)
        '
        'AddAllValluesWithNumberToolStripMenuItem
        '
        Me.AddAllValluesWithNumberToolStripMenuItem.Name = "AddAllValluesWithNumberToolStripMenuItem"
        Me.AddAllValluesWithNumberToolStripMenuItem.Size = New System.Drawing.Size(351, 30)
        Me.AddAllValluesWithNumberToolStripMenuItem.Text = "Add all Values with number"
        '
        'SubtractAllValuesWithNumberToolStripMenuItem
        '
        Me.SubtractAllValuesWithNumberToolStripMenuItem.Name = "SubtractAllValuesWithNumberToolStripMenuItem"
        Me.SubtractAllValuesWithNumberToolStripMenuItem.Size = New System.Drawing.Size(351, 30)
        Me.SubtractAllValuesWithNumberToolStripMenuItem.Text = "Subtract all Values with number"
        '
        'TextFormattingToolStripMenuItem
        '
        Me.TextFormattingToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConvertToUpperCaseToolStripMenuItem, Me.ConvertToLowerCaseToolStripMenuItem})
        Me.TextFormattingToolStripMenuItem.Name = "TextFormattingToolStripMenuItem"
        Me.TextFormattingToolStripMenuItem.Size = New System.Drawing.Size(315, 30)
        Me.TextFormattingToolStripMenuItem.Text = "Text Formatting"
        '
        'ConvertToUpperCaseToolStripMenuItem
        '
        Me.ConvertToUpperCaseToolStripMenuItem.Name = "ConvertToUpperCaseToolStripMenuItem"
        Me.ConvertToUpperCaseToolStripMenuItem.Size = New System.Drawing.Size(274, 30)
        Me.ConvertToUpperCaseToolStripMenuItem.Text = "Convert to Upper Case"
        '
        'ConvertToLowerCaseToolStripMenuItem
        '
        Me.ConvertToLowerCaseToolStripMenuItem.Name = "ConvertToLowerCaseToolStripMenuItem"
        Me.ConvertToLowerCaseToolStripMenuItem.Size = New System.Drawing.Size(274, 30)
        Me.ConvertToLowerCaseToolStripMenuItem.Text = "Convert to Lower Case"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(312, 6)
        '
        'ModifyColumnContentsToolStripMenuItem1
        '
        Me.ModifyColumnContentsToolStripMenuItem1.Name = "ModifyColumnContentsToolStripMenuItem1"
        Me.ModifyColumnContentsToolStripMenuItem1.Size = New System.Drawing.Size(315, 30)
        Me.ModifyColumnContentsToolStripMenuItem1.Text = "Find/Replace Text"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(312, 6)
        '
        'RemoveMandatoryErrorCheckToolStripMenuItem
        '
        Me.RemoveMandatoryErrorCheckToolStripMenuItem.Name = "RemoveMandatoryErrorCheckToolStripMenuItem"
        Me.RemoveMandatoryErrorCheckToolStripMenuItem.Size = New System.Drawing.Size(315, 30)
        Me.RemoveMandatoryErrorCheckToolStripMenuItem.Text = "Toggle Mandatory Error Check"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(206, 6)
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(209, 22)
        Me.ToolStripMenuItem9.Text = "Copy Column Contents"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(209, 22)
        Me.ToolStripMenuItem10.Text = "Paste Column Contents"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(206, 6)
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(209, 22)
        Me.ToolStripMenuItem11.Text = "Modify Column Contents"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(209, 22)
        Me.ToolStripMenuItem8.Text = "Erase Column Contents"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator10, Me.ToolStripMenuItem9, Me.ToolStripMenuItem10, Me.ToolStripSeparator11, Me.ToolStripMenuItem11, Me.ToolStripMenuItem8})
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(125, 30)
        Me.ToolStripMenuItem7.Text = "Column"
        '
        'cms_setts
        '
        Me.cms_setts.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_setts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GridFontSizeToolStripMenuItem, Me.ToolStripSeparator24, Me.ModifyTemplateFieldsToolStripMenuItem, Me.FieldFunctionsToolStripMenuItem, Me.SetFieldOrderToolStripMenuItem, Me.ToolStripSeparator34, Me.ModifyXYZValuesToolStripMenuItem})
        Me.cms_setts.Name = "cms_setts"
        Me.cms_setts.ShowCheckMargin = True
        Me.cms_setts.ShowImageMargin = False
        Me.cms_setts.Size = New System.Drawing.Size(317, 166)
        '
        'GridFontSizeToolStripMenuItem
        '
        Me.GridFontSizeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SmallToolStripMenuItem, Me.LargeToolStripMenuItem})
        Me.GridFontSizeToolStripMenuItem.Name = "GridFontSizeToolStripMenuItem"
        Me.GridFontSizeToolStripMenuItem.Size = New System.Drawing.Size(316, 30)
        Me.GridFontSizeToolStripMenuItem.Text = "Grid Font Size"
        '
        'SmallToolStripMenuItem
        '
        Me.SmallToolStripMenuItem.Name = "SmallToolStripMenuItem"
        Me.SmallToolStripMenuItem.Size = New System.Drawing.Size(131, 30)
        Me.SmallToolStripMenuItem.Text = "Small"
        '
        'LargeToolStripMenuItem
        '
        Me.LargeToolStripMenuItem.Name = "LargeToolStripMenuItem"
        Me.LargeToolStripMenuItem.Size = New System.Drawing.Size(131, 30)
        Me.LargeToolStripMenuItem.Text = "Large"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(313, 6)
        '
        'ModifyTemplateFieldsToolStripMenuItem
        '
        Me.ModifyTemplateFieldsToolStripMenuItem.Name = "ModifyTemplateFieldsToolStripMenuItem"
        Me.ModifyTemplateFieldsToolStripMenuItem.Size = New System.Drawing.Size(316, 30)
        Me.ModifyTemplateFieldsToolStripMenuItem.Text = "ADJUST FIELD SETTINGS"
        '
        'FieldFunctionsToolStripMenuItem
        '
        Me.FieldFunctionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FieldSettingsHelpToolStripMenuItem, Me.ToolStripSeparator41, Me.ReloadDefaultFieldSettingsToolStripMenuItem, Me.ToolStripSeparator40, Me.SaveFieldSettingsAsDefaultSettingsToolStripMenuItem, Me.ToolStripSeparator39, Me.SaveFieldSettingsToFileToolStripMenuItem, Me.ToolStripSeparator27, Me.LoadFieldSettingsToolStripMenuItem, Me.ToolStripSeparator37, Me.ImportFieldSettingsFromDatabaseToolStripMenuItem, Me.ToolStripSeparator38, Me.ResetFieldsToDefaultSettingsToolStripMenuItem})
        Me.FieldFunctionsToolStripMenuItem.Name = "FieldFunctionsToolStripMenuItem"
        Me.FieldFunctionsToolStripMenuItem.Size = New System.Drawing.Size(316, 30)
        Me.FieldFunctionsToolStripMenuItem.Text = "Field Settings File Functions"
        '
        'FieldSettingsHelpToolStripMenuItem
        '
        Me.FieldSettingsHelpToolStripMenuItem.Name = "FieldSettingsHelpToolStripMenuItem"
        Me.FieldSettingsHelpToolStripMenuItem.Size = New System.Drawing.Size(397, 30)
        Me.FieldSettingsHelpToolStripMenuItem.Text = "Field Settings Help"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(394, 6)
        '
        'ReloadDefaultFieldSettingsToolStripMenuItem
        '
        Me.ReloadDefaultFieldSettingsToolStripMenuItem.Name = "ReloadDefaultFieldSettingsToolStripMenuItem"
        Me.ReloadDefaultFieldSettingsToolStripMenuItem.Size = New System.Drawing.Size(397, 30)
        Me.ReloadDefaultFieldSettingsToolStripMenuItem.Text = "Reload User Settings File"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(394, 6)
        '
        'SaveFieldSettingsAsDefaultSettingsToolStripMenuItem
        '
        Me.SaveFieldSettingsAsDefaultSettingsToolStripMenuItem.Name = "SaveFieldSettingsAsDefaultSettingsToolStripMenuItem"
        Me.SaveFieldSettingsAsDefaultSettingsToolStripMenuItem.Size = New System.Drawing.Size(397, 30)
        Me.SaveFieldSettingsAsDefaultSettingsToolStripMenuItem.Text = "Save as User Settings File"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(394, 6)
        '
        'SaveFieldSettingsToFileToolStripMenuItem
        '
        Me.SaveFieldSettingsToFileToolStripMenuItem.Name = "SaveFieldSettingsToFileToolStripMenuItem"
        Me.SaveFieldSettingsToFileToolStripMenuItem.Size = New System.Drawing.Size(397, 30)
        Me.SaveFieldSettingsToFileToolStripMenuItem.Text = "Export Settings to File..."
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(394, 6)
        '
        'LoadFieldSettingsToolStripMenuItem
        '
        Me.LoadFieldSettingsToolStripMenuItem.Name = "LoadFieldSettingsToolStripMenuItem"
        Me.LoadFieldSettingsToolStripMenuItem.Size = New System.Drawing.Size(397, 30)
        Me.LoadFieldSettingsToolStripMenuItem.Text = "Import Settings from File..."
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(394, 6)
        '
        'ImportFieldSettingsFromDatabaseToolStripMenuItem
        '
        Me.ImportFieldSettingsFromDatabaseToolStripMenuItem.Name = "ImportFieldSettingsFromDatabaseToolStripMenuItem"
        Me.ImportFieldSettingsFromDatabaseToolStripMenuItem.Size = New System.Drawing.Size(397, 30)
        Me.ImportFieldSettingsFromDatabaseToolStripMenuItem.Text = "Import Field Settings from Database..."
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(394, 6)
        '
        'ResetFieldsToDefaultSettingsToolStripMenuItem
        '
        Me.ResetFieldsToDefaultSettingsToolStripMenuItem.Name = "ResetFieldsToDefaultSettingsToolStripMenuItem"
        Me.ResetFieldsToDefaultSettingsToolStripMenuItem.Size = New System.Drawing.Size(397, 30)
        Me.ResetFieldsToDefaultSettingsToolStripMenuItem.Text = "Reset to Original Defaults"
        '
        'SetFieldOrderToolStripMenuItem
        '
        Me.SetFieldOrderToolStripMenuItem.Name = "SetFieldOrderToolStripMenuItem"
        Me.SetFieldOrderToolStripMenuItem.Size = New System.Drawing.Size(316, 30)
        Me.SetFieldOrderToolStripMenuItem.Text = "Set Field Order"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(313, 6)
        '
        'ModifyXYZValuesToolStripMenuItem
        '
        Me.ModifyXYZValuesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MultiplyAllXYZValuesBy1000ToolStripMenuItem, Me.ToolStripSeparator35, Me.DivideAllXYZValuesBy1000ToolStripMenuItem})
        Me.ModifyXYZValuesToolStripMenuItem.Name = "ModifyXYZValuesToolStripMenuItem"
        Me.ModifyXYZValuesToolStripMenuItem.Size = New System.Drawing.Size(316, 30)
        Me.ModifyXYZValuesToolStripMenuItem.Text = "Modify XYZ Values"
        '
        'MultiplyAllXYZValuesBy1000ToolStripMenuItem
        '
        Me.MultiplyAllXYZValuesBy1000ToolStripMenuItem.Name = "MultiplyAllXYZValuesBy1000ToolStripMenuItem"
        Me.MultiplyAllXYZValuesBy1000ToolStripMenuItem.Size = New System.Drawing.Size(348, 30)
        Me.MultiplyAllXYZValuesBy1000ToolStripMenuItem.Text = "Multiply All XYZ Values by 1000"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(345, 6)
        '
        'DivideAllXYZValuesBy1000ToolStripMenuItem
        '
        Me.DivideAllXYZValuesBy1000ToolStripMenuItem.Name = "DivideAllXYZValuesBy1000ToolStripMenuItem"
        Me.DivideAllXYZValuesBy1000ToolStripMenuItem.Size = New System.Drawing.Size(348, 30)
        Me.DivideAllXYZValuesBy1000ToolStripMenuItem.Text = "Divide All XYZ Values by 1000"
        '
        'HiToolStripMenuItem
        '
        Me.HiToolStripMenuItem.Name = "HiToolStripMenuItem"
        Me.HiToolStripMenuItem.Size = New System.Drawing.Size(107, 34)
        Me.HiToolStripMenuItem.Text = "Keep"
        '
        'YouToolStripMenuItem
        '
        Me.YouToolStripMenuItem.BackColor = System.Drawing.Color.Orange
        Me.YouToolStripMenuItem.Name = "YouToolStripMenuItem"
        Me.YouToolStripMenuItem.ShowShortcutKeys = False
        Me.YouToolStripMenuItem.Size = New System.Drawing.Size(107, 34)
        Me.YouToolStripMenuItem.Text = "fss"
        '
        'axon_strip
        '
        Me.axon_strip.BackColor = System.Drawing.Color.Beige
        Me.axon_strip.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.axon_strip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HiToolStripMenuItem, Me.YouToolStripMenuItem})
        Me.axon_strip.Name = "axon_strip"
        Me.axon_strip.ShowImageMargin = False
        Me.axon_strip.Size = New System.Drawing.Size(108, 72)
        '
        'shad_strip
        '
        Me.shad_strip.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.shad_strip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.January21stNoonToolStripMenuItem, Me.February21stNoonToolStripMenuItem, Me.March21stNoonToolStripMenuItem, Me.April21stNoonToolStripMenuItem, Me.May21stNoonToolStripMenuItem, Me.June21stNoonToolStripMenuItem, Me.July21stNoonToolStripMenuItem, Me.August21stNoonToolStripMenuItem, Me.September21stNoonToolStripMenuItem, Me.October21stNoonToolStripMenuItem, Me.November21stNoonToolStripMenuItem, Me.December21stNoonToolStripMenuItem})
        Me.shad_strip.Name = "cms_setts"
        Me.shad_strip.ShowCheckMargin = True
        Me.shad_strip.ShowImageMargin = False
        Me.shad_strip.Size = New System.Drawing.Size(267, 364)
        '
        'January21stNoonToolStripMenuItem
        '
        Me.January21stNoonToolStripMenuItem.Name = "January21stNoonToolStripMenuItem"
        Me.January21stNoonToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.January21stNoonToolStripMenuItem.Text = "January 21st Noon"
        '
        'February21stNoonToolStripMenuItem
        '
        Me.February21stNoonToolStripMenuItem.Name = "February21stNoonToolStripMenuItem"
        Me.February21stNoonToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.February21stNoonToolStripMenuItem.Text = "February 21st Noon"
        '
        'March21stNoonToolStripMenuItem
        '
        Me.March21stNoonToolStripMenuItem.Name = "March21stNoonToolStripMenuItem"
        Me.March21stNoonToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.March21stNoonToolStripMenuItem.Text = "March 21st Noon"
        '
        'April21stNoonToolStripMenuItem
        '
        Me.April21stNoonToolStripMenuItem.Name = "April21stNoonToolStripMenuItem"
        Me.April21stNoonToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.April21stNoonToolStripMenuItem.Text = "April 21st Noon"
        '
        'May21stNoonToolStripMenuItem
        '
        Me.May21stNoonToolStripMenuItem.Name = "May21stNoonToolStripMenuItem"
        Me.May21stNoonToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.May21stNoonToolStripMenuItem.Text = "May 21st Noon"
        '
        'June21stNoonToolStripMenuItem
        '
        Me.June21stNoonToolStripMenuItem.Name = "June21stNoonToolStripMenuItem"
        Me.June21stNoonToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.June21stNoonToolStripMenuItem.Text = "June 21st Noon"
        '
        'July21stNoonToolStripMenuItem
        '
        Me.July21stNoonToolStripMenuItem.Name = "July21stNoonToolStripMenuItem"
        Me.July21stNoonToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.July21stNoonToolStripMenuItem.Text = "July 21st Noon"
        '
        'August21stNoonToolStripMenuItem
        '
        Me.August21stNoonToolStripMenuItem.Name = "August21stNoonToolStripMenuItem"
        Me.August21stNoonToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.August21stNoonToolStripMenuItem.Text = "August 21st Noon"
        '
        'September21stNoonToolStripMenuItem
        '
        Me.September21stNoonToolStripMenuItem.Name = "September21stNoonToolStripMenuItem"
        Me.September21stNoonToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.September21stNoonToolStripMenuItem.Text = "September 21st Noon"
        '
        'October21stNoonToolStripMenuItem
        '
        Me.October21stNoonToolStripMenuItem.Name = "October21stNoonToolStripMenuItem"
        Me.October21stNoonToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.October21stNoonToolStripMenuItem.Text = "October 21st Noon"
        '
        'November21stNoonToolStripMenuItem
        '
        Me.November21stNoonToolStripMenuItem.Name = "November21stNoonToolStripMenuItem"
        Me.November21stNoonToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.November21stNoonToolStripMenuItem.Text = "November 21st Noon"
        '
        'December21stNoonToolStripMenuItem
        '
        Me.December21stNoonToolStripMenuItem.Name = "December21stNoonToolStripMenuItem"
        Me.December21stNoonToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.December21stNoonToolStripMenuItem.Text = "December 21st Noon"
        '
        'cms_poly
        '
        Me.cms_poly.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_poly.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RePlotToolStripMenuItem, Me.ToolStripSeparator25, Me.ToolStripMenuItem12, Me.ToolStripSeparator13, Me.ToolStripMenuItem14, Me.ToolStripSeparator29, Me.DeleteAreaToolStripMenuItem, Me.ToolStripSeparator33, Me.ToolStripMenuItem22, Me.ToolStripSeparator55, Me.cms_add_area_vertex, Me.cms_del_area_vertex})
        Me.cms_poly.Name = "cms_list"
        Me.cms_poly.ShowImageMargin = False
        Me.cms_poly.Size = New System.Drawing.Size(248, 244)
        '
        'RePlotToolStripMenuItem
        '
        Me.RePlotToolStripMenuItem.Name = "RePlotToolStripMenuItem"
        Me.RePlotToolStripMenuItem.Size = New System.Drawing.Size(247, 30)
        Me.RePlotToolStripMenuItem.Text = "Re-Plot"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(244, 6)
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(247, 30)
        Me.ToolStripMenuItem12.Text = "Rename Area"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(244, 6)
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(247, 30)
        Me.ToolStripMenuItem14.Text = "Zoom Area"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(244, 6)
        '
        'DeleteAreaToolStripMenuItem
        '
        Me.DeleteAreaToolStripMenuItem.Name = "DeleteAreaToolStripMenuItem"
        Me.DeleteAreaToolStripMenuItem.Size = New System.Drawing.Size(247, 30)
        Me.DeleteAreaToolStripMenuItem.Text = "Delete Area"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(244, 6)
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(247, 30)
        Me.ToolStripMenuItem22.Text = "Delete All Areas"
        '
        'ToolStripSeparator55
        '
        Me.ToolStripSeparator55.Name = "ToolStripSeparator55"
        Me.ToolStripSeparator55.Size = New System.Drawing.Size(244, 6)
        '
        'cms_add_area_vertex
        '
        Me.cms_add_area_vertex.Name = "cms_add_area_vertex"
        Me.cms_add_area_vertex.Size = New System.Drawing.Size(247, 30)
        Me.cms_add_area_vertex.Text = "Add Vertex"
        '
        'cms_del_area_vertex
        '
        Me.cms_del_area_vertex.Name = "cms_del_area_vertex"
        Me.cms_del_area_vertex.Size = New System.Drawing.Size(247, 30)
        Me.cms_del_area_vertex.Text = "Delete Selected Vertex"
        '
        'cms_tree_Rclick
        '
        Me.cms_tree_Rclick.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_tree_Rclick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cms_replot_s_vertice, Me.cms_delete_s_vertice, Me.cms_add_vertice, Me.ToolStripSeparator54, Me.ToolStripMenuItem15, Me.ToolStripSeparator14, Me.ToolStripMenuItem17, Me.ToolStripSeparator20, Me.DeleteTreeToolStripMenuItem, Me.ToolStripSeparator26, Me.DisableEnableToolStripMenuItem})
        Me.cms_tree_Rclick.Name = "cms_list"
        Me.cms_tree_Rclick.ShowImageMargin = False
        Me.cms_tree_Rclick.Size = New System.Drawing.Size(253, 238)
        '
        'cms_replot_s_vertice
        '
        Me.cms_replot_s_vertice.Name = "cms_replot_s_vertice"
        Me.cms_replot_s_vertice.Size = New System.Drawing.Size(252, 30)
        Me.cms_replot_s_vertice.Text = "Replot Selected Vertice"
        '
        'cms_delete_s_vertice
        '
        Me.cms_delete_s_vertice.Name = "cms_delete_s_vertice"
        Me.cms_delete_s_vertice.Size = New System.Drawing.Size(252, 30)
        Me.cms_delete_s_vertice.Text = "Delete Selected Vertice"
        '
        'cms_add_vertice
        '
        Me.cms_add_vertice.Name = "cms_add_vertice"
        Me.cms_add_vertice.Size = New System.Drawing.Size(252, 30)
        Me.cms_add_vertice.Text = "Add New Vertice"
        '
        'ToolStripSeparator54
        '
        Me.ToolStripSeparator54.Name = "ToolStripSeparator54"
        Me.ToolStripSeparator54.Size = New System.Drawing.Size(249, 6)
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(252, 30)
        Me.ToolStripMenuItem15.Text = "Edit Tree"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(249, 6)
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(252, 30)
        Me.ToolStripMenuItem17.Text = "Zoom Tree"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(249, 6)
        '
        'DeleteTreeToolStripMenuItem
        '
        Me.DeleteTreeToolStripMenuItem.Name = "DeleteTreeToolStripMenuItem"
        Me.DeleteTreeToolStripMenuItem.Size = New System.Drawing.Size(252, 30)
        Me.DeleteTreeToolStripMenuItem.Text = "Delete Tree"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(249, 6)
        '
        'DisableEnableToolStripMenuItem
        '
        Me.DisableEnableToolStripMenuItem.Name = "DisableEnableToolStripMenuItem"
        Me.DisableEnableToolStripMenuItem.Size = New System.Drawing.Size(252, 30)
        Me.DisableEnableToolStripMenuItem.Text = "Disable/Enable"
        '
        'cms_polyadd_Rclicka
        '
        Me.cms_polyadd_Rclicka.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_polyadd_Rclicka.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem18, Me.ToolStripSeparator30, Me.ToolStripMenuItem19})
        Me.cms_polyadd_Rclicka.Name = "cms_list"
        Me.cms_polyadd_Rclicka.ShowImageMargin = False
        Me.cms_polyadd_Rclicka.Size = New System.Drawing.Size(163, 70)
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(162, 30)
        Me.ToolStripMenuItem18.Text = "Close Shape"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(159, 6)
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(162, 30)
        Me.ToolStripMenuItem19.Text = "Cancel"
        '
        'cms_treeplot_Rclicka
        '
        Me.cms_treeplot_Rclicka.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_treeplot_Rclicka.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem20, Me.ToolStripSeparator32, Me.ToolStripMenuItem21})
        Me.cms_treeplot_Rclicka.Name = "cms_list"
        Me.cms_treeplot_Rclicka.ShowImageMargin = False
        Me.cms_treeplot_Rclicka.Size = New System.Drawing.Size(130, 70)
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(129, 30)
        Me.ToolStripMenuItem20.Text = "Finished"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(126, 6)
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(129, 30)
        Me.ToolStripMenuItem21.Text = "Cancel"
        '
        'cms_list_func
        '
        Me.cms_list_func.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_list_func.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem38, Me.ToolStripSeparator36, Me.DeleteAllRowsUsingXYLinesToolStripMenuItem})
        Me.cms_list_func.Name = "cms_list"
        Me.cms_list_func.ShowImageMargin = False
        Me.cms_list_func.Size = New System.Drawing.Size(315, 70)
        '
        'ToolStripMenuItem38
        '
        Me.ToolStripMenuItem38.Name = "ToolStripMenuItem38"
        Me.ToolStripMenuItem38.Size = New System.Drawing.Size(314, 30)
        Me.ToolStripMenuItem38.Text = "Delete All Rows with Errors"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(311, 6)
        '
        'DeleteAllRowsUsingXYLinesToolStripMenuItem
        '
        Me.DeleteAllRowsUsingXYLinesToolStripMenuItem.Name = "DeleteAllRowsUsingXYLinesToolStripMenuItem"
        Me.DeleteAllRowsUsingXYLinesToolStripMenuItem.Size = New System.Drawing.Size(314, 30)
        Me.DeleteAllRowsUsingXYLinesToolStripMenuItem.Text = "Delete All Rows using XY Lines"
        '
        'cms_house
        '
        Me.cms_house.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_house.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem23, Me.ToolStripSeparator44, Me.ToolStripMenuItem24, Me.ToolStripSeparator45, Me.ToolStripMenuItem25, Me.ToolStripSeparator46, Me.ToolStripMenuItem26, Me.ToolStripSeparator47, Me.ToolStripMenuItem27, Me.ToolStripSeparator56, Me.cms_del_house_vertex, Me.cms_add_house_vertex})
        Me.cms_house.Name = "cms_list"
        Me.cms_house.ShowImageMargin = False
        Me.cms_house.Size = New System.Drawing.Size(248, 244)
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(247, 30)
        Me.ToolStripMenuItem23.Text = "Re-Plot"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(244, 6)
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(247, 30)
        Me.ToolStripMenuItem24.Text = "Rename Structure"
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(244, 6)
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(247, 30)
        Me.ToolStripMenuItem25.Text = "Zoom Structure"
        '
        'ToolStripSeparator46
        '
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(244, 6)
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Size = New System.Drawing.Size(247, 30)
        Me.ToolStripMenuItem26.Text = "Delete Structure"
        '
        'ToolStripSeparator47
        '
        Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
        Me.ToolStripSeparator47.Size = New System.Drawing.Size(244, 6)
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(247, 30)
        Me.ToolStripMenuItem27.Text = "Delete All Structures"
        '
        'ToolStripSeparator56
        '
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(244, 6)
        '
        'cms_del_house_vertex
        '
        Me.cms_del_house_vertex.Name = "cms_del_house_vertex"
        Me.cms_del_house_vertex.Size = New System.Drawing.Size(247, 30)
        Me.cms_del_house_vertex.Text = "Delete Selected Vertex"
        '
        'cms_add_house_vertex
        '
        Me.cms_add_house_vertex.Name = "cms_add_house_vertex"
        Me.cms_add_house_vertex.Size = New System.Drawing.Size(247, 30)
        Me.cms_add_house_vertex.Text = "Add Vertex"
        '
        'cms_image
        '
        Me.cms_image.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_image.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem28, Me.ToolStripMenuItem29, Me.ToolStripMenuItem30, Me.ToolStripMenuItem31, Me.ToolStripSeparator51, Me.ToolStripMenuItem32, Me.HiseShowImageToolStripMenuItem, Me.RemoveImageToolStripMenuItem})
        Me.cms_image.Name = "cms_list"
        Me.cms_image.ShowImageMargin = False
        Me.cms_image.Size = New System.Drawing.Size(430, 220)
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Size = New System.Drawing.Size(429, 30)
        Me.ToolStripMenuItem28.Text = "Scale Image X/Y Axis using Known Distance "
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Size = New System.Drawing.Size(429, 30)
        Me.ToolStripMenuItem29.Text = "Scale Image X Axis using Known Distance"
        '
        'ToolStripMenuItem30
        '
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        Me.ToolStripMenuItem30.Size = New System.Drawing.Size(429, 30)
        Me.ToolStripMenuItem30.Text = "Scale Image Y Axis using Known Distance"
        '
        'ToolStripMenuItem31
        '
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        Me.ToolStripMenuItem31.Size = New System.Drawing.Size(429, 30)
        Me.ToolStripMenuItem31.Text = "Scale Image using 4 Pick Points"
        '
        'ToolStripSeparator51
        '
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(426, 6)
        '
        'ToolStripMenuItem32
        '
        Me.ToolStripMenuItem32.Name = "ToolStripMenuItem32"
        Me.ToolStripMenuItem32.Size = New System.Drawing.Size(429, 30)
        Me.ToolStripMenuItem32.Text = "Reset X/Y Scale Axis"
        '
        'HiseShowImageToolStripMenuItem
        '
        Me.HiseShowImageToolStripMenuItem.Name = "HiseShowImageToolStripMenuItem"
        Me.HiseShowImageToolStripMenuItem.Size = New System.Drawing.Size(429, 30)
        Me.HiseShowImageToolStripMenuItem.Text = "Hide/Show Image"
        '
        'RemoveImageToolStripMenuItem
        '
        Me.RemoveImageToolStripMenuItem.Name = "RemoveImageToolStripMenuItem"
        Me.RemoveImageToolStripMenuItem.Size = New System.Drawing.Size(429, 30)
        Me.RemoveImageToolStripMenuItem.Text = "Remove Image"
        '
        'ToolStripMenuItem33
        '
        Me.ToolStripMenuItem33.Image = My.Resources.Resources.anim1
        Me.ToolStripMenuItem33.Name = "ToolStripMenuItem33"
        Me.ToolStripMenuItem33.Size = New System.Drawing.Size(342, 30)
        Me.ToolStripMenuItem33.Text = "Point Target Menu"
        '
        'cms_pt
        '
        Me.cms_pt.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_pt.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReplotToolStripMenuItem1, Me.ToolStripSeparator42, Me.ToolStripMenuItem35, Me.ToolStripSeparator50, Me.ToolStripMenuItem36, Me.ToolStripSeparator52, Me.ToolStripMenuItem37, Me.ToolStripSeparator53, Me.ToolStripMenuItem39})
        Me.cms_pt.Name = "cms_list"
        Me.cms_pt.ShowImageMargin = False
        Me.cms_pt.Size = New System.Drawing.Size(197, 178)
        '
        'ReplotToolStripMenuItem1
        '
        Me.ReplotToolStripMenuItem1.Name = "ReplotToolStripMenuItem1"
        Me.ReplotToolStripMenuItem1.Size = New System.Drawing.Size(196, 30)
        Me.ReplotToolStripMenuItem1.Text = "Replot"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuItem35
        '
        Me.ToolStripMenuItem35.Name = "ToolStripMenuItem35"
        Me.ToolStripMenuItem35.Size = New System.Drawing.Size(196, 30)
        Me.ToolStripMenuItem35.Text = "Rename Point"
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuItem36
        '
        Me.ToolStripMenuItem36.Name = "ToolStripMenuItem36"
        Me.ToolStripMenuItem36.Size = New System.Drawing.Size(196, 30)
        Me.ToolStripMenuItem36.Text = "Zoom Point"
        '
        'ToolStripSeparator52
        '
        Me.ToolStripSeparator52.Name = "ToolStripSeparator52"
        Me.ToolStripSeparator52.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuItem37
        '
        Me.ToolStripMenuItem37.Name = "ToolStripMenuItem37"
        Me.ToolStripMenuItem37.Size = New System.Drawing.Size(196, 30)
        Me.ToolStripMenuItem37.Text = "Delete Point"
        '
        'ToolStripSeparator53
        '
        Me.ToolStripSeparator53.Name = "ToolStripSeparator53"
        Me.ToolStripSeparator53.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuItem39
        '
        Me.ToolStripMenuItem39.Name = "ToolStripMenuItem39"
        Me.ToolStripMenuItem39.Size = New System.Drawing.Size(196, 30)
        Me.ToolStripMenuItem39.Text = "Delete All Points"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1337, 661)
        Me.Controls.Add(Me.main_pana)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.header_pana)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(400, 300)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel2.ResumeLayout(False)
        Me.cms_list.ResumeLayout(False)
        Me.list_pana.ResumeLayout(False)
        CType(Me.lpb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.map_pana.ResumeLayout(False)
        Me.in_out_pana.ResumeLayout(False)
        CType(Me.mpb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sidebar_pana.ResumeLayout(False)
        Me.sidebar_pana.PerformLayout()
        Me.mbar_tima.ResumeLayout(False)
        Me.menu_pana.ResumeLayout(False)
        Me.mbar_pt.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.mbar_house.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.mbar_anim.ResumeLayout(False)
        Me.mbar_area.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.mbar_rotate.ResumeLayout(False)
        CType(Me.rot_nu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mbar_cancel.ResumeLayout(False)
        Me.mbar_circs.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.mbar_multi2.ResumeLayout(False)
        Me.mbar_multi1.ResumeLayout(False)
        Me.mbar_select.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.main_3_pana.ResumeLayout(False)
        Me.main_2_pana.ResumeLayout(False)
        Me.header_pana.ResumeLayout(False)
        Me.wb_slider.ResumeLayout(False)
        Me.main_pana.ResumeLayout(False)
        Me.cms_map.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.cms_clm_list.ResumeLayout(False)
        Me.cms_setts.ResumeLayout(False)
        Me.axon_strip.ResumeLayout(False)
        Me.shad_strip.ResumeLayout(False)
        Me.cms_poly.ResumeLayout(False)
        Me.cms_tree_Rclick.ResumeLayout(False)
        Me.cms_polyadd_Rclicka.ResumeLayout(False)
        Me.cms_treeplot_Rclicka.ResumeLayout(False)
        Me.cms_list_func.ResumeLayout(False)
        Me.cms_house.ResumeLayout(False)
        Me.cms_image.ResumeLayout(False)
        Me.cms_pt.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
