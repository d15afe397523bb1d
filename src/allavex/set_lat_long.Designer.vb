Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class set_lat_long
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.clb = New System.Windows.Forms.CheckedListBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tdiff_adj = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.area_cb = New System.Windows.Forms.CheckedListBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.loc_lb = New System.Windows.Forms.ListBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.longdecbox = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.latdecbox = New System.Windows.Forms.TextBox()
        Me.year_sel = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rb_west = New System.Windows.Forms.RadioButton()
        Me.rb_east = New System.Windows.Forms.RadioButton()
        Me.lat_sec = New System.Windows.Forms.NumericUpDown()
        Me.city_tb = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.long_sec = New System.Windows.Forms.NumericUpDown()
        Me.long_deg = New System.Windows.Forms.NumericUpDown()
        Me.lat_deg = New System.Windows.Forms.NumericUpDown()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.sd_butt = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        CType(Me.tdiff_adj, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.year_sel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lat_sec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.long_sec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.long_deg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lat_deg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'clb
        '
        Me.clb.CheckOnClick = True
        Me.clb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clb.Items.AddRange(New Object() {"None", "British Summer Time   (March 27th - October 30th)", "Daylight Saving Time   (April 3rd - October 30th)"})
        Me.clb.Location = New System.Drawing.Point(18, 28)
        Me.clb.Name = "clb"
        Me.clb.Size = New System.Drawing.Size(348, 55)
        Me.clb.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(36, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(131, 20)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Hours from GMT:"
        '
        'tdiff_adj
        '
        Me.tdiff_adj.BackColor = System.Drawing.Color.White
        Me.tdiff_adj.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tdiff_adj.Location = New System.Drawing.Point(170, 28)
        Me.tdiff_adj.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.tdiff_adj.Minimum = New Decimal(New Integer() {12, 0, 0, -2147483648})
        Me.tdiff_adj.Name = "tdiff_adj"
        Me.tdiff_adj.ReadOnly = True
        Me.tdiff_adj.Size = New System.Drawing.Size(60, 26)
        Me.tdiff_adj.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(4, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(277, 18)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Time Diff,  +/-   from GMT. Leave to 0 if using BST."
        '
        'area_cb
        '
        Me.area_cb.CheckOnClick = True
        Me.area_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.area_cb.Items.AddRange(New Object() {"United Kingdom", "North America", "Europe"})
        Me.area_cb.Location = New System.Drawing.Point(3, 46)
        Me.area_cb.Name = "area_cb"
        Me.area_cb.Size = New System.Drawing.Size(124, 52)
        Me.area_cb.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(295, 136)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "deg/min"
        '
        'loc_lb
        '
        Me.loc_lb.Location = New System.Drawing.Point(133, 4)
        Me.loc_lb.Name = "loc_lb"
        Me.loc_lb.Size = New System.Drawing.Size(258, 173)
        Me.loc_lb.Sorted = True
        Me.loc_lb.TabIndex = 6
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(144, 137)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(25, 13)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "dec"
        '
        'longdecbox
        '
        Me.longdecbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.longdecbox.Location = New System.Drawing.Point(75, 132)
        Me.longdecbox.MaxLength = 30
        Me.longdecbox.Name = "longdecbox"
        Me.longdecbox.Size = New System.Drawing.Size(68, 22)
        Me.longdecbox.TabIndex = 13
        Me.longdecbox.Text = "TextBox2"
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(114, 22)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(72, 59)
        Me.Button5.TabIndex = 3
        Me.Button5.Text = "Use Current Year"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'latdecbox
        '
        Me.latdecbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.latdecbox.Location = New System.Drawing.Point(75, 88)
        Me.latdecbox.MaxLength = 30
        Me.latdecbox.Name = "latdecbox"
        Me.latdecbox.Size = New System.Drawing.Size(68, 22)
        Me.latdecbox.TabIndex = 10
        Me.latdecbox.Text = "TextBox1"
        '
        'year_sel
        '
        Me.year_sel.BackColor = System.Drawing.Color.White
        Me.year_sel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.year_sel.Location = New System.Drawing.Point(7, 40)
        Me.year_sel.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.year_sel.Minimum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.year_sel.Name = "year_sel"
        Me.year_sel.ReadOnly = True
        Me.year_sel.Size = New System.Drawing.Size(91, 26)
        Me.year_sel.TabIndex = 2
        Me.year_sel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.year_sel.Value = New Decimal(New Integer() {2010, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(144, 93)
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
        Me.Label1.Location = New System.Drawing.Point(343, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "North Only"
        '
        'rb_west
        '
        Me.rb_west.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_west.Location = New System.Drawing.Point(408, 132)
        Me.rb_west.Name = "rb_west"
        Me.rb_west.Size = New System.Drawing.Size(57, 24)
        Me.rb_west.TabIndex = 17
        Me.rb_west.Text = "West"
        '
        'rb_east
        '
        Me.rb_east.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_east.Location = New System.Drawing.Point(349, 132)
        Me.rb_east.Name = "rb_east"
        Me.rb_east.Size = New System.Drawing.Size(57, 24)
        Me.rb_east.TabIndex = 16
        Me.rb_east.Text = "East"
        '
        'lat_sec
        '
        Me.lat_sec.BackColor = System.Drawing.SystemColors.Control
        Me.lat_sec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lat_sec.Location = New System.Drawing.Point(241, 88)
        Me.lat_sec.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.lat_sec.Name = "lat_sec"
        Me.lat_sec.Size = New System.Drawing.Size(50, 22)
        Me.lat_sec.TabIndex = 12
        Me.lat_sec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'city_tb
        '
        Me.city_tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.city_tb.Location = New System.Drawing.Point(75, 46)
        Me.city_tb.MaxLength = 30
        Me.city_tb.Name = "city_tb"
        Me.city_tb.Size = New System.Drawing.Size(172, 22)
        Me.city_tb.TabIndex = 7
        Me.city_tb.Text = "TextBox1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "City:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Latitude:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 135)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Longitude:"
        '
        'long_sec
        '
        Me.long_sec.BackColor = System.Drawing.SystemColors.Control
        Me.long_sec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.long_sec.Location = New System.Drawing.Point(241, 132)
        Me.long_sec.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.long_sec.Name = "long_sec"
        Me.long_sec.Size = New System.Drawing.Size(50, 22)
        Me.long_sec.TabIndex = 15
        Me.long_sec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'long_deg
        '
        Me.long_deg.BackColor = System.Drawing.SystemColors.Control
        Me.long_deg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.long_deg.Location = New System.Drawing.Point(187, 132)
        Me.long_deg.Maximum = New Decimal(New Integer() {179, 0, 0, 0})
        Me.long_deg.Name = "long_deg"
        Me.long_deg.Size = New System.Drawing.Size(50, 22)
        Me.long_deg.TabIndex = 14
        Me.long_deg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lat_deg
        '
        Me.lat_deg.BackColor = System.Drawing.SystemColors.Control
        Me.lat_deg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lat_deg.Location = New System.Drawing.Point(187, 88)
        Me.lat_deg.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.lat_deg.Name = "lat_deg"
        Me.lat_deg.Size = New System.Drawing.Size(50, 22)
        Me.lat_deg.TabIndex = 11
        Me.lat_deg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.lat_deg.Value = New Decimal(New Integer() {40, 0, 0, 0})
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(253, 44)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(84, 26)
        Me.Button4.TabIndex = 8
        Me.Button4.Text = "Add to List"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(295, 92)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "deg/min"
        '
        'sd_butt
        '
        Me.sd_butt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sd_butt.Location = New System.Drawing.Point(341, 44)
        Me.sd_butt.Name = "sd_butt"
        Me.sd_butt.Size = New System.Drawing.Size(117, 26)
        Me.sd_butt.TabIndex = 9
        Me.sd_butt.Text = "Delete from List"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Gainsboro
        Me.Button2.Location = New System.Drawing.Point(12, 306)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(115, 45)
        Me.Button2.TabIndex = 26
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Gainsboro
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(762, 306)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(121, 45)
        Me.Button1.TabIndex = 28
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Gainsboro
        Me.Button3.Location = New System.Drawing.Point(163, 306)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(71, 45)
        Me.Button3.TabIndex = 27
        Me.Button3.Text = "Reset"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Ivory
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.tdiff_adj)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(278, 92)
        Me.Panel1.TabIndex = 29
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DarkRed
        Me.Label9.Location = New System.Drawing.Point(-2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 16)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Time Zone"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Ivory
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Button5)
        Me.Panel2.Controls.Add(Me.year_sel)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Location = New System.Drawing.Point(301, 13)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(197, 91)
        Me.Panel2.TabIndex = 30
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkRed
        Me.Label10.Location = New System.Drawing.Point(-2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 16)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Select year"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Ivory
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.clb)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Location = New System.Drawing.Point(504, 13)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(378, 91)
        Me.Panel3.TabIndex = 31
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DarkRed
        Me.Label12.Location = New System.Drawing.Point(-2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(102, 16)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "Daylight Saving"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Lavender
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.area_cb)
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Controls.Add(Me.loc_lb)
        Me.Panel4.Location = New System.Drawing.Point(12, 114)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(398, 182)
        Me.Panel4.TabIndex = 32
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.DarkRed
        Me.Label14.Location = New System.Drawing.Point(-2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 16)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "Select Location"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Lavender
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Controls.Add(Me.Label15)
        Me.Panel5.Controls.Add(Me.city_tb)
        Me.Panel5.Controls.Add(Me.longdecbox)
        Me.Panel5.Controls.Add(Me.rb_west)
        Me.Panel5.Controls.Add(Me.latdecbox)
        Me.Panel5.Controls.Add(Me.sd_butt)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.Button4)
        Me.Panel5.Controls.Add(Me.rb_east)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.long_sec)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Controls.Add(Me.long_deg)
        Me.Panel5.Controls.Add(Me.Label4)
        Me.Panel5.Controls.Add(Me.lat_sec)
        Me.Panel5.Controls.Add(Me.lat_deg)
        Me.Panel5.Controls.Add(Me.Label13)
        Me.Panel5.Controls.Add(Me.Label11)
        Me.Panel5.Location = New System.Drawing.Point(417, 114)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(465, 182)
        Me.Panel5.TabIndex = 33
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.DarkRed
        Me.Label15.Location = New System.Drawing.Point(-2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(101, 16)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "Define Location"
        '
        'set_lat_long
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.GhostWhite
        Me.ClientSize = New System.Drawing.Size(895, 358)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "set_lat_long"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Define the Year, Latitude and Longitude for the Site Location"
        CType(Me.tdiff_adj, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.year_sel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lat_sec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.long_sec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.long_deg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lat_deg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents clb As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tdiff_adj As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents area_cb As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents loc_lb As System.Windows.Forms.ListBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents longdecbox As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents latdecbox As System.Windows.Forms.TextBox
    Friend WithEvents year_sel As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rb_west As System.Windows.Forms.RadioButton
    Friend WithEvents rb_east As System.Windows.Forms.RadioButton
    Friend WithEvents lat_sec As System.Windows.Forms.NumericUpDown
    Friend WithEvents city_tb As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents long_sec As System.Windows.Forms.NumericUpDown
    Friend WithEvents long_deg As System.Windows.Forms.NumericUpDown
    Friend WithEvents lat_deg As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents sd_butt As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
End Namespace
