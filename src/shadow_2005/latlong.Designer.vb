Namespace shadow_2005
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class latlong
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label3 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.city_tb = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.longdecbox = New System.Windows.Forms.TextBox
        Me.latdecbox = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.rb_west = New System.Windows.Forms.RadioButton
        Me.rb_east = New System.Windows.Forms.RadioButton
        Me.long_sec = New System.Windows.Forms.NumericUpDown
        Me.long_deg = New System.Windows.Forms.NumericUpDown
        Me.lat_sec = New System.Windows.Forms.NumericUpDown
        Me.lat_deg = New System.Windows.Forms.NumericUpDown
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.sd_butt = New System.Windows.Forms.Button
        Me.loc_lb = New System.Windows.Forms.ListBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.area_cb = New System.Windows.Forms.CheckedListBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.tdiff_adj = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.clb = New System.Windows.Forms.CheckedListBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.year_sel = New System.Windows.Forms.NumericUpDown
        Me.GroupBox1.SuspendLayout()
        CType(Me.long_sec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.long_deg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lat_sec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lat_deg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.tdiff_adj, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.year_sel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(336, 512)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 24)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "OK"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(4, 508)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(64, 24)
        Me.Button2.TabIndex = 18
        Me.Button2.Text = "Cancel"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Latitude:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Longitude:"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(72, 508)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 24)
        Me.Button3.TabIndex = 19
        Me.Button3.Text = "Reset"
        '
        'city_tb
        '
        Me.city_tb.Location = New System.Drawing.Point(68, 24)
        Me.city_tb.MaxLength = 30
        Me.city_tb.Name = "city_tb"
        Me.city_tb.Size = New System.Drawing.Size(152, 20)
        Me.city_tb.TabIndex = 7
        Me.city_tb.Text = "TextBox1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "City:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.longdecbox)
        Me.GroupBox1.Controls.Add(Me.latdecbox)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.rb_west)
        Me.GroupBox1.Controls.Add(Me.rb_east)
        Me.GroupBox1.Controls.Add(Me.long_sec)
        Me.GroupBox1.Controls.Add(Me.long_deg)
        Me.GroupBox1.Controls.Add(Me.lat_sec)
        Me.GroupBox1.Controls.Add(Me.lat_deg)
        Me.GroupBox1.Controls.Add(Me.city_tb)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.sd_butt)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 388)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(420, 112)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Define Location"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(260, 84)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "deg/min"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(136, 84)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(25, 13)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "dec"
        '
        'longdecbox
        '
        Me.longdecbox.Location = New System.Drawing.Point(68, 80)
        Me.longdecbox.MaxLength = 30
        Me.longdecbox.Name = "longdecbox"
        Me.longdecbox.Size = New System.Drawing.Size(68, 20)
        Me.longdecbox.TabIndex = 13
        Me.longdecbox.Text = "TextBox2"
        '
        'latdecbox
        '
        Me.latdecbox.Location = New System.Drawing.Point(68, 52)
        Me.latdecbox.MaxLength = 30
        Me.latdecbox.Name = "latdecbox"
        Me.latdecbox.Size = New System.Drawing.Size(68, 20)
        Me.latdecbox.TabIndex = 10
        Me.latdecbox.Text = "TextBox1"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(136, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(25, 13)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "dec"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label1.Location = New System.Drawing.Point(316, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "North Only"
        '
        'rb_west
        '
        Me.rb_west.Location = New System.Drawing.Point(368, 80)
        Me.rb_west.Name = "rb_west"
        Me.rb_west.Size = New System.Drawing.Size(48, 24)
        Me.rb_west.TabIndex = 17
        Me.rb_west.Text = "West"
        '
        'rb_east
        '
        Me.rb_east.Location = New System.Drawing.Point(316, 80)
        Me.rb_east.Name = "rb_east"
        Me.rb_east.Size = New System.Drawing.Size(48, 24)
        Me.rb_east.TabIndex = 16
        Me.rb_east.Text = "East"
        '
        'long_sec
        '
        Me.long_sec.BackColor = System.Drawing.SystemColors.Control
        Me.long_sec.Location = New System.Drawing.Point(220, 80)
        Me.long_sec.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.long_sec.Name = "long_sec"
        Me.long_sec.Size = New System.Drawing.Size(40, 20)
        Me.long_sec.TabIndex = 15
        Me.long_sec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'long_deg
        '
        Me.long_deg.BackColor = System.Drawing.SystemColors.Control
        Me.long_deg.Location = New System.Drawing.Point(176, 80)
        Me.long_deg.Maximum = New Decimal(New Integer() {179, 0, 0, 0})
        Me.long_deg.Name = "long_deg"
        Me.long_deg.Size = New System.Drawing.Size(44, 20)
        Me.long_deg.TabIndex = 14
        Me.long_deg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lat_sec
        '
        Me.lat_sec.BackColor = System.Drawing.SystemColors.Control
        Me.lat_sec.Location = New System.Drawing.Point(220, 52)
        Me.lat_sec.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.lat_sec.Name = "lat_sec"
        Me.lat_sec.Size = New System.Drawing.Size(40, 20)
        Me.lat_sec.TabIndex = 12
        Me.lat_sec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lat_deg
        '
        Me.lat_deg.BackColor = System.Drawing.SystemColors.Control
        Me.lat_deg.Location = New System.Drawing.Point(176, 52)
        Me.lat_deg.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.lat_deg.Name = "lat_deg"
        Me.lat_deg.Size = New System.Drawing.Size(44, 20)
        Me.lat_deg.TabIndex = 11
        Me.lat_deg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.lat_deg.Value = New Decimal(New Integer() {40, 0, 0, 0})
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(228, 24)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(84, 20)
        Me.Button4.TabIndex = 8
        Me.Button4.Text = "Add to List"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(260, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "deg/min"
        '
        'sd_butt
        '
        Me.sd_butt.Location = New System.Drawing.Point(316, 24)
        Me.sd_butt.Name = "sd_butt"
        Me.sd_butt.Size = New System.Drawing.Size(96, 20)
        Me.sd_butt.TabIndex = 9
        Me.sd_butt.Text = "Delete from List"
        '
        'loc_lb
        '
        Me.loc_lb.Location = New System.Drawing.Point(164, 16)
        Me.loc_lb.Name = "loc_lb"
        Me.loc_lb.Size = New System.Drawing.Size(228, 134)
        Me.loc_lb.Sorted = True
        Me.loc_lb.TabIndex = 6
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.area_cb)
        Me.GroupBox2.Controls.Add(Me.loc_lb)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 224)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(420, 156)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Select Location"
        '
        'area_cb
        '
        Me.area_cb.CheckOnClick = True
        Me.area_cb.Items.AddRange(New Object() {"United Kingdom", "North America", "Europe"})
        Me.area_cb.Location = New System.Drawing.Point(28, 48)
        Me.area_cb.Name = "area_cb"
        Me.area_cb.Size = New System.Drawing.Size(112, 64)
        Me.area_cb.TabIndex = 5
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.tdiff_adj)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(420, 52)
        Me.GroupBox3.TabIndex = 15
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Time Zone"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(28, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Hours from GMT:"
        '
        'tdiff_adj
        '
        Me.tdiff_adj.BackColor = System.Drawing.Color.White
        Me.tdiff_adj.Location = New System.Drawing.Point(124, 20)
        Me.tdiff_adj.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.tdiff_adj.Minimum = New Decimal(New Integer() {12, 0, 0, -2147483648})
        Me.tdiff_adj.Name = "tdiff_adj"
        Me.tdiff_adj.ReadOnly = True
        Me.tdiff_adj.Size = New System.Drawing.Size(48, 20)
        Me.tdiff_adj.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label7.Location = New System.Drawing.Point(188, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(224, 28)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Time Diff,  +/-   from GMT - Leave to 0 if using BST       "
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.clb)
        Me.GroupBox4.Location = New System.Drawing.Point(4, 136)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(420, 80)
        Me.GroupBox4.TabIndex = 16
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Daylight Saving"
        '
        'clb
        '
        Me.clb.CheckOnClick = True
        Me.clb.Items.AddRange(New Object() {"None", "British Summer Time   (March 27th - October 30th)", "Daylight Saving Time   (April 3rd - October 30th)"})
        Me.clb.Location = New System.Drawing.Point(48, 20)
        Me.clb.Name = "clb"
        Me.clb.Size = New System.Drawing.Size(320, 49)
        Me.clb.TabIndex = 4
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Button5)
        Me.GroupBox5.Controls.Add(Me.year_sel)
        Me.GroupBox5.Location = New System.Drawing.Point(4, 76)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(420, 52)
        Me.GroupBox5.TabIndex = 17
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Select Year"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(212, 20)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(120, 20)
        Me.Button5.TabIndex = 3
        Me.Button5.Text = "Use Current Year"
        '
        'year_sel
        '
        Me.year_sel.BackColor = System.Drawing.Color.White
        Me.year_sel.Location = New System.Drawing.Point(92, 20)
        Me.year_sel.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.year_sel.Minimum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.year_sel.Name = "year_sel"
        Me.year_sel.ReadOnly = True
        Me.year_sel.Size = New System.Drawing.Size(72, 20)
        Me.year_sel.TabIndex = 2
        Me.year_sel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.year_sel.Value = New Decimal(New Integer() {2010, 0, 0, 0})
        '
        'latlong
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(430, 539)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "latlong"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Set Latitude, Longitude & Time Basis"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.long_sec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.long_deg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lat_sec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lat_deg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.tdiff_adj, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.year_sel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents city_tb As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents loc_lb As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents tdiff_adj As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents sd_butt As System.Windows.Forms.Button
    Friend WithEvents lat_deg As System.Windows.Forms.NumericUpDown
    Friend WithEvents lat_sec As System.Windows.Forms.NumericUpDown
    Friend WithEvents long_deg As System.Windows.Forms.NumericUpDown
    Friend WithEvents long_sec As System.Windows.Forms.NumericUpDown
    Friend WithEvents rb_east As System.Windows.Forms.RadioButton
    Friend WithEvents rb_west As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents clb As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents longdecbox As System.Windows.Forms.TextBox
    Friend WithEvents latdecbox As System.Windows.Forms.TextBox
    Friend WithEvents area_cb As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents year_sel As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button5 As System.Windows.Forms.Button
End Class
End Namespace
