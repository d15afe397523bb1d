Namespace shadow_2005
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class edit_tree
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents pb_ebox As System.Windows.Forms.PictureBox
    Friend WithEvents eb_ok_but As System.Windows.Forms.Button
    Friend WithEvents eb_ca_but As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(edit_tree))
        Me.pb_ebox = New System.Windows.Forms.PictureBox
        Me.eb_ok_but = New System.Windows.Forms.Button
        Me.eb_ca_but = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.app_but = New System.Windows.Forms.Button
        Me.adj_uc = New System.Windows.Forms.NumericUpDown
        Me.cshape_med2 = New System.Windows.Forms.Button
        Me.cshape_full = New System.Windows.Forms.Button
        Me.cshape_med = New System.Windows.Forms.Button
        Me.cshape_con = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lc_w = New System.Windows.Forms.ComboBox
        Me.lc_e = New System.Windows.Forms.ComboBox
        Me.lc_s = New System.Windows.Forms.ComboBox
        Me.lc_n = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ucc_w = New System.Windows.Forms.ComboBox
        Me.ucc_e = New System.Windows.Forms.ComboBox
        Me.ucc_s = New System.Windows.Forms.ComboBox
        Me.ucc_n = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.c_lock_but = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.td_n = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.td_sh = New System.Windows.Forms.ComboBox
        Me.td_h = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.eb_rs_but = New System.Windows.Forms.Button
        Me.sg_cbox = New System.Windows.Forms.CheckBox
        Me.err_lab = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.adj_uc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pb_ebox
        '
        Me.pb_ebox.BackColor = System.Drawing.Color.White
        Me.pb_ebox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pb_ebox.Location = New System.Drawing.Point(8, 4)
        Me.pb_ebox.Name = "pb_ebox"
        Me.pb_ebox.Size = New System.Drawing.Size(680, 280)
        Me.pb_ebox.TabIndex = 0
        Me.pb_ebox.TabStop = False
        '
        'eb_ok_but
        '
        Me.eb_ok_but.Location = New System.Drawing.Point(596, 432)
        Me.eb_ok_but.Name = "eb_ok_but"
        Me.eb_ok_but.Size = New System.Drawing.Size(92, 28)
        Me.eb_ok_but.TabIndex = 1
        Me.eb_ok_but.Text = "OK"
        '
        'eb_ca_but
        '
        Me.eb_ca_but.Location = New System.Drawing.Point(596, 396)
        Me.eb_ca_but.Name = "eb_ca_but"
        Me.eb_ca_but.Size = New System.Drawing.Size(92, 24)
        Me.eb_ca_but.TabIndex = 2
        Me.eb_ca_but.Text = "Cancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.app_but)
        Me.GroupBox1.Controls.Add(Me.adj_uc)
        Me.GroupBox1.Controls.Add(Me.cshape_med2)
        Me.GroupBox1.Controls.Add(Me.cshape_full)
        Me.GroupBox1.Controls.Add(Me.cshape_med)
        Me.GroupBox1.Controls.Add(Me.cshape_con)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lc_w)
        Me.GroupBox1.Controls.Add(Me.lc_e)
        Me.GroupBox1.Controls.Add(Me.lc_s)
        Me.GroupBox1.Controls.Add(Me.lc_n)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ucc_w)
        Me.GroupBox1.Controls.Add(Me.ucc_e)
        Me.GroupBox1.Controls.Add(Me.ucc_s)
        Me.GroupBox1.Controls.Add(Me.ucc_n)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.c_lock_but)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.GroupBox1.Location = New System.Drawing.Point(8, 292)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(352, 168)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Adjust Canopy"
        '
        'app_but
        '
        Me.app_but.Location = New System.Drawing.Point(280, 120)
        Me.app_but.Name = "app_but"
        Me.app_but.Size = New System.Drawing.Size(60, 20)
        Me.app_but.TabIndex = 22
        Me.app_but.Text = "Apply"
        '
        'adj_uc
        '
        Me.adj_uc.BackColor = System.Drawing.Color.White
        Me.adj_uc.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.adj_uc.Location = New System.Drawing.Point(280, 96)
        Me.adj_uc.Name = "adj_uc"
        Me.adj_uc.ReadOnly = True
        Me.adj_uc.Size = New System.Drawing.Size(60, 20)
        Me.adj_uc.TabIndex = 21
        Me.adj_uc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cshape_med2
        '
        Me.cshape_med2.Image = CType(resources.GetObject("cshape_med2.Image"), System.Drawing.Image)
        Me.cshape_med2.Location = New System.Drawing.Point(184, 96)
        Me.cshape_med2.Name = "cshape_med2"
        Me.cshape_med2.Size = New System.Drawing.Size(36, 64)
        Me.cshape_med2.TabIndex = 19
        '
        'cshape_full
        '
        Me.cshape_full.Image = CType(resources.GetObject("cshape_full.Image"), System.Drawing.Image)
        Me.cshape_full.Location = New System.Drawing.Point(228, 96)
        Me.cshape_full.Name = "cshape_full"
        Me.cshape_full.Size = New System.Drawing.Size(36, 64)
        Me.cshape_full.TabIndex = 20
        '
        'cshape_med
        '
        Me.cshape_med.Image = CType(resources.GetObject("cshape_med.Image"), System.Drawing.Image)
        Me.cshape_med.Location = New System.Drawing.Point(140, 96)
        Me.cshape_med.Name = "cshape_med"
        Me.cshape_med.Size = New System.Drawing.Size(36, 64)
        Me.cshape_med.TabIndex = 18
        '
        'cshape_con
        '
        Me.cshape_con.Image = CType(resources.GetObject("cshape_con.Image"), System.Drawing.Image)
        Me.cshape_con.Location = New System.Drawing.Point(96, 96)
        Me.cshape_con.Name = "cshape_con"
        Me.cshape_con.Size = New System.Drawing.Size(36, 64)
        Me.cshape_con.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 116)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 36)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Define Upper Crown Shape"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(296, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 16)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "West"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(236, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "East"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(168, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 16)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "South"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(104, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "North"
        '
        'lc_w
        '
        Me.lc_w.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.lc_w.Location = New System.Drawing.Point(288, 60)
        Me.lc_w.Name = "lc_w"
        Me.lc_w.Size = New System.Drawing.Size(52, 21)
        Me.lc_w.TabIndex = 15
        Me.lc_w.Text = "0"
        '
        'lc_e
        '
        Me.lc_e.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.lc_e.Location = New System.Drawing.Point(224, 60)
        Me.lc_e.Name = "lc_e"
        Me.lc_e.Size = New System.Drawing.Size(52, 21)
        Me.lc_e.TabIndex = 14
        Me.lc_e.Text = "0"
        '
        'lc_s
        '
        Me.lc_s.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.lc_s.Location = New System.Drawing.Point(160, 60)
        Me.lc_s.Name = "lc_s"
        Me.lc_s.Size = New System.Drawing.Size(52, 21)
        Me.lc_s.TabIndex = 13
        Me.lc_s.Text = "0"
        '
        'lc_n
        '
        Me.lc_n.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.lc_n.Location = New System.Drawing.Point(96, 60)
        Me.lc_n.Name = "lc_n"
        Me.lc_n.Size = New System.Drawing.Size(52, 21)
        Me.lc_n.TabIndex = 12
        Me.lc_n.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Lower Canopy"
        '
        'ucc_w
        '
        Me.ucc_w.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.ucc_w.Location = New System.Drawing.Point(288, 36)
        Me.ucc_w.Name = "ucc_w"
        Me.ucc_w.Size = New System.Drawing.Size(52, 21)
        Me.ucc_w.TabIndex = 11
        Me.ucc_w.Text = "0"
        '
        'ucc_e
        '
        Me.ucc_e.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.ucc_e.Location = New System.Drawing.Point(224, 36)
        Me.ucc_e.Name = "ucc_e"
        Me.ucc_e.Size = New System.Drawing.Size(52, 21)
        Me.ucc_e.TabIndex = 10
        Me.ucc_e.Text = "0"
        '
        'ucc_s
        '
        Me.ucc_s.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.ucc_s.Location = New System.Drawing.Point(160, 36)
        Me.ucc_s.Name = "ucc_s"
        Me.ucc_s.Size = New System.Drawing.Size(52, 21)
        Me.ucc_s.TabIndex = 9
        Me.ucc_s.Text = "0"
        '
        'ucc_n
        '
        Me.ucc_n.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.ucc_n.Location = New System.Drawing.Point(96, 36)
        Me.ucc_n.Name = "ucc_n"
        Me.ucc_n.Size = New System.Drawing.Size(52, 21)
        Me.ucc_n.TabIndex = 8
        Me.ucc_n.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Upper Canopy"
        '
        'c_lock_but
        '
        Me.c_lock_but.Location = New System.Drawing.Point(280, 144)
        Me.c_lock_but.Name = "c_lock_but"
        Me.c_lock_but.Size = New System.Drawing.Size(60, 16)
        Me.c_lock_but.TabIndex = 23
        Me.c_lock_but.Text = "Lock"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.td_n)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.td_sh)
        Me.GroupBox2.Controls.Add(Me.td_h)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.GroupBox2.Location = New System.Drawing.Point(376, 292)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(204, 168)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Name and Height"
        '
        'td_n
        '
        Me.td_n.AutoSize = False
        Me.td_n.Location = New System.Drawing.Point(56, 44)
        Me.td_n.MaxLength = 30
        Me.td_n.Name = "td_n"
        Me.td_n.Size = New System.Drawing.Size(128, 20)
        Me.td_n.TabIndex = 5
        Me.td_n.Text = "TextBox1"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(38, 16)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Name:"
        '
        'td_sh
        '
        Me.td_sh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.td_sh.Location = New System.Drawing.Point(120, 112)
        Me.td_sh.Name = "td_sh"
        Me.td_sh.Size = New System.Drawing.Size(64, 21)
        Me.td_sh.TabIndex = 7
        Me.td_sh.Text = "0"
        '
        'td_h
        '
        Me.td_h.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.td_h.Location = New System.Drawing.Point(120, 80)
        Me.td_h.Name = "td_h"
        Me.td_h.Size = New System.Drawing.Size(64, 21)
        Me.td_h.TabIndex = 6
        Me.td_h.Text = "0"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 116)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 16)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Stem Height:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 16)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Tree Height:"
        '
        'eb_rs_but
        '
        Me.eb_rs_but.Location = New System.Drawing.Point(596, 356)
        Me.eb_rs_but.Name = "eb_rs_but"
        Me.eb_rs_but.Size = New System.Drawing.Size(92, 20)
        Me.eb_rs_but.TabIndex = 3
        Me.eb_rs_but.Text = "Reset"
        '
        'sg_cbox
        '
        Me.sg_cbox.Location = New System.Drawing.Point(592, 300)
        Me.sg_cbox.Name = "sg_cbox"
        Me.sg_cbox.Size = New System.Drawing.Size(100, 16)
        Me.sg_cbox.TabIndex = 4
        Me.sg_cbox.Text = "Show 1m Grid"
        '
        'err_lab
        '
        Me.err_lab.AutoSize = True
        Me.err_lab.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.err_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.err_lab.ForeColor = System.Drawing.Color.Black
        Me.err_lab.Location = New System.Drawing.Point(20, 16)
        Me.err_lab.Name = "err_lab"
        Me.err_lab.Size = New System.Drawing.Size(47, 19)
        Me.err_lab.TabIndex = 7
        Me.err_lab.Text = "Label10"
        Me.err_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.err_lab.Visible = False
        '
        'edit_tree
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(698, 466)
        Me.Controls.Add(Me.err_lab)
        Me.Controls.Add(Me.sg_cbox)
        Me.Controls.Add(Me.eb_rs_but)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.eb_ca_but)
        Me.Controls.Add(Me.eb_ok_but)
        Me.Controls.Add(Me.pb_ebox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "edit_tree"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Tree Details"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.adj_uc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ucc_n As System.Windows.Forms.ComboBox
    Friend WithEvents ucc_s As System.Windows.Forms.ComboBox
    Friend WithEvents ucc_e As System.Windows.Forms.ComboBox
    Friend WithEvents ucc_w As System.Windows.Forms.ComboBox
    Friend WithEvents lc_n As System.Windows.Forms.ComboBox
    Friend WithEvents lc_s As System.Windows.Forms.ComboBox
    Friend WithEvents lc_e As System.Windows.Forms.ComboBox
    Friend WithEvents lc_w As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents td_sh As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents eb_rs_but As System.Windows.Forms.Button
    Friend WithEvents td_h As System.Windows.Forms.ComboBox
    Friend WithEvents sg_cbox As System.Windows.Forms.CheckBox
    Friend WithEvents err_lab As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cshape_con As System.Windows.Forms.Button
    Friend WithEvents cshape_med As System.Windows.Forms.Button
    Friend WithEvents cshape_full As System.Windows.Forms.Button
    Friend WithEvents cshape_med2 As System.Windows.Forms.Button
    Friend WithEvents td_n As System.Windows.Forms.TextBox
    Friend WithEvents adj_uc As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_lock_but As System.Windows.Forms.Button
    Friend WithEvents app_but As System.Windows.Forms.Button
End Class
End Namespace
