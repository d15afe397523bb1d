Namespace allavex
Partial Class dxf_form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.laya_cb = New System.Windows.Forms.CheckedListBox()
        Me.editlay_pana = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.laycol_lab = New System.Windows.Forms.Label()
        Me.layaci_lab = New System.Windows.Forms.Label()
        Me.laynam_lab = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.abox_tb = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.zoom_pana = New System.Windows.Forms.Panel()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.spb = New System.Windows.Forms.PictureBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.coord_lab = New System.Windows.Forms.Label()
        Me.alert_lab = New System.Windows.Forms.Label()
        Me.messlab = New System.Windows.Forms.Label()
        Me.top_pana = New System.Windows.Forms.Panel()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.szc_cb = New System.Windows.Forms.CheckBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.sht_pana = New System.Windows.Forms.Panel()
        Me.dxf_tc = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.erase_is_but = New System.Windows.Forms.Button()
        Me.erase_os_but = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.db_but = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.dxf_map_menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenDXFMapFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.UnloadMapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LoadShapeFileshpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxm_msf = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportMapAsDXFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dxf_map_layer_menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveLayerEntitiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConvertPolylinesIntoCirclesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage5.SuspendLayout()
        Me.editlay_pana.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.zoom_pana.SuspendLayout()
        CType(Me.spb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.top_pana.SuspendLayout()
        Me.sht_pana.SuspendLayout()
        Me.dxf_tc.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.dxf_map_menu.SuspendLayout()
        Me.dxf_map_layer_menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.laya_cb)
        Me.TabPage5.Controls.Add(Me.editlay_pana)
        Me.TabPage5.Controls.Add(Me.Panel1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(177, 539)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Layers"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'laya_cb
        '
        Me.laya_cb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.laya_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laya_cb.FormattingEnabled = True
        Me.laya_cb.Location = New System.Drawing.Point(0, 52)
        Me.laya_cb.Name = "laya_cb"
        Me.laya_cb.Size = New System.Drawing.Size(177, 338)
        Me.laya_cb.TabIndex = 7
        '
        'editlay_pana
        '
        Me.editlay_pana.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.editlay_pana.Controls.Add(Me.Button1)
        Me.editlay_pana.Controls.Add(Me.Label1)
        Me.editlay_pana.Controls.Add(Me.Label44)
        Me.editlay_pana.Controls.Add(Me.Label4)
        Me.editlay_pana.Controls.Add(Me.Label2)
        Me.editlay_pana.Controls.Add(Me.Label3)
        Me.editlay_pana.Controls.Add(Me.laycol_lab)
        Me.editlay_pana.Controls.Add(Me.layaci_lab)
        Me.editlay_pana.Controls.Add(Me.laynam_lab)
        Me.editlay_pana.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.editlay_pana.Location = New System.Drawing.Point(0, 390)
        Me.editlay_pana.Name = "editlay_pana"
        Me.editlay_pana.Size = New System.Drawing.Size(177, 149)
        Me.editlay_pana.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.LightYellow
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(15, 123)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(142, 22)
        Me.Button1.TabIndex = 89
        Me.Button1.Text = "Layer Functions ..."
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(157, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 22)
        Me.Label1.TabIndex = 88
        Me.Label1.Text = "?"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(156, 53)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(18, 22)
        Me.Label44.TabIndex = 87
        Me.Label44.Text = "?"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(-13, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 19)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "System Colour:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 19)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "Layer Name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(-2, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 19)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "AutoCAD ACI:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'laycol_lab
        '
        Me.laycol_lab.BackColor = System.Drawing.Color.Blue
        Me.laycol_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.laycol_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laycol_lab.Location = New System.Drawing.Point(81, 86)
        Me.laycol_lab.Name = "laycol_lab"
        Me.laycol_lab.Size = New System.Drawing.Size(72, 27)
        Me.laycol_lab.TabIndex = 57
        Me.laycol_lab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'layaci_lab
        '
        Me.layaci_lab.BackColor = System.Drawing.Color.White
        Me.layaci_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.layaci_lab.Location = New System.Drawing.Point(80, 52)
        Me.layaci_lab.Name = "layaci_lab"
        Me.layaci_lab.Size = New System.Drawing.Size(72, 23)
        Me.layaci_lab.TabIndex = 58
        Me.layaci_lab.Text = "layaci_lab"
        Me.layaci_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'laynam_lab
        '
        Me.laynam_lab.BackColor = System.Drawing.Color.White
        Me.laynam_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.laynam_lab.Location = New System.Drawing.Point(0, 23)
        Me.laynam_lab.Name = "laynam_lab"
        Me.laynam_lab.Size = New System.Drawing.Size(175, 20)
        Me.laynam_lab.TabIndex = 56
        Me.laynam_lab.Text = "laynam_lab"
        Me.laynam_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.NavajoWhite
        Me.Panel1.Controls.Add(Me.Button14)
        Me.Panel1.Controls.Add(Me.Button13)
        Me.Panel1.Controls.Add(Me.Button11)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(177, 52)
        Me.Panel1.TabIndex = 8
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(67, 27)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(66, 20)
        Me.Button14.TabIndex = 63
        Me.Button14.Text = "Disable All"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(0, 27)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(66, 20)
        Me.Button13.TabIndex = 62
        Me.Button13.Text = "Enable All"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.ForeColor = System.Drawing.Color.Maroon
        Me.Button11.Location = New System.Drawing.Point(115, 2)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(59, 20)
        Me.Button11.TabIndex = 61
        Me.Button11.Text = "DeSelect"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 19)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "Layer List"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.abox_tb)
        Me.TabPage3.Controls.Add(Me.Panel2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(177, 539)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Log"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'abox_tb
        '
        Me.abox_tb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.abox_tb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.abox_tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.abox_tb.Location = New System.Drawing.Point(0, 24)
        Me.abox_tb.Multiline = True
        Me.abox_tb.Name = "abox_tb"
        Me.abox_tb.ReadOnly = True
        Me.abox_tb.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.abox_tb.Size = New System.Drawing.Size(177, 515)
        Me.abox_tb.TabIndex = 7
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FloralWhite
        Me.Panel2.Controls.Add(Me.Button17)
        Me.Panel2.Controls.Add(Me.Button16)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(177, 24)
        Me.Panel2.TabIndex = 10
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(112, 1)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(62, 21)
        Me.Button17.TabIndex = 64
        Me.Button17.Text = "Stats"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(3, 1)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(48, 21)
        Me.Button16.TabIndex = 63
        Me.Button16.Text = "Clear"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.LavenderBlush
        Me.Panel7.Controls.Add(Me.Panel11)
        Me.Panel7.Controls.Add(Me.Splitter1)
        Me.Panel7.Controls.Add(Me.sht_pana)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(910, 565)
        Me.Panel7.TabIndex = 8
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.Honeydew
        Me.Panel11.Controls.Add(Me.zoom_pana)
        Me.Panel11.Controls.Add(Me.spb)
        Me.Panel11.Controls.Add(Me.Panel5)
        Me.Panel11.Controls.Add(Me.top_pana)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.Location = New System.Drawing.Point(195, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(715, 565)
        Me.Panel11.TabIndex = 7
        '
        'zoom_pana
        '
        Me.zoom_pana.Controls.Add(Me.Button21)
        Me.zoom_pana.Controls.Add(Me.Button20)
        Me.zoom_pana.Location = New System.Drawing.Point(92, 147)
        Me.zoom_pana.Name = "zoom_pana"
        Me.zoom_pana.Size = New System.Drawing.Size(122, 47)
        Me.zoom_pana.TabIndex = 7
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.Silver
        Me.Button21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button21.Location = New System.Drawing.Point(62, 4)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(55, 37)
        Me.Button21.TabIndex = 9
        Me.Button21.Text = "OUT"
        Me.Button21.UseVisualStyleBackColor = False
        '
        'Button20
        '
        Me.Button20.BackColor = System.Drawing.Color.Silver
        Me.Button20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button20.Location = New System.Drawing.Point(4, 4)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(52, 37)
        Me.Button20.TabIndex = 8
        Me.Button20.Text = "IN"
        Me.Button20.UseVisualStyleBackColor = False
        '
        'spb
        '
        Me.spb.BackColor = System.Drawing.Color.White
        Me.spb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.spb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spb.Location = New System.Drawing.Point(0, 57)
        Me.spb.Name = "spb"
        Me.spb.Size = New System.Drawing.Size(715, 508)
        Me.spb.TabIndex = 4
        Me.spb.TabStop = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.coord_lab)
        Me.Panel5.Controls.Add(Me.alert_lab)
        Me.Panel5.Controls.Add(Me.messlab)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 36)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(715, 21)
        Me.Panel5.TabIndex = 9
        '
        'coord_lab
        '
        Me.coord_lab.BackColor = System.Drawing.Color.PeachPuff
        Me.coord_lab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.coord_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.coord_lab.ForeColor = System.Drawing.Color.Black
        Me.coord_lab.Location = New System.Drawing.Point(474, 0)
        Me.coord_lab.Name = "coord_lab"
        Me.coord_lab.Size = New System.Drawing.Size(241, 21)
        Me.coord_lab.TabIndex = 9
        Me.coord_lab.Text = "Label6"
        Me.coord_lab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'alert_lab
        '
        Me.alert_lab.BackColor = System.Drawing.Color.Yellow
        Me.alert_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.alert_lab.Dock = System.Windows.Forms.DockStyle.Left
        Me.alert_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.alert_lab.ForeColor = System.Drawing.Color.Red
        Me.alert_lab.Location = New System.Drawing.Point(264, 0)
        Me.alert_lab.Name = "alert_lab"
        Me.alert_lab.Size = New System.Drawing.Size(210, 21)
        Me.alert_lab.TabIndex = 10
        Me.alert_lab.Text = "SHP Limits Active"
        Me.alert_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'messlab
        '
        Me.messlab.BackColor = System.Drawing.Color.WhiteSmoke
        Me.messlab.Dock = System.Windows.Forms.DockStyle.Left
        Me.messlab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.messlab.ForeColor = System.Drawing.Color.DarkRed
        Me.messlab.Location = New System.Drawing.Point(0, 0)
        Me.messlab.Name = "messlab"
        Me.messlab.Size = New System.Drawing.Size(264, 21)
        Me.messlab.TabIndex = 8
        Me.messlab.Text = "Label6"
        Me.messlab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'top_pana
        '
        Me.top_pana.BackColor = System.Drawing.Color.OldLace
        Me.top_pana.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.top_pana.Controls.Add(Me.Button6)
        Me.top_pana.Controls.Add(Me.Button15)
        Me.top_pana.Controls.Add(Me.szc_cb)
        Me.top_pana.Controls.Add(Me.Button5)
        Me.top_pana.Controls.Add(Me.Button4)
        Me.top_pana.Controls.Add(Me.Button22)
        Me.top_pana.Dock = System.Windows.Forms.DockStyle.Top
        Me.top_pana.Location = New System.Drawing.Point(0, 0)
        Me.top_pana.Name = "top_pana"
        Me.top_pana.Size = New System.Drawing.Size(715, 36)
        Me.top_pana.TabIndex = 5
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Button6.Location = New System.Drawing.Point(129, 3)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(78, 27)
        Me.Button6.TabIndex = 50
        Me.Button6.Text = "Open DXF"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.LightYellow
        Me.Button15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.Location = New System.Drawing.Point(4, 3)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(119, 27)
        Me.Button15.TabIndex = 49
        Me.Button15.Text = "Import / Convert ..."
        Me.Button15.UseVisualStyleBackColor = False
        '
        'szc_cb
        '
        Me.szc_cb.AutoSize = True
        Me.szc_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.szc_cb.Location = New System.Drawing.Point(589, 9)
        Me.szc_cb.Name = "szc_cb"
        Me.szc_cb.Size = New System.Drawing.Size(124, 17)
        Me.szc_cb.TabIndex = 48
        Me.szc_cb.Text = "Show Zoom Controls"
        Me.szc_cb.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button5.Location = New System.Drawing.Point(308, 3)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(128, 27)
        Me.Button5.TabIndex = 20
        Me.Button5.Text = "Open System Map..."
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button4.Location = New System.Drawing.Point(444, 3)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(134, 27)
        Me.Button4.TabIndex = 19
        Me.Button4.Text = "Save as System Map..."
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button22
        '
        Me.Button22.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button22.ForeColor = System.Drawing.Color.Maroon
        Me.Button22.Location = New System.Drawing.Point(220, 3)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(76, 27)
        Me.Button22.TabIndex = 10
        Me.Button22.Text = "View All"
        Me.Button22.UseVisualStyleBackColor = False
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.Plum
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Location = New System.Drawing.Point(185, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(10, 565)
        Me.Splitter1.TabIndex = 8
        Me.Splitter1.TabStop = False
        '
        'sht_pana
        '
        Me.sht_pana.BackColor = System.Drawing.Color.Transparent
        Me.sht_pana.Controls.Add(Me.dxf_tc)
        Me.sht_pana.Dock = System.Windows.Forms.DockStyle.Left
        Me.sht_pana.Location = New System.Drawing.Point(0, 0)
        Me.sht_pana.Name = "sht_pana"
        Me.sht_pana.Size = New System.Drawing.Size(185, 565)
        Me.sht_pana.TabIndex = 6
        '
        'dxf_tc
        '
        Me.dxf_tc.Controls.Add(Me.TabPage5)
        Me.dxf_tc.Controls.Add(Me.TabPage3)
        Me.dxf_tc.Controls.Add(Me.TabPage2)
        Me.dxf_tc.Controls.Add(Me.TabPage1)
        Me.dxf_tc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dxf_tc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dxf_tc.Location = New System.Drawing.Point(0, 0)
        Me.dxf_tc.Name = "dxf_tc"
        Me.dxf_tc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dxf_tc.SelectedIndex = 0
        Me.dxf_tc.Size = New System.Drawing.Size(185, 565)
        Me.dxf_tc.TabIndex = 15
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel8)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Controls.Add(Me.Button12)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(177, 539)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Text = "Tools"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.Label13)
        Me.Panel8.Controls.Add(Me.Button10)
        Me.Panel8.Location = New System.Drawing.Point(5, 321)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(166, 90)
        Me.Panel8.TabIndex = 10
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(83, 19)
        Me.Label13.TabIndex = 95
        Me.Label13.Text = "Other Tools"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.Gainsboro
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.Black
        Me.Button10.Location = New System.Drawing.Point(17, 27)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(131, 43)
        Me.Button10.TabIndex = 22
        Me.Button10.Text = "Erase All Text Entities"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Linen
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Controls.Add(Me.erase_is_but)
        Me.Panel4.Controls.Add(Me.erase_os_but)
        Me.Panel4.Controls.Add(Me.Button2)
        Me.Panel4.Controls.Add(Me.db_but)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Location = New System.Drawing.Point(5, 19)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(166, 271)
        Me.Panel4.TabIndex = 10
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(-1, -1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 19)
        Me.Label14.TabIndex = 95
        Me.Label14.Text = "Bounding Box"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'erase_is_but
        '
        Me.erase_is_but.BackColor = System.Drawing.Color.Gainsboro
        Me.erase_is_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.erase_is_but.ForeColor = System.Drawing.Color.DarkRed
        Me.erase_is_but.Location = New System.Drawing.Point(13, 151)
        Me.erase_is_but.Name = "erase_is_but"
        Me.erase_is_but.Size = New System.Drawing.Size(119, 44)
        Me.erase_is_but.TabIndex = 11
        Me.erase_is_but.Text = "Erase All Items INSIDE Area"
        Me.erase_is_but.UseVisualStyleBackColor = False
        '
        'erase_os_but
        '
        Me.erase_os_but.BackColor = System.Drawing.Color.Gainsboro
        Me.erase_os_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.erase_os_but.ForeColor = System.Drawing.Color.DarkRed
        Me.erase_os_but.Location = New System.Drawing.Point(13, 203)
        Me.erase_os_but.Name = "erase_os_but"
        Me.erase_os_but.Size = New System.Drawing.Size(119, 44)
        Me.erase_os_but.TabIndex = 12
        Me.erase_os_but.Text = "Erase All Items OUTSIDE Area"
        Me.erase_os_but.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Gainsboro
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.DarkRed
        Me.Button2.Location = New System.Drawing.Point(13, 96)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(119, 34)
        Me.Button2.TabIndex = 16
        Me.Button2.Text = "Cancel Area"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'db_but
        '
        Me.db_but.BackColor = System.Drawing.Color.Gainsboro
        Me.db_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.db_but.ForeColor = System.Drawing.Color.DarkRed
        Me.db_but.Location = New System.Drawing.Point(13, 50)
        Me.db_but.Name = "db_but"
        Me.db_but.Size = New System.Drawing.Size(119, 40)
        Me.db_but.TabIndex = 15
        Me.db_but.Text = "Create Edit Bounding Area"
        Me.db_but.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(139, 59)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 22)
        Me.Label7.TabIndex = 88
        Me.Label7.Text = "?"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Gainsboro
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.ForeColor = System.Drawing.Color.Black
        Me.Button12.Location = New System.Drawing.Point(34, 515)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(119, 21)
        Me.Button12.TabIndex = 23
        Me.Button12.Text = "Export Layer CSV"
        Me.Button12.UseVisualStyleBackColor = False
        Me.Button12.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Button8)
        Me.TabPage1.Controls.Add(Me.Button7)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(177, 539)
        Me.TabPage1.TabIndex = 6
        Me.TabPage1.Text = "Help"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Location = New System.Drawing.Point(25, 179)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(125, 47)
        Me.Button8.TabIndex = 20
        Me.Button8.Text = "Optimising for Performance"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(25, 119)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(125, 47)
        Me.Button7.TabIndex = 19
        Me.Button7.Text = "SHP File Help"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(25, 58)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(125, 47)
        Me.Button3.TabIndex = 18
        Me.Button3.Text = "DXF File Help"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'dxf_map_menu
        '
        Me.dxf_map_menu.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dxf_map_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenDXFMapFileToolStripMenuItem, Me.ToolStripSeparator3, Me.UnloadMapToolStripMenuItem, Me.ToolStripSeparator1, Me.LoadShapeFileshpToolStripMenuItem, Me.ToolStripSeparator2, Me.ctxm_msf, Me.ToolStripSeparator5, Me.ExportMapAsDXFToolStripMenuItem})
        Me.dxf_map_menu.Name = "dxf_map_menu"
        Me.dxf_map_menu.Size = New System.Drawing.Size(279, 158)
        '
        'OpenDXFMapFileToolStripMenuItem
        '
        Me.OpenDXFMapFileToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenDXFMapFileToolStripMenuItem.Name = "OpenDXFMapFileToolStripMenuItem"
        Me.OpenDXFMapFileToolStripMenuItem.Size = New System.Drawing.Size(278, 26)
        Me.OpenDXFMapFileToolStripMenuItem.Text = "Open DXF Map File..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(275, 6)
        '
        'UnloadMapToolStripMenuItem
        '
        Me.UnloadMapToolStripMenuItem.Name = "UnloadMapToolStripMenuItem"
        Me.UnloadMapToolStripMenuItem.Size = New System.Drawing.Size(278, 26)
        Me.UnloadMapToolStripMenuItem.Text = "Unload System Map"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(275, 6)
        '
        'LoadShapeFileshpToolStripMenuItem
        '
        Me.LoadShapeFileshpToolStripMenuItem.Name = "LoadShapeFileshpToolStripMenuItem"
        Me.LoadShapeFileshpToolStripMenuItem.Size = New System.Drawing.Size(278, 26)
        Me.LoadShapeFileshpToolStripMenuItem.Text = "Open Shape File (.shp)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(275, 6)
        '
        'ctxm_msf
        '
        Me.ctxm_msf.Name = "ctxm_msf"
        Me.ctxm_msf.Size = New System.Drawing.Size(278, 26)
        Me.ctxm_msf.Text = "Merge Shape File (.shp)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(275, 6)
        '
        'ExportMapAsDXFToolStripMenuItem
        '
        Me.ExportMapAsDXFToolStripMenuItem.Name = "ExportMapAsDXFToolStripMenuItem"
        Me.ExportMapAsDXFToolStripMenuItem.Size = New System.Drawing.Size(278, 26)
        Me.ExportMapAsDXFToolStripMenuItem.Text = "Export System Map as DXF ..."
        Me.ExportMapAsDXFToolStripMenuItem.Visible = False
        '
        'dxf_map_layer_menu
        '
        Me.dxf_map_layer_menu.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dxf_map_layer_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveLayerEntitiesToolStripMenuItem, Me.ToolStripSeparator4, Me.ConvertPolylinesIntoCirclesToolStripMenuItem})
        Me.dxf_map_layer_menu.Name = "dxf_map_layer_menu"
        Me.dxf_map_layer_menu.Size = New System.Drawing.Size(282, 62)
        '
        'RemoveLayerEntitiesToolStripMenuItem
        '
        Me.RemoveLayerEntitiesToolStripMenuItem.Name = "RemoveLayerEntitiesToolStripMenuItem"
        Me.RemoveLayerEntitiesToolStripMenuItem.Size = New System.Drawing.Size(281, 26)
        Me.RemoveLayerEntitiesToolStripMenuItem.Text = "Remove Layer Entities"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(278, 6)
        '
        'ConvertPolylinesIntoCirclesToolStripMenuItem
        '
        Me.ConvertPolylinesIntoCirclesToolStripMenuItem.Name = "ConvertPolylinesIntoCirclesToolStripMenuItem"
        Me.ConvertPolylinesIntoCirclesToolStripMenuItem.Size = New System.Drawing.Size(281, 26)
        Me.ConvertPolylinesIntoCirclesToolStripMenuItem.Text = "Convert Polylines into Circles"
        '
        'dxf_form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(910, 565)
        Me.Controls.Add(Me.Panel7)
        Me.MinimumSize = New System.Drawing.Size(200, 200)
        Me.Name = "dxf_form"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Map Control Interface"
        Me.TabPage5.ResumeLayout(False)
        Me.editlay_pana.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.zoom_pana.ResumeLayout(False)
        CType(Me.spb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.top_pana.ResumeLayout(False)
        Me.top_pana.PerformLayout()
        Me.sht_pana.ResumeLayout(False)
        Me.dxf_tc.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.dxf_map_menu.ResumeLayout(False)
        Me.dxf_map_layer_menu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
