Imports System.Math
Imports System.Drawing.Bitmap
Imports System.Drawing.Color

Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(Form1))
		Me.pb_main = New System.Windows.Forms.PictureBox
		Me.rc_menu = New System.Windows.Forms.ContextMenu
		Me.MenuItem20 = New System.Windows.Forms.MenuItem
		Me.MenuItem3 = New System.Windows.Forms.MenuItem
		Me.rc_et = New System.Windows.Forms.MenuItem
		Me.MenuItem45 = New System.Windows.Forms.MenuItem
		Me.rc_eon = New System.Windows.Forms.MenuItem
		Me.rc_eoh = New System.Windows.Forms.MenuItem
		Me.MenuItem27 = New System.Windows.Forms.MenuItem
		Me.rtc_lao = New System.Windows.Forms.MenuItem
		Me.vb_hsb = New System.Windows.Forms.HScrollBar
		Me.vb_vsb = New System.Windows.Forms.VScrollBar
		Me.mpan = New System.Windows.Forms.Panel
		Me.time_box = New System.Windows.Forms.GroupBox
		Me.nu_lab = New System.Windows.Forms.Label
		Me.yr_lab = New System.Windows.Forms.Label
		Me.stm_lab = New System.Windows.Forms.Label
		Me.Button4 = New System.Windows.Forms.Button
		Me.Button3 = New System.Windows.Forms.Button
		Me.Button2 = New System.Windows.Forms.Button
		Me.Button1 = New System.Windows.Forms.Button
		Me.tdate_lab = New System.Windows.Forms.Label
		Me.mlab = New System.Windows.Forms.Label
		Me.dlab = New System.Windows.Forms.Label
		Me.ml2_but = New System.Windows.Forms.Button
		Me.mr2_but = New System.Windows.Forms.Button
		Me.mbut = New System.Windows.Forms.Label
		Me.ml_but = New System.Windows.Forms.Button
		Me.mr_but = New System.Windows.Forms.Button
		Me.hlab = New System.Windows.Forms.Label
		Me.hl_but = New System.Windows.Forms.Button
		Me.hr_but = New System.Windows.Forms.Button
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.nov_k = New System.Windows.Forms.Label
		Me.jan_k = New System.Windows.Forms.Label
		Me.jun_k = New System.Windows.Forms.Label
		Me.jul_k = New System.Windows.Forms.Label
		Me.may_k = New System.Windows.Forms.Label
		Me.aug_k = New System.Windows.Forms.Label
		Me.apr_k = New System.Windows.Forms.Label
		Me.sep_k = New System.Windows.Forms.Label
		Me.mar_k = New System.Windows.Forms.Label
		Me.oct_k = New System.Windows.Forms.Label
		Me.feb_k = New System.Windows.Forms.Label
		Me.dec_k = New System.Windows.Forms.Label
		Me.zoomin_but = New System.Windows.Forms.Button
		Me.zoomout_but = New System.Windows.Forms.Button
		Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
		Me.fm = New System.Windows.Forms.MenuItem
		Me.MenuItem29 = New System.Windows.Forms.MenuItem
		Me.MenuItem2 = New System.Windows.Forms.MenuItem
		Me.fm_open = New System.Windows.Forms.MenuItem
		Me.MenuItem26 = New System.Windows.Forms.MenuItem
		Me.fm_save = New System.Windows.Forms.MenuItem
		Me.MenuItem4 = New System.Windows.Forms.MenuItem
		Me.MenuItem62 = New System.Windows.Forms.MenuItem
		Me.MenuItem60 = New System.Windows.Forms.MenuItem
		Me.pmen = New System.Windows.Forms.MenuItem
		Me.MenuItem32 = New System.Windows.Forms.MenuItem
		Me.MenuItem36 = New System.Windows.Forms.MenuItem
		Me.MenuItem37 = New System.Windows.Forms.MenuItem
		Me.MenuItem11 = New System.Windows.Forms.MenuItem
		Me.exp_ts = New System.Windows.Forms.MenuItem
		Me.exp_dts = New System.Windows.Forms.MenuItem
		Me.MenuItem22 = New System.Windows.Forms.MenuItem
		Me.MenuItem1 = New System.Windows.Forms.MenuItem
		Me.MenuItem15 = New System.Windows.Forms.MenuItem
		Me.MenuItem33 = New System.Windows.Forms.MenuItem
		Me.MenuItem57 = New System.Windows.Forms.MenuItem
		Me.MenuItem58 = New System.Windows.Forms.MenuItem
		Me.fm_quit = New System.Windows.Forms.MenuItem
		Me.MenuItem53 = New System.Windows.Forms.MenuItem
		Me.sl1 = New System.Windows.Forms.MenuItem
		Me.sl2 = New System.Windows.Forms.MenuItem
		Me.sl3 = New System.Windows.Forms.MenuItem
		Me.sl4 = New System.Windows.Forms.MenuItem
		Me.sl5 = New System.Windows.Forms.MenuItem
		Me.vm = New System.Windows.Forms.MenuItem
		Me.pzm = New System.Windows.Forms.MenuItem
		Me.MenuItem8 = New System.Windows.Forms.MenuItem
		Me.MenuItem10 = New System.Windows.Forms.MenuItem
		Me.zwm = New System.Windows.Forms.MenuItem
		Me.zct1 = New System.Windows.Forms.MenuItem
		Me.MenuItem17 = New System.Windows.Forms.MenuItem
		Me.MenuItem24 = New System.Windows.Forms.MenuItem
		Me.sdv = New System.Windows.Forms.MenuItem
		Me.MenuItem6 = New System.Windows.Forms.MenuItem
		Me.sg = New System.Windows.Forms.MenuItem
		Me.MenuItem41 = New System.Windows.Forms.MenuItem
		Me.MenuItem42 = New System.Windows.Forms.MenuItem
		Me.MenuItem28 = New System.Windows.Forms.MenuItem
		Me.MenuItem43 = New System.Windows.Forms.MenuItem
		Me.MenuItem31 = New System.Windows.Forms.MenuItem
		Me.MenuItem44 = New System.Windows.Forms.MenuItem
		Me.gs250 = New System.Windows.Forms.MenuItem
		Me.gs1 = New System.Windows.Forms.MenuItem
		Me.gs2 = New System.Windows.Forms.MenuItem
		Me.gs5 = New System.Windows.Forms.MenuItem
		Me.gs10 = New System.Windows.Forms.MenuItem
		Me.MenuItem40 = New System.Windows.Forms.MenuItem
		Me.MenuItem38 = New System.Windows.Forms.MenuItem
		Me.sdw = New System.Windows.Forms.MenuItem
		Me.stw = New System.Windows.Forms.MenuItem
		Me.scm = New System.Windows.Forms.MenuItem
		Me.ssi = New System.Windows.Forms.MenuItem
		Me.cmp = New System.Windows.Forms.MenuItem
		Me.MenuItem67 = New System.Windows.Forms.MenuItem
		Me.MenuItem68 = New System.Windows.Forms.MenuItem
		Me.lctt = New System.Windows.Forms.MenuItem
		Me.utth = New System.Windows.Forms.MenuItem
		Me.dtb = New System.Windows.Forms.MenuItem
		Me.fp = New System.Windows.Forms.MenuItem
		Me.cp = New System.Windows.Forms.MenuItem
		Me.ipff = New System.Windows.Forms.MenuItem
		Me.ppfc = New System.Windows.Forms.MenuItem
		Me.MenuItem19 = New System.Windows.Forms.MenuItem
		Me.fp_sg = New System.Windows.Forms.MenuItem
		Me.MenuItem30 = New System.Windows.Forms.MenuItem
		Me.spg = New System.Windows.Forms.MenuItem
		Me.apo = New System.Windows.Forms.MenuItem
		Me.tm = New System.Windows.Forms.MenuItem
		Me.par_menu = New System.Windows.Forms.MenuItem
		Me.st_menu = New System.Windows.Forms.MenuItem
		Me.MenuItem39 = New System.Windows.Forms.MenuItem
		Me.me_ect = New System.Windows.Forms.MenuItem
		Me.atree_m = New System.Windows.Forms.MenuItem
		Me.del_mt = New System.Windows.Forms.MenuItem
		Me.MenuItem21 = New System.Windows.Forms.MenuItem
		Me.sttag = New System.Windows.Forms.MenuItem
		Me.sco = New System.Windows.Forms.MenuItem
		Me.ubcl = New System.Windows.Forms.MenuItem
		Me.sca = New System.Windows.Forms.MenuItem
		Me.sm = New System.Windows.Forms.MenuItem
		Me.pcto = New System.Windows.Forms.MenuItem
		Me.MenuItem12 = New System.Windows.Forms.MenuItem
		Me.ttm = New System.Windows.Forms.MenuItem
		Me.dtm = New System.Windows.Forms.MenuItem
		Me.boxo = New System.Windows.Forms.MenuItem
		Me.MenuItem9 = New System.Windows.Forms.MenuItem
		Me.aso_menu = New System.Windows.Forms.MenuItem
		Me.baxo_menu = New System.Windows.Forms.MenuItem
		Me.xatso_menu = New System.Windows.Forms.MenuItem
		Me.MenuItem14 = New System.Windows.Forms.MenuItem
		Me.osao = New System.Windows.Forms.MenuItem
		Me.hoasox = New System.Windows.Forms.MenuItem
		Me.MenuItem25 = New System.Windows.Forms.MenuItem
		Me.ssd = New System.Windows.Forms.MenuItem
		Me.hov = New System.Windows.Forms.MenuItem
		Me.ubso = New System.Windows.Forms.MenuItem
		Me.ms = New System.Windows.Forms.MenuItem
		Me.ust = New System.Windows.Forms.MenuItem
		Me.ult = New System.Windows.Forms.MenuItem
		Me.MenuItem59 = New System.Windows.Forms.MenuItem
		Me.ltp = New System.Windows.Forms.MenuItem
		Me.MenuItem16 = New System.Windows.Forms.MenuItem
		Me.MenuItem46 = New System.Windows.Forms.MenuItem
		Me.om = New System.Windows.Forms.MenuItem
		Me.are_menu = New System.Windows.Forms.MenuItem
		Me.ap_menu = New System.Windows.Forms.MenuItem
		Me.MenuItem50 = New System.Windows.Forms.MenuItem
		Me.harea = New System.Windows.Forms.MenuItem
		Me.MenuItem35 = New System.Windows.Forms.MenuItem
		Me.aeb = New System.Windows.Forms.MenuItem
		Me.apb = New System.Windows.Forms.MenuItem
		Me.darea = New System.Windows.Forms.MenuItem
		Me.MenuItem34 = New System.Windows.Forms.MenuItem
		Me.ehgt = New System.Windows.Forms.MenuItem
		Me.ear = New System.Windows.Forms.MenuItem
		Me.MenuItem13 = New System.Windows.Forms.MenuItem
		Me.adj_ao = New System.Windows.Forms.MenuItem
		Me.mt = New System.Windows.Forms.MenuItem
		Me.oaw = New System.Windows.Forms.MenuItem
		Me.MenuItem23 = New System.Windows.Forms.MenuItem
		Me.mt_mftc = New System.Windows.Forms.MenuItem
		Me.mt_mdtp = New System.Windows.Forms.MenuItem
		Me.MenuItem18 = New System.Windows.Forms.MenuItem
		Me.ith_m = New System.Windows.Forms.MenuItem
		Me.MenuItem48 = New System.Windows.Forms.MenuItem
		Me.MenuItem47 = New System.Windows.Forms.MenuItem
		Me.ith_25p = New System.Windows.Forms.MenuItem
		Me.ith_33p = New System.Windows.Forms.MenuItem
		Me.ith_50p = New System.Windows.Forms.MenuItem
		Me.ith_100p = New System.Windows.Forms.MenuItem
		Me.MenuItem52 = New System.Windows.Forms.MenuItem
		Me.ith_2m = New System.Windows.Forms.MenuItem
		Me.ith_5m = New System.Windows.Forms.MenuItem
		Me.ith_10m = New System.Windows.Forms.MenuItem
		Me.ics_m = New System.Windows.Forms.MenuItem
		Me.MenuItem51 = New System.Windows.Forms.MenuItem
		Me.MenuItem49 = New System.Windows.Forms.MenuItem
		Me.ics_10p = New System.Windows.Forms.MenuItem
		Me.ics_25p = New System.Windows.Forms.MenuItem
		Me.ics_33p = New System.Windows.Forms.MenuItem
		Me.ics_50p = New System.Windows.Forms.MenuItem
		Me.ics_100p = New System.Windows.Forms.MenuItem
		Me.MenuItem61 = New System.Windows.Forms.MenuItem
		Me.ics_2m = New System.Windows.Forms.MenuItem
		Me.ics_3m = New System.Windows.Forms.MenuItem
		Me.ics_5m = New System.Windows.Forms.MenuItem
		Me.ics_10m = New System.Windows.Forms.MenuItem
		Me.hm = New System.Windows.Forms.MenuItem
		Me.MenuItem54 = New System.Windows.Forms.MenuItem
		Me.MenuItem56 = New System.Windows.Forms.MenuItem
		Me.MenuItem55 = New System.Windows.Forms.MenuItem
		Me.MenuItem7 = New System.Windows.Forms.MenuItem
		Me.MenuItem5 = New System.Windows.Forms.MenuItem
		Me.sop_lab = New System.Windows.Forms.Label
		Me.pro_lab = New System.Windows.Forms.Label
		Me.ofd = New System.Windows.Forms.OpenFileDialog
		Me.pdoc = New System.Drawing.Printing.PrintDocument
		Me.pdia = New System.Windows.Forms.PrintDialog
		Me.warn_lab = New System.Windows.Forms.Label
		Me.ifd = New System.Windows.Forms.SaveFileDialog
		Me.stat_bar = New System.Windows.Forms.StatusBar
		Me.sbar1 = New System.Windows.Forms.StatusBarPanel
		Me.sbar2 = New System.Windows.Forms.StatusBarPanel
		Me.sbar3 = New System.Windows.Forms.StatusBarPanel
		Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
		Me.sb_sarea = New System.Windows.Forms.StatusBarPanel
		Me.sb_oarea = New System.Windows.Forms.StatusBarPanel
		Me.sb_area = New System.Windows.Forms.StatusBarPanel
		Me.sbar4 = New System.Windows.Forms.StatusBarPanel
		Me.tv = New System.Windows.Forms.TreeView
		Me.mpan2 = New System.Windows.Forms.Panel
		Me.Button5 = New System.Windows.Forms.Button
		Me.Splitter1 = New System.Windows.Forms.Splitter
		Me.aso_pan = New System.Windows.Forms.Panel
		Me.adj_label2 = New System.Windows.Forms.Label
		Me.Button6 = New System.Windows.Forms.Button
		Me.adj_label1 = New System.Windows.Forms.Label
		Me.sdbox = New System.Windows.Forms.NumericUpDown
		Me.warn2_lab = New System.Windows.Forms.Label
		CType(Me.pb_main, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.mpan.SuspendLayout()
		Me.time_box.SuspendLayout()
		Me.Panel1.SuspendLayout()
		CType(Me.sbar1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sbar2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sbar3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sb_sarea, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sb_oarea, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sb_area, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sbar4, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.mpan2.SuspendLayout()
		Me.aso_pan.SuspendLayout()
		CType(Me.sdbox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'pb_main
		'
		Me.pb_main.BackColor = System.Drawing.Color.White
		Me.pb_main.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.pb_main.ContextMenu = Me.rc_menu
		Me.pb_main.Cursor = System.Windows.Forms.Cursors.Arrow
		Me.pb_main.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pb_main.Location = New System.Drawing.Point(163, 0)
		Me.pb_main.Name = "pb_main"
		Me.pb_main.Size = New System.Drawing.Size(613, 557)
		Me.pb_main.TabIndex = 0
		Me.pb_main.TabStop = False
		'
		'rc_menu
		'
		Me.rc_menu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem20, Me.MenuItem3, Me.rc_et, Me.MenuItem45, Me.rc_eon, Me.rc_eoh, Me.MenuItem27, Me.rtc_lao})
		'
		'MenuItem20
		'
		Me.MenuItem20.Index = 0
		Me.MenuItem20.Text = "Zoom Current Tree"
		'
		'MenuItem3
		'
		Me.MenuItem3.Index = 1
		Me.MenuItem3.Text = "-"
		'
		'rc_et
		'
		Me.rc_et.Index = 2
		Me.rc_et.Text = "Edit Tree..."
		'
		'MenuItem45
		'
		Me.MenuItem45.Index = 3
		Me.MenuItem45.Text = "-"
		'
		'rc_eon
		'
		Me.rc_eon.Index = 4
		Me.rc_eon.Text = "Edit Object Name..."
		'
		'rc_eoh
		'
		Me.rc_eoh.Index = 5
		Me.rc_eoh.Text = "Edit Object Height..."
		'
		'MenuItem27
		'
		Me.MenuItem27.Index = 6
		Me.MenuItem27.Text = "-"
		'
		'rtc_lao
		'
		Me.rtc_lao.Index = 7
		Me.rtc_lao.Text = "Lock all Trees and Objects"
		'
		'vb_hsb
		'
		Me.vb_hsb.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.vb_hsb.LargeChange = 100
		Me.vb_hsb.Location = New System.Drawing.Point(163, 557)
		Me.vb_hsb.Maximum = 10000
		Me.vb_hsb.Minimum = -10000
		Me.vb_hsb.Name = "vb_hsb"
		Me.vb_hsb.Size = New System.Drawing.Size(613, 16)
		Me.vb_hsb.SmallChange = 10
		Me.vb_hsb.TabIndex = 4
		'
		'vb_vsb
		'
		Me.vb_vsb.Dock = System.Windows.Forms.DockStyle.Right
		Me.vb_vsb.LargeChange = 100
		Me.vb_vsb.Location = New System.Drawing.Point(776, 0)
		Me.vb_vsb.Maximum = 10000
		Me.vb_vsb.Minimum = -10000
		Me.vb_vsb.Name = "vb_vsb"
		Me.vb_vsb.Size = New System.Drawing.Size(16, 573)
		Me.vb_vsb.SmallChange = 10
		Me.vb_vsb.TabIndex = 5
		'
		'mpan
		'
		Me.mpan.BackColor = System.Drawing.SystemColors.Control
		Me.mpan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.mpan.Controls.Add(Me.time_box)
		Me.mpan.Location = New System.Drawing.Point(616, 16)
		Me.mpan.Name = "mpan"
		Me.mpan.Size = New System.Drawing.Size(130, 296)
		Me.mpan.TabIndex = 6
		Me.mpan.Visible = False
		'
		'time_box
		'
		Me.time_box.BackColor = System.Drawing.SystemColors.Control
		Me.time_box.Controls.Add(Me.nu_lab)
		Me.time_box.Controls.Add(Me.yr_lab)
		Me.time_box.Controls.Add(Me.stm_lab)
		Me.time_box.Controls.Add(Me.Button4)
		Me.time_box.Controls.Add(Me.Button3)
		Me.time_box.Controls.Add(Me.Button2)
		Me.time_box.Controls.Add(Me.Button1)
		Me.time_box.Controls.Add(Me.tdate_lab)
		Me.time_box.Controls.Add(Me.mlab)
		Me.time_box.Controls.Add(Me.dlab)
		Me.time_box.Controls.Add(Me.ml2_but)
		Me.time_box.Controls.Add(Me.mr2_but)
		Me.time_box.Controls.Add(Me.mbut)
		Me.time_box.Controls.Add(Me.ml_but)
		Me.time_box.Controls.Add(Me.mr_but)
		Me.time_box.Controls.Add(Me.hlab)
		Me.time_box.Controls.Add(Me.hl_but)
		Me.time_box.Controls.Add(Me.hr_but)
		Me.time_box.Controls.Add(Me.Panel1)
		Me.time_box.ForeColor = System.Drawing.SystemColors.ControlDarkDark
		Me.time_box.Location = New System.Drawing.Point(2, 0)
		Me.time_box.Name = "time_box"
		Me.time_box.Size = New System.Drawing.Size(124, 292)
		Me.time_box.TabIndex = 0
		Me.time_box.TabStop = False
		'
		'nu_lab
		'
		Me.nu_lab.BackColor = System.Drawing.SystemColors.Control
		Me.nu_lab.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.nu_lab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.nu_lab.Location = New System.Drawing.Point(44, 32)
		Me.nu_lab.Name = "nu_lab"
		Me.nu_lab.Size = New System.Drawing.Size(36, 13)
		Me.nu_lab.TabIndex = 37
		Me.nu_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'yr_lab
		'
		Me.yr_lab.BackColor = System.Drawing.SystemColors.Control
		Me.yr_lab.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.yr_lab.ForeColor = System.Drawing.Color.Black
		Me.yr_lab.Location = New System.Drawing.Point(84, 32)
		Me.yr_lab.Name = "yr_lab"
		Me.yr_lab.Size = New System.Drawing.Size(36, 13)
		Me.yr_lab.TabIndex = 36
		Me.yr_lab.Text = "Solar"
		Me.yr_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'stm_lab
		'
		Me.stm_lab.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.stm_lab.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.stm_lab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.stm_lab.Location = New System.Drawing.Point(4, 32)
		Me.stm_lab.Name = "stm_lab"
		Me.stm_lab.Size = New System.Drawing.Size(36, 13)
		Me.stm_lab.TabIndex = 35
		Me.stm_lab.Text = "Solar"
		Me.stm_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Button4
		'
		Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button4.Location = New System.Drawing.Point(40, 120)
		Me.Button4.Name = "Button4"
		Me.Button4.Size = New System.Drawing.Size(40, 24)
		Me.Button4.TabIndex = 9
		Me.Button4.Text = "<<"
		'
		'Button3
		'
		Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button3.Location = New System.Drawing.Point(80, 120)
		Me.Button3.Name = "Button3"
		Me.Button3.Size = New System.Drawing.Size(40, 24)
		Me.Button3.TabIndex = 10
		Me.Button3.Text = ">>"
		'
		'Button2
		'
		Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button2.Location = New System.Drawing.Point(40, 96)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(40, 24)
		Me.Button2.TabIndex = 7
		Me.Button2.Text = "<<"
		'
		'Button1
		'
		Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button1.Location = New System.Drawing.Point(80, 96)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(40, 24)
		Me.Button1.TabIndex = 8
		Me.Button1.Text = ">>"
		'
		'tdate_lab
		'
		Me.tdate_lab.BackColor = System.Drawing.SystemColors.Window
		Me.tdate_lab.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.tdate_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tdate_lab.Location = New System.Drawing.Point(4, 10)
		Me.tdate_lab.Name = "tdate_lab"
		Me.tdate_lab.Size = New System.Drawing.Size(116, 18)
		Me.tdate_lab.TabIndex = 99
		Me.tdate_lab.Text = "Label1"
		Me.tdate_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'mlab
		'
		Me.mlab.AutoSize = True
		Me.mlab.ForeColor = System.Drawing.SystemColors.ControlDarkDark
		Me.mlab.Location = New System.Drawing.Point(4, 124)
		Me.mlab.Name = "mlab"
		Me.mlab.Size = New System.Drawing.Size(40, 13)
		Me.mlab.TabIndex = 11
		Me.mlab.Text = "Month:"
		'
		'dlab
		'
		Me.dlab.AutoSize = True
		Me.dlab.ForeColor = System.Drawing.SystemColors.ControlDarkDark
		Me.dlab.Location = New System.Drawing.Point(4, 100)
		Me.dlab.Name = "dlab"
		Me.dlab.Size = New System.Drawing.Size(29, 13)
		Me.dlab.TabIndex = 10
		Me.dlab.Text = "Day:"
		'
		'ml2_but
		'
		Me.ml2_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ml2_but.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ml2_but.Location = New System.Drawing.Point(40, 48)
		Me.ml2_but.Name = "ml2_but"
		Me.ml2_but.Size = New System.Drawing.Size(12, 24)
		Me.ml2_but.TabIndex = 1
		Me.ml2_but.Text = "<"
		'
		'mr2_but
		'
		Me.mr2_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mr2_but.ForeColor = System.Drawing.SystemColors.ControlText
		Me.mr2_but.Location = New System.Drawing.Point(108, 48)
		Me.mr2_but.Name = "mr2_but"
		Me.mr2_but.Size = New System.Drawing.Size(12, 24)
		Me.mr2_but.TabIndex = 4
		Me.mr2_but.Text = ">"
		'
		'mbut
		'
		Me.mbut.AutoSize = True
		Me.mbut.ForeColor = System.Drawing.SystemColors.ControlDarkDark
		Me.mbut.Location = New System.Drawing.Point(4, 52)
		Me.mbut.Name = "mbut"
		Me.mbut.Size = New System.Drawing.Size(27, 13)
		Me.mbut.TabIndex = 7
		Me.mbut.Text = "Min:"
		'
		'ml_but
		'
		Me.ml_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ml_but.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ml_but.Location = New System.Drawing.Point(52, 48)
		Me.ml_but.Name = "ml_but"
		Me.ml_but.Size = New System.Drawing.Size(28, 24)
		Me.ml_but.TabIndex = 2
		Me.ml_but.Text = "<<"
		'
		'mr_but
		'
		Me.mr_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mr_but.ForeColor = System.Drawing.SystemColors.ControlText
		Me.mr_but.Location = New System.Drawing.Point(80, 48)
		Me.mr_but.Name = "mr_but"
		Me.mr_but.Size = New System.Drawing.Size(28, 24)
		Me.mr_but.TabIndex = 3
		Me.mr_but.Text = ">>"
		'
		'hlab
		'
		Me.hlab.AutoSize = True
		Me.hlab.ForeColor = System.Drawing.SystemColors.ControlDarkDark
		Me.hlab.Location = New System.Drawing.Point(4, 76)
		Me.hlab.Name = "hlab"
		Me.hlab.Size = New System.Drawing.Size(33, 13)
		Me.hlab.TabIndex = 4
		Me.hlab.Text = "Hour:"
		'
		'hl_but
		'
		Me.hl_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.hl_but.ForeColor = System.Drawing.SystemColors.ControlText
		Me.hl_but.Location = New System.Drawing.Point(40, 72)
		Me.hl_but.Name = "hl_but"
		Me.hl_but.Size = New System.Drawing.Size(40, 24)
		Me.hl_but.TabIndex = 5
		Me.hl_but.Text = "<<"
		'
		'hr_but
		'
		Me.hr_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.hr_but.ForeColor = System.Drawing.SystemColors.ControlText
		Me.hr_but.Location = New System.Drawing.Point(80, 72)
		Me.hr_but.Name = "hr_but"
		Me.hr_but.Size = New System.Drawing.Size(40, 24)
		Me.hr_but.TabIndex = 6
		Me.hr_but.Text = ">>"
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.nov_k)
		Me.Panel1.Controls.Add(Me.jan_k)
		Me.Panel1.Controls.Add(Me.jun_k)
		Me.Panel1.Controls.Add(Me.jul_k)
		Me.Panel1.Controls.Add(Me.may_k)
		Me.Panel1.Controls.Add(Me.aug_k)
		Me.Panel1.Controls.Add(Me.apr_k)
		Me.Panel1.Controls.Add(Me.sep_k)
		Me.Panel1.Controls.Add(Me.mar_k)
		Me.Panel1.Controls.Add(Me.oct_k)
		Me.Panel1.Controls.Add(Me.feb_k)
		Me.Panel1.Controls.Add(Me.dec_k)
		Me.Panel1.Location = New System.Drawing.Point(4, 148)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(116, 140)
		Me.Panel1.TabIndex = 28
		'
		'nov_k
		'
		Me.nov_k.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.nov_k.Location = New System.Drawing.Point(60, 20)
		Me.nov_k.Name = "nov_k"
		Me.nov_k.Size = New System.Drawing.Size(56, 16)
		Me.nov_k.TabIndex = 13
		Me.nov_k.Text = "Nov 21st"
		Me.nov_k.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'jan_k
		'
		Me.jan_k.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.jan_k.Location = New System.Drawing.Point(0, 20)
		Me.jan_k.Name = "jan_k"
		Me.jan_k.Size = New System.Drawing.Size(56, 16)
		Me.jan_k.TabIndex = 12
		Me.jan_k.Text = "Jan 21st"
		Me.jan_k.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'jun_k
		'
		Me.jun_k.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.jun_k.Location = New System.Drawing.Point(0, 120)
		Me.jun_k.Name = "jun_k"
		Me.jun_k.Size = New System.Drawing.Size(116, 16)
		Me.jun_k.TabIndex = 22
		Me.jun_k.Text = "June 21st"
		Me.jun_k.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'jul_k
		'
		Me.jul_k.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.jul_k.Location = New System.Drawing.Point(60, 100)
		Me.jul_k.Name = "jul_k"
		Me.jul_k.Size = New System.Drawing.Size(56, 16)
		Me.jul_k.TabIndex = 21
		Me.jul_k.Text = "July 21st"
		Me.jul_k.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'may_k
		'
		Me.may_k.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.may_k.Location = New System.Drawing.Point(0, 100)
		Me.may_k.Name = "may_k"
		Me.may_k.Size = New System.Drawing.Size(56, 16)
		Me.may_k.TabIndex = 20
		Me.may_k.Text = "May 21st"
		Me.may_k.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'aug_k
		'
		Me.aug_k.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.aug_k.Location = New System.Drawing.Point(60, 80)
		Me.aug_k.Name = "aug_k"
		Me.aug_k.Size = New System.Drawing.Size(56, 16)
		Me.aug_k.TabIndex = 19
		Me.aug_k.Text = "Aug 21st"
		Me.aug_k.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'apr_k
		'
		Me.apr_k.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.apr_k.Location = New System.Drawing.Point(0, 80)
		Me.apr_k.Name = "apr_k"
		Me.apr_k.Size = New System.Drawing.Size(56, 16)
		Me.apr_k.TabIndex = 18
		Me.apr_k.Text = "April 21st"
		Me.apr_k.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'sep_k
		'
		Me.sep_k.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.sep_k.Location = New System.Drawing.Point(60, 60)
		Me.sep_k.Name = "sep_k"
		Me.sep_k.Size = New System.Drawing.Size(56, 16)
		Me.sep_k.TabIndex = 17
		Me.sep_k.Text = "Sept 21st"
		Me.sep_k.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'mar_k
		'
		Me.mar_k.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.mar_k.Location = New System.Drawing.Point(0, 60)
		Me.mar_k.Name = "mar_k"
		Me.mar_k.Size = New System.Drawing.Size(56, 16)
		Me.mar_k.TabIndex = 16
		Me.mar_k.Text = "Mar 21st"
		Me.mar_k.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'oct_k
		'
		Me.oct_k.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.oct_k.Location = New System.Drawing.Point(60, 40)
		Me.oct_k.Name = "oct_k"
		Me.oct_k.Size = New System.Drawing.Size(56, 16)
		Me.oct_k.TabIndex = 15
		Me.oct_k.Text = "Oct 21st"
		Me.oct_k.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'feb_k
		'
		Me.feb_k.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.feb_k.Location = New System.Drawing.Point(0, 40)
		Me.feb_k.Name = "feb_k"
		Me.feb_k.Size = New System.Drawing.Size(56, 16)
		Me.feb_k.TabIndex = 14
		Me.feb_k.Text = "Feb 21st"
		Me.feb_k.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'dec_k
		'
		Me.dec_k.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.dec_k.Location = New System.Drawing.Point(0, 0)
		Me.dec_k.Name = "dec_k"
		Me.dec_k.Size = New System.Drawing.Size(116, 16)
		Me.dec_k.TabIndex = 11
		Me.dec_k.Text = "December 21st"
		Me.dec_k.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'zoomin_but
		'
		Me.zoomin_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.zoomin_but.ForeColor = System.Drawing.SystemColors.ControlText
		Me.zoomin_but.Location = New System.Drawing.Point(8, 4)
		Me.zoomin_but.Name = "zoomin_but"
		Me.zoomin_but.Size = New System.Drawing.Size(52, 32)
		Me.zoomin_but.TabIndex = 23
		Me.zoomin_but.Text = "Zoom In"
		'
		'zoomout_but
		'
		Me.zoomout_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.zoomout_but.ForeColor = System.Drawing.SystemColors.ControlText
		Me.zoomout_but.Location = New System.Drawing.Point(68, 4)
		Me.zoomout_but.Name = "zoomout_but"
		Me.zoomout_but.Size = New System.Drawing.Size(52, 32)
		Me.zoomout_but.TabIndex = 24
		Me.zoomout_but.Text = "Zoom Out"
		'
		'MainMenu1
		'
		Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.fm, Me.vm, Me.fp, Me.tm, Me.sm, Me.ms, Me.om, Me.mt, Me.hm})
		'
		'fm
		'
		Me.fm.Index = 0
		Me.fm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem29, Me.MenuItem2, Me.fm_open, Me.MenuItem26, Me.fm_save, Me.MenuItem4, Me.MenuItem62, Me.MenuItem60, Me.pmen, Me.MenuItem11, Me.MenuItem15, Me.MenuItem33, Me.MenuItem57, Me.MenuItem58, Me.fm_quit, Me.MenuItem53, Me.sl1, Me.sl2, Me.sl3, Me.sl4, Me.sl5})
		Me.fm.Text = "File"
		'
		'MenuItem29
		'
		Me.MenuItem29.Index = 0
		Me.MenuItem29.Text = "New Project"
		'
		'MenuItem2
		'
		Me.MenuItem2.Index = 1
		Me.MenuItem2.Text = "-"
		'
		'fm_open
		'
		Me.fm_open.Index = 2
		Me.fm_open.Text = "Open Project ..."
		'
		'MenuItem26
		'
		Me.MenuItem26.Index = 3
		Me.MenuItem26.Text = "-"
		'
		'fm_save
		'
		Me.fm_save.Index = 4
		Me.fm_save.Text = "Save Project as ..."
		'
		'MenuItem4
		'
		Me.MenuItem4.Index = 5
		Me.MenuItem4.Text = "-"
		'
		'MenuItem62
		'
		Me.MenuItem62.Index = 6
		Me.MenuItem62.Text = "Load Demo File"
		'
		'MenuItem60
		'
		Me.MenuItem60.Index = 7
		Me.MenuItem60.Text = "-"
		'
		'pmen
		'
		Me.pmen.Index = 8
		Me.pmen.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem32, Me.MenuItem36, Me.MenuItem37})
		Me.pmen.Text = "Export Image"
		'
		'MenuItem32
		'
		Me.MenuItem32.Index = 0
		Me.MenuItem32.Text = "Save Display to File..."
		'
		'MenuItem36
		'
		Me.MenuItem36.Index = 1
		Me.MenuItem36.Text = "Copy Display to Clipboard"
		'
		'MenuItem37
		'
		Me.MenuItem37.Index = 2
		Me.MenuItem37.Text = "Send Display to Printer..."
		'
		'MenuItem11
		'
		Me.MenuItem11.Index = 9
		Me.MenuItem11.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.exp_ts, Me.exp_dts, Me.MenuItem22, Me.MenuItem1})
		Me.MenuItem11.Text = "Export AutoCAD Script..."
		'
		'exp_ts
		'
		Me.exp_ts.Index = 0
		Me.exp_ts.Text = "Export True Shadow..."
		'
		'exp_dts
		'
		Me.exp_dts.Index = 1
		Me.exp_dts.Text = "Export Day Trace Shadow..."
		'
		'MenuItem22
		'
		Me.MenuItem22.Index = 2
		Me.MenuItem22.Text = "Export Tree Canopy..."
		'
		'MenuItem1
		'
		Me.MenuItem1.Index = 3
		Me.MenuItem1.Text = "Export Current Reference Object..."
		'
		'MenuItem15
		'
		Me.MenuItem15.Index = 10
		Me.MenuItem15.Text = "-"
		'
		'MenuItem33
		'
		Me.MenuItem33.Index = 11
		Me.MenuItem33.Text = "Paste Key"
		'
		'MenuItem57
		'
		Me.MenuItem57.Index = 12
		Me.MenuItem57.Text = "Preferences ..."
		'
		'MenuItem58
		'
		Me.MenuItem58.Index = 13
		Me.MenuItem58.Text = "-"
		'
		'fm_quit
		'
		Me.fm_quit.Index = 14
		Me.fm_quit.Text = "Quit"
		'
		'MenuItem53
		'
		Me.MenuItem53.Index = 15
		Me.MenuItem53.Text = "-"
		'
		'sl1
		'
		Me.sl1.Index = 16
		Me.sl1.Text = "slot 1"
		'
		'sl2
		'
		Me.sl2.Index = 17
		Me.sl2.Text = "slot 2"
		'
		'sl3
		'
		Me.sl3.Index = 18
		Me.sl3.Text = "slot 3"
		'
		'sl4
		'
		Me.sl4.Index = 19
		Me.sl4.Text = "slot 4"
		'
		'sl5
		'
		Me.sl5.Index = 20
		Me.sl5.Text = "slot 5"
		'
		'vm
		'
		Me.vm.Index = 1
		Me.vm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.pzm, Me.MenuItem8, Me.MenuItem10, Me.zwm, Me.zct1, Me.MenuItem17, Me.MenuItem24, Me.sdv, Me.MenuItem6, Me.sg, Me.MenuItem41, Me.MenuItem40, Me.MenuItem38, Me.sdw, Me.stw, Me.scm, Me.ssi, Me.cmp, Me.MenuItem67, Me.MenuItem68})
		Me.vm.Text = "View"
		'
		'pzm
		'
		Me.pzm.Index = 0
		Me.pzm.Text = "Zoom Window ..."
		'
		'MenuItem8
		'
		Me.MenuItem8.Index = 1
		Me.MenuItem8.Text = "Zoom Position..."
		'
		'MenuItem10
		'
		Me.MenuItem10.Index = 2
		Me.MenuItem10.Text = "Zoom All Objects and Trees"
		'
		'zwm
		'
		Me.zwm.Index = 3
		Me.zwm.Text = "Zoom Whole Map"
		'
		'zct1
		'
		Me.zct1.Index = 4
		Me.zct1.Text = "Zoom Active Tree"
		'
		'MenuItem17
		'
		Me.MenuItem17.Index = 5
		Me.MenuItem17.Text = "-"
		'
		'MenuItem24
		'
		Me.MenuItem24.Index = 6
		Me.MenuItem24.Text = "Store Current View"
		'
		'sdv
		'
		Me.sdv.Index = 7
		Me.sdv.Text = "Restore View"
		'
		'MenuItem6
		'
		Me.MenuItem6.Index = 8
		Me.MenuItem6.Text = "-"
		'
		'sg
		'
		Me.sg.Index = 9
		Me.sg.Text = "Show Grid"
		'
		'MenuItem41
		'
		Me.MenuItem41.Index = 10
		Me.MenuItem41.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem42, Me.MenuItem28, Me.MenuItem43, Me.MenuItem31, Me.MenuItem44})
		Me.MenuItem41.Text = "Grid Settings..."
		'
		'MenuItem42
		'
		Me.MenuItem42.Index = 0
		Me.MenuItem42.Text = "Align to Current Tree"
		'
		'MenuItem28
		'
		Me.MenuItem28.Index = 1
		Me.MenuItem28.Text = "Adjust Grid Opacity"
		'
		'MenuItem43
		'
		Me.MenuItem43.Index = 2
		Me.MenuItem43.Text = "Pick Grid Origin ..."
		'
		'MenuItem31
		'
		Me.MenuItem31.Index = 3
		Me.MenuItem31.Text = "-"
		'
		'MenuItem44
		'
		Me.MenuItem44.Index = 4
		Me.MenuItem44.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.gs250, Me.gs1, Me.gs2, Me.gs5, Me.gs10})
		Me.MenuItem44.Text = "Set Grid Size"
		'
		'gs250
		'
		Me.gs250.Index = 0
		Me.gs250.Text = "250mm"
		'
		'gs1
		'
		Me.gs1.Index = 1
		Me.gs1.Text = "1m"
		'
		'gs2
		'
		Me.gs2.Index = 2
		Me.gs2.Text = "2m"
		'
		'gs5
		'
		Me.gs5.Index = 3
		Me.gs5.Text = "5m"
		'
		'gs10
		'
		Me.gs10.Index = 4
		Me.gs10.Text = "10m"
		'
		'MenuItem40
		'
		Me.MenuItem40.Index = 11
		Me.MenuItem40.Text = "-"
		'
		'MenuItem38
		'
		Me.MenuItem38.Index = 12
		Me.MenuItem38.Text = "Show Project Notes"
		'
		'sdw
		'
		Me.sdw.Index = 13
		Me.sdw.Text = "Show Data Window"
		'
		'stw
		'
		Me.stw.Index = 14
		Me.stw.Text = "Show Title Window"
		'
		'scm
		'
		Me.scm.Index = 15
		Me.scm.Text = "Show Sun Clock"
		'
		'ssi
		'
		Me.ssi.Index = 16
		Me.ssi.Text = "Show Sun Icon"
		'
		'cmp
		'
		Me.cmp.Index = 17
		Me.cmp.Text = "Show Compass"
		'
		'MenuItem67
		'
		Me.MenuItem67.Index = 18
		Me.MenuItem67.Text = "-"
		'
		'MenuItem68
		'
		Me.MenuItem68.Index = 19
		Me.MenuItem68.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.lctt, Me.utth, Me.dtb})
		Me.MenuItem68.Text = "Display Settings"
		'
		'lctt
		'
		Me.lctt.Index = 0
		Me.lctt.Text = "Show Compass With Title"
		'
		'utth
		'
		Me.utth.Index = 1
		Me.utth.Text = "Use Text Background"
		'
		'dtb
		'
		Me.dtb.Index = 2
		Me.dtb.Text = "Hide Title Border"
		'
		'fp
		'
		Me.fp.Index = 2
		Me.fp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cp, Me.ipff, Me.ppfc, Me.MenuItem19, Me.fp_sg, Me.MenuItem30, Me.spg, Me.apo})
		Me.fp.Text = "Plan"
		'
		'cp
		'
		Me.cp.Index = 0
		Me.cp.Text = "Clear Plan"
		'
		'ipff
		'
		Me.ipff.Index = 1
		Me.ipff.Text = "Insert Bitmap Plan from File ..."
		'
		'ppfc
		'
		Me.ppfc.Index = 2
		Me.ppfc.Text = "Paste Bitmap Plan from Clipboard"
		'
		'MenuItem19
		'
		Me.MenuItem19.Index = 3
		Me.MenuItem19.Text = "-"
		'
		'fp_sg
		'
		Me.fp_sg.Index = 4
		Me.fp_sg.Text = "Synchronize Graphics ..."
		'
		'MenuItem30
		'
		Me.MenuItem30.Index = 5
		Me.MenuItem30.Text = "-"
		'
		'spg
		'
		Me.spg.Index = 6
		Me.spg.Text = "Set Plan to GreyScale"
		'
		'apo
		'
		Me.apo.Index = 7
		Me.apo.Text = "Adjust Plan Opacity..."
		'
		'tm
		'
		Me.tm.Index = 3
		Me.tm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.par_menu, Me.MenuItem39, Me.me_ect, Me.atree_m, Me.del_mt, Me.MenuItem21, Me.sttag, Me.sco, Me.ubcl, Me.sca})
		Me.tm.Text = "Tree"
		'
		'par_menu
		'
		Me.par_menu.Index = 0
		Me.par_menu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.st_menu})
		Me.par_menu.Text = "Select and Centre on Tree"
		'
		'st_menu
		'
		Me.st_menu.Index = 0
		Me.st_menu.Text = "t"
		'
		'MenuItem39
		'
		Me.MenuItem39.Index = 1
		Me.MenuItem39.Text = "-"
		'
		'me_ect
		'
		Me.me_ect.Index = 2
		Me.me_ect.Text = "Edit Active Tree ..."
		'
		'atree_m
		'
		Me.atree_m.Index = 3
		Me.atree_m.Text = "Add New Tree"
		'
		'del_mt
		'
		Me.del_mt.Index = 4
		Me.del_mt.Text = "Delete Active Tree"
		'
		'MenuItem21
		'
		Me.MenuItem21.Index = 5
		Me.MenuItem21.Text = "-"
		'
		'sttag
		'
		Me.sttag.Index = 6
		Me.sttag.Text = "Show Tree Tag"
		'
		'sco
		'
		Me.sco.Index = 7
		Me.sco.Text = "Show Canopy Outline"
		'
		'ubcl
		'
		Me.ubcl.Index = 8
		Me.ubcl.Text = "Use Bold Canopy Line"
		'
		'sca
		'
		Me.sca.Index = 9
		Me.sca.Text = "Show Canopy Axis"
		'
		'sm
		'
		Me.sm.Index = 4
		Me.sm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.pcto, Me.MenuItem12, Me.ttm, Me.dtm, Me.boxo, Me.MenuItem9, Me.aso_menu, Me.baxo_menu, Me.xatso_menu, Me.MenuItem14, Me.osao, Me.hoasox, Me.MenuItem25, Me.ssd, Me.hov, Me.ubso})
		Me.sm.Text = "Shadow"
		'
		'pcto
		'
		Me.pcto.Index = 0
		Me.pcto.Text = "Process Current Tree Only"
		'
		'MenuItem12
		'
		Me.MenuItem12.Index = 1
		Me.MenuItem12.Text = "-"
		'
		'ttm
		'
		Me.ttm.Index = 2
		Me.ttm.Text = "Show Tree Shadow"
		'
		'dtm
		'
		Me.dtm.Index = 3
		Me.dtm.Text = "Show Tree Shadow Trace"
		'
		'boxo
		'
		Me.boxo.Index = 4
		Me.boxo.Text = "Show Base Shadow"
		'
		'MenuItem9
		'
		Me.MenuItem9.Index = 5
		Me.MenuItem9.Text = "-"
		'
		'aso_menu
		'
		Me.aso_menu.Index = 6
		Me.aso_menu.Text = "Adjust True Shadow Opacity..."
		'
		'baxo_menu
		'
		Me.baxo_menu.Index = 7
		Me.baxo_menu.Text = "Adjust Base Shadow Opacity..."
		'
		'xatso_menu
		'
		Me.xatso_menu.Index = 8
		Me.xatso_menu.Text = "Adjust Trace Shadow Opacity..."
		'
		'MenuItem14
		'
		Me.MenuItem14.Index = 9
		Me.MenuItem14.Text = "-"
		'
		'osao
		'
		Me.osao.Index = 10
		Me.osao.Text = "Show Shadow Outline"
		'
		'hoasox
		'
		Me.hoasox.Index = 11
		Me.hoasox.Text = "Show Shadow Hatch"
		'
		'MenuItem25
		'
		Me.MenuItem25.Index = 12
		Me.MenuItem25.Text = "-"
		'
		'ssd
		'
		Me.ssd.Index = 13
		Me.ssd.Text = "Show Shadow Detail"
		'
		'hov
		'
		Me.hov.Index = 14
		Me.hov.Text = "Highlight Area Overlap"
		Me.hov.Visible = False
		'
		'ubso
		'
		Me.ubso.Index = 15
		Me.ubso.Text = "Use Bold Shadow Outline"
		'
		'ms
		'
		Me.ms.Index = 5
		Me.ms.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ust, Me.ult, Me.MenuItem59, Me.ltp, Me.MenuItem16, Me.MenuItem46})
		Me.ms.Text = "Settings"
		'
		'ust
		'
		Me.ust.Index = 0
		Me.ust.Text = "Use Solar Time"
		'
		'ult
		'
		Me.ult.Index = 1
		Me.ult.Text = "Use Local Time"
		'
		'MenuItem59
		'
		Me.MenuItem59.Index = 2
		Me.MenuItem59.Text = "-"
		'
		'ltp
		'
		Me.ltp.Index = 3
		Me.ltp.Text = "Lock All Trees and Objects"
		'
		'MenuItem16
		'
		Me.MenuItem16.Index = 4
		Me.MenuItem16.Text = "-"
		'
		'MenuItem46
		'
		Me.MenuItem46.Index = 5
		Me.MenuItem46.Text = "Set Latitude/Longitide/Time ..."
		'
		'om
		'
		Me.om.Index = 6
		Me.om.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.are_menu, Me.MenuItem50, Me.harea, Me.MenuItem35, Me.aeb, Me.apb, Me.darea, Me.MenuItem34, Me.ehgt, Me.ear, Me.MenuItem13, Me.adj_ao})
		Me.om.Text = "Objects"
		'
		'are_menu
		'
		Me.are_menu.Index = 0
		Me.are_menu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ap_menu})
		Me.are_menu.Text = "Select Object"
		'
		'ap_menu
		'
		Me.ap_menu.Index = 0
		Me.ap_menu.Text = "empty"
		'
		'MenuItem50
		'
		Me.MenuItem50.Index = 1
		Me.MenuItem50.Text = "-"
		'
		'harea
		'
		Me.harea.Index = 2
		Me.harea.Text = "Hide All Objects"
		'
		'MenuItem35
		'
		Me.MenuItem35.Index = 3
		Me.MenuItem35.Text = "-"
		'
		'aeb
		'
		Me.aeb.Index = 4
		Me.aeb.Text = "Add Area"
		'
		'apb
		'
		Me.apb.Index = 5
		Me.apb.Text = "Add Point"
		'
		'darea
		'
		Me.darea.Index = 6
		Me.darea.Text = "Delete Current Object"
		'
		'MenuItem34
		'
		Me.MenuItem34.Index = 7
		Me.MenuItem34.Text = "-"
		'
		'ehgt
		'
		Me.ehgt.Index = 8
		Me.ehgt.Text = "Edit Object Height ..."
		'
		'ear
		'
		Me.ear.Index = 9
		Me.ear.Text = "Edit Object Name ..."
		'
		'MenuItem13
		'
		Me.MenuItem13.Index = 10
		Me.MenuItem13.Text = "-"
		'
		'adj_ao
		'
		Me.adj_ao.Index = 11
		Me.adj_ao.Text = "Adjust Area Opacity..."
		'
		'mt
		'
		Me.mt.Index = 7
		Me.mt.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.oaw, Me.MenuItem23, Me.mt_mftc, Me.mt_mdtp, Me.MenuItem18, Me.ith_m, Me.ics_m})
		Me.mt.Text = "Tools"
		'
		'oaw
		'
		Me.oaw.Index = 0
		Me.oaw.Text = "Open Analyse Window..."
		'
		'MenuItem23
		'
		Me.MenuItem23.Index = 1
		Me.MenuItem23.Text = "-"
		'
		'mt_mftc
		'
		Me.mt_mftc.Index = 2
		Me.mt_mftc.Text = "Measure Distance from Tree Centre..."
		'
		'mt_mdtp
		'
		Me.mt_mdtp.Index = 3
		Me.mt_mdtp.Text = "Measure Distance between 2 points..."
		'
		'MenuItem18
		'
		Me.MenuItem18.Index = 4
		Me.MenuItem18.Text = "-"
		'
		'ith_m
		'
		Me.ith_m.Index = 5
		Me.ith_m.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem48, Me.MenuItem47, Me.ith_25p, Me.ith_33p, Me.ith_50p, Me.ith_100p, Me.MenuItem52, Me.ith_2m, Me.ith_5m, Me.ith_10m})
		Me.ith_m.Text = "Increase Tree Height by..."
		'
		'MenuItem48
		'
		Me.MenuItem48.Index = 0
		Me.MenuItem48.Text = "Clear"
		'
		'MenuItem47
		'
		Me.MenuItem47.Index = 1
		Me.MenuItem47.Text = "-"
		'
		'ith_25p
		'
		Me.ith_25p.Index = 2
		Me.ith_25p.Text = "25%"
		'
		'ith_33p
		'
		Me.ith_33p.Index = 3
		Me.ith_33p.Text = "33%"
		'
		'ith_50p
		'
		Me.ith_50p.Index = 4
		Me.ith_50p.Text = "50%"
		'
		'ith_100p
		'
		Me.ith_100p.Index = 5
		Me.ith_100p.Text = "100%"
		'
		'MenuItem52
		'
		Me.MenuItem52.Index = 6
		Me.MenuItem52.Text = "-"
		'
		'ith_2m
		'
		Me.ith_2m.Index = 7
		Me.ith_2m.Text = "2m"
		'
		'ith_5m
		'
		Me.ith_5m.Index = 8
		Me.ith_5m.Text = "5m"
		'
		'ith_10m
		'
		Me.ith_10m.Index = 9
		Me.ith_10m.Text = "10m"
		'
		'ics_m
		'
		Me.ics_m.Index = 6
		Me.ics_m.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem51, Me.MenuItem49, Me.ics_10p, Me.ics_25p, Me.ics_33p, Me.ics_50p, Me.ics_100p, Me.MenuItem61, Me.ics_2m, Me.ics_3m, Me.ics_5m, Me.ics_10m})
		Me.ics_m.Text = "Increase Crown Spread by..."
		'
		'MenuItem51
		'
		Me.MenuItem51.Index = 0
		Me.MenuItem51.Text = "Clear"
		'
		'MenuItem49
		'
		Me.MenuItem49.Index = 1
		Me.MenuItem49.Text = "-"
		'
		'ics_10p
		'
		Me.ics_10p.Index = 2
		Me.ics_10p.Text = "10%"
		'
		'ics_25p
		'
		Me.ics_25p.Index = 3
		Me.ics_25p.Text = "25%"
		'
		'ics_33p
		'
		Me.ics_33p.Index = 4
		Me.ics_33p.Text = "33%"
		'
		'ics_50p
		'
		Me.ics_50p.Index = 5
		Me.ics_50p.Text = "50%"
		'
		'ics_100p
		'
		Me.ics_100p.Index = 6
		Me.ics_100p.Text = "100%"
		'
		'MenuItem61
		'
		Me.MenuItem61.Index = 7
		Me.MenuItem61.Text = "-"
		'
		'ics_2m
		'
		Me.ics_2m.Index = 8
		Me.ics_2m.Text = "2m"
		'
		'ics_3m
		'
		Me.ics_3m.Index = 9
		Me.ics_3m.Text = "3m"
		'
		'ics_5m
		'
		Me.ics_5m.Index = 10
		Me.ics_5m.Text = "5m"
		'
		'ics_10m
		'
		Me.ics_10m.Index = 11
		Me.ics_10m.Text = "10m"
		'
		'hm
		'
		Me.hm.Index = 8
		Me.hm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem54, Me.MenuItem56, Me.MenuItem55, Me.MenuItem7, Me.MenuItem5})
		Me.hm.Text = "Help"
		'
		'MenuItem54
		'
		Me.MenuItem54.Index = 0
		Me.MenuItem54.Text = "About AllaVexow"
		'
		'MenuItem56
		'
		Me.MenuItem56.Index = 1
		Me.MenuItem56.Text = "-"
		'
		'MenuItem55
		'
		Me.MenuItem55.Index = 2
		Me.MenuItem55.Text = "Check  for Updates"
		'
		'MenuItem7
		'
		Me.MenuItem7.Index = 3
		Me.MenuItem7.Text = "-"
		'
		'MenuItem5
		'
		Me.MenuItem5.Index = 4
		Me.MenuItem5.Text = "Visit Website"
		'
		'sop_lab
		'
		Me.sop_lab.AutoSize = True
		Me.sop_lab.BackColor = System.Drawing.Color.Orange
		Me.sop_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.sop_lab.Location = New System.Drawing.Point(560, 24)
		Me.sop_lab.Name = "sop_lab"
		Me.sop_lab.Size = New System.Drawing.Size(41, 15)
		Me.sop_lab.TabIndex = 8
		Me.sop_lab.Text = "Label1"
		Me.sop_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.sop_lab.Visible = False
		'
		'pro_lab
		'
		Me.pro_lab.BackColor = System.Drawing.Color.White
		Me.pro_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pro_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.pro_lab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.pro_lab.Location = New System.Drawing.Point(336, 8)
		Me.pro_lab.Name = "pro_lab"
		Me.pro_lab.Size = New System.Drawing.Size(200, 24)
		Me.pro_lab.TabIndex = 10
		Me.pro_lab.Text = "Processing - Please Wait"
		Me.pro_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.pro_lab.Visible = False
		'
		'pdia
		'
		Me.pdia.Document = Me.pdoc
		'
		'warn_lab
		'
		Me.warn_lab.AutoSize = True
		Me.warn_lab.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.warn_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.warn_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.warn_lab.Location = New System.Drawing.Point(560, 5)
		Me.warn_lab.Name = "warn_lab"
		Me.warn_lab.Size = New System.Drawing.Size(41, 15)
		Me.warn_lab.TabIndex = 12
		Me.warn_lab.Text = "Label1"
		Me.warn_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.warn_lab.Visible = False
		'
		'stat_bar
		'
		Me.stat_bar.Location = New System.Drawing.Point(163, 535)
		Me.stat_bar.Name = "stat_bar"
		Me.stat_bar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbar1, Me.sbar2, Me.sbar3, Me.StatusBarPanel1, Me.sb_sarea, Me.sb_oarea, Me.sb_area, Me.sbar4})
		Me.stat_bar.ShowPanels = True
		Me.stat_bar.Size = New System.Drawing.Size(613, 22)
		Me.stat_bar.TabIndex = 13
		Me.stat_bar.Text = "StatusBar1"
		'
		'sbar1
		'
		Me.sbar1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
		Me.sbar1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
		Me.sbar1.Name = "sbar1"
		Me.sbar1.Text = "kukykyk"
		Me.sbar1.Width = 54
		'
		'sbar2
		'
		Me.sbar2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
		Me.sbar2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
		Me.sbar2.Name = "sbar2"
		Me.sbar2.Text = "StatusBarPanel1"
		Me.sbar2.Width = 99
		'
		'sbar3
		'
		Me.sbar3.Alignment = System.Windows.Forms.HorizontalAlignment.Center
		Me.sbar3.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
		Me.sbar3.Name = "sbar3"
		Me.sbar3.Text = "StatusBarPanel2"
		Me.sbar3.Width = 99
		'
		'StatusBarPanel1
		'
		Me.StatusBarPanel1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
		Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
		Me.StatusBarPanel1.Name = "StatusBarPanel1"
		Me.StatusBarPanel1.Text = "StatusBarPanel1"
		Me.StatusBarPanel1.Width = 99
		'
		'sb_sarea
		'
		Me.sb_sarea.Alignment = System.Windows.Forms.HorizontalAlignment.Center
		Me.sb_sarea.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
		Me.sb_sarea.Name = "sb_sarea"
		Me.sb_sarea.Text = "shad area"
		Me.sb_sarea.Width = 64
		'
		'sb_oarea
		'
		Me.sb_oarea.Alignment = System.Windows.Forms.HorizontalAlignment.Center
		Me.sb_oarea.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
		Me.sb_oarea.Name = "sb_oarea"
		Me.sb_oarea.Text = "ovr area"
		Me.sb_oarea.Width = 56
		'
		'sb_area
		'
		Me.sb_area.Alignment = System.Windows.Forms.HorizontalAlignment.Center
		Me.sb_area.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
		Me.sb_area.Name = "sb_area"
		Me.sb_area.Text = "area"
		Me.sb_area.Width = 37
		'
		'sbar4
		'
		Me.sbar4.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Me.sbar4.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
		Me.sbar4.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
		Me.sbar4.Name = "sbar4"
		Me.sbar4.Text = "StatusB"
		Me.sbar4.Width = 54
		'
		'tv
		'
		Me.tv.BackColor = System.Drawing.SystemColors.Window
		Me.tv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tv.Dock = System.Windows.Forms.DockStyle.Left
		Me.tv.Indent = 15
		Me.tv.Location = New System.Drawing.Point(0, 0)
		Me.tv.Name = "tv"
		Me.tv.Size = New System.Drawing.Size(160, 573)
		Me.tv.TabIndex = 14
		Me.tv.TabStop = False
		'
		'mpan2
		'
		Me.mpan2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.mpan2.Controls.Add(Me.zoomin_but)
		Me.mpan2.Controls.Add(Me.zoomout_but)
		Me.mpan2.Controls.Add(Me.Button5)
		Me.mpan2.Location = New System.Drawing.Point(616, 416)
		Me.mpan2.Name = "mpan2"
		Me.mpan2.Size = New System.Drawing.Size(130, 56)
		Me.mpan2.TabIndex = 15
		Me.mpan2.Visible = False
		'
		'Button5
		'
		Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button5.Location = New System.Drawing.Point(8, 40)
		Me.Button5.Name = "Button5"
		Me.Button5.Size = New System.Drawing.Size(112, 12)
		Me.Button5.TabIndex = 25
		'
		'Splitter1
		'
		Me.Splitter1.Location = New System.Drawing.Point(160, 0)
		Me.Splitter1.Name = "Splitter1"
		Me.Splitter1.Size = New System.Drawing.Size(3, 573)
		Me.Splitter1.TabIndex = 16
		Me.Splitter1.TabStop = False
		'
		'aso_pan
		'
		Me.aso_pan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.aso_pan.Controls.Add(Me.adj_label2)
		Me.aso_pan.Controls.Add(Me.Button6)
		Me.aso_pan.Controls.Add(Me.adj_label1)
		Me.aso_pan.Controls.Add(Me.sdbox)
		Me.aso_pan.Location = New System.Drawing.Point(608, 320)
		Me.aso_pan.Name = "aso_pan"
		Me.aso_pan.Size = New System.Drawing.Size(130, 72)
		Me.aso_pan.TabIndex = 17
		Me.aso_pan.Visible = False
		'
		'adj_label2
		'
		Me.adj_label2.Location = New System.Drawing.Point(6, 24)
		Me.adj_label2.Name = "adj_label2"
		Me.adj_label2.Size = New System.Drawing.Size(116, 16)
		Me.adj_label2.TabIndex = 3
		Me.adj_label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Button6
		'
		Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button6.Location = New System.Drawing.Point(72, 44)
		Me.Button6.Name = "Button6"
		Me.Button6.Size = New System.Drawing.Size(48, 20)
		Me.Button6.TabIndex = 2
		Me.Button6.TabStop = False
		Me.Button6.Text = "OK"
		'
		'adj_label1
		'
		Me.adj_label1.Location = New System.Drawing.Point(8, 4)
		Me.adj_label1.Name = "adj_label1"
		Me.adj_label1.Size = New System.Drawing.Size(116, 16)
		Me.adj_label1.TabIndex = 1
		Me.adj_label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'sdbox
		'
		Me.sdbox.BackColor = System.Drawing.Color.White
		Me.sdbox.Increment = New Decimal(New Integer() {10, 0, 0, 0})
		Me.sdbox.Location = New System.Drawing.Point(8, 44)
		Me.sdbox.Maximum = New Decimal(New Integer() {250, 0, 0, 0})
		Me.sdbox.Minimum = New Decimal(New Integer() {40, 0, 0, 0})
		Me.sdbox.Name = "sdbox"
		Me.sdbox.ReadOnly = True
		Me.sdbox.Size = New System.Drawing.Size(52, 20)
		Me.sdbox.TabIndex = 0
		Me.sdbox.TabStop = False
		Me.sdbox.Value = New Decimal(New Integer() {40, 0, 0, 0})
		'
		'warn2_lab
		'
		Me.warn2_lab.AutoSize = True
		Me.warn2_lab.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.warn2_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.warn2_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.warn2_lab.Location = New System.Drawing.Point(560, 48)
		Me.warn2_lab.Name = "warn2_lab"
		Me.warn2_lab.Size = New System.Drawing.Size(41, 15)
		Me.warn2_lab.TabIndex = 18
		Me.warn2_lab.Text = "Label1"
		Me.warn2_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.warn2_lab.Visible = False
		'
		'Form1
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(792, 573)
		Me.Controls.Add(Me.warn2_lab)
		Me.Controls.Add(Me.aso_pan)
		Me.Controls.Add(Me.mpan2)
		Me.Controls.Add(Me.mpan)
		Me.Controls.Add(Me.warn_lab)
		Me.Controls.Add(Me.sop_lab)
		Me.Controls.Add(Me.stat_bar)
		Me.Controls.Add(Me.pro_lab)
		Me.Controls.Add(Me.pb_main)
		Me.Controls.Add(Me.vb_hsb)
		Me.Controls.Add(Me.Splitter1)
		Me.Controls.Add(Me.vb_vsb)
		Me.Controls.Add(Me.tv)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Menu = Me.MainMenu1
		Me.MinimumSize = New System.Drawing.Size(800, 600)
		Me.Name = "Form1"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.Text = "AllaVexow"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		CType(Me.pb_main, System.ComponentModel.ISupportInitialize).EndInit()
		Me.mpan.ResumeLayout(False)
		Me.time_box.ResumeLayout(False)
		Me.time_box.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		CType(Me.sbar1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sbar2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sbar3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sb_sarea, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sb_oarea, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sb_area, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sbar4, System.ComponentModel.ISupportInitialize).EndInit()
		Me.mpan2.ResumeLayout(False)
		Me.aso_pan.ResumeLayout(False)
		CType(Me.sdbox, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

End Class
End Namespace
