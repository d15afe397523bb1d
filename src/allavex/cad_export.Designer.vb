Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cad_export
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
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.use_append_datetime_cb = New System.Windows.Forms.CheckBox()
        Me.Alayname_tb = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.append_cat_cb = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.use_single_datetime_cb = New System.Windows.Forms.CheckBox()
        Me.layname_tb = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.sing_cat_cb = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mult_cat_cb = New System.Windows.Forms.CheckBox()
        Me.no_install_laya_cb = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.bs_but = New System.Windows.Forms.Button()
        Me.asfd = New System.Windows.Forms.SaveFileDialog()
        Me.sofd = New System.Windows.Forms.OpenFileDialog()
        Me.tabc = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.script_path_lab = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dxf_path_lab = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.mepa = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.exp_screen_rb = New System.Windows.Forms.RadioButton()
        Me.exp_marked_rb = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.exp_target_cb = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.use_mtext_cb = New System.Windows.Forms.CheckBox()
        Me.Panel12.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tabc.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.mepa.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.SeaShell
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Controls.Add(Me.Panel2)
        Me.Panel12.Controls.Add(Me.Panel1)
        Me.Panel12.Controls.Add(Me.Label1)
        Me.Panel12.Controls.Add(Me.mult_cat_cb)
        Me.Panel12.Controls.Add(Me.no_install_laya_cb)
        Me.Panel12.Controls.Add(Me.Label4)
        Me.Panel12.Controls.Add(Me.Label8)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel12.Location = New System.Drawing.Point(0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(523, 257)
        Me.Panel12.TabIndex = 40
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Lavender
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.use_append_datetime_cb)
        Me.Panel2.Controls.Add(Me.Alayname_tb)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.append_cat_cb)
        Me.Panel2.Location = New System.Drawing.Point(8, 165)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(502, 81)
        Me.Panel2.TabIndex = 54
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(479, 3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(18, 22)
        Me.Label14.TabIndex = 57
        Me.Label14.Text = "?"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'use_append_datetime_cb
        '
        Me.use_append_datetime_cb.AutoSize = True
        Me.use_append_datetime_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.use_append_datetime_cb.Location = New System.Drawing.Point(332, 23)
        Me.use_append_datetime_cb.Name = "use_append_datetime_cb"
        Me.use_append_datetime_cb.Size = New System.Drawing.Size(128, 17)
        Me.use_append_datetime_cb.TabIndex = 56
        Me.use_append_datetime_cb.Text = "Auto Set Time + Date"
        Me.use_append_datetime_cb.UseVisualStyleBackColor = True
        '
        'Alayname_tb
        '
        Me.Alayname_tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Alayname_tb.Location = New System.Drawing.Point(74, 46)
        Me.Alayname_tb.MaxLength = 100
        Me.Alayname_tb.Name = "Alayname_tb"
        Me.Alayname_tb.Size = New System.Drawing.Size(419, 24)
        Me.Alayname_tb.TabIndex = 55
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(4, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(175, 15)
        Me.Label12.TabIndex = 54
        Me.Label12.Text = "Text to Add"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'append_cat_cb
        '
        Me.append_cat_cb.AutoSize = True
        Me.append_cat_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.append_cat_cb.Location = New System.Drawing.Point(19, 5)
        Me.append_cat_cb.Name = "append_cat_cb"
        Me.append_cat_cb.Size = New System.Drawing.Size(143, 22)
        Me.append_cat_cb.TabIndex = 52
        Me.append_cat_cb.Text = "Append All Layers"
        Me.append_cat_cb.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.PaleGreen
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.use_single_datetime_cb)
        Me.Panel1.Controls.Add(Me.layname_tb)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.sing_cat_cb)
        Me.Panel1.Location = New System.Drawing.Point(8, 87)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(502, 74)
        Me.Panel1.TabIndex = 53
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(479, 2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(18, 22)
        Me.Label13.TabIndex = 57
        Me.Label13.Text = "?"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'use_single_datetime_cb
        '
        Me.use_single_datetime_cb.AutoSize = True
        Me.use_single_datetime_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.use_single_datetime_cb.Location = New System.Drawing.Point(332, 16)
        Me.use_single_datetime_cb.Name = "use_single_datetime_cb"
        Me.use_single_datetime_cb.Size = New System.Drawing.Size(128, 17)
        Me.use_single_datetime_cb.TabIndex = 56
        Me.use_single_datetime_cb.Text = "Auto Set Time + Date"
        Me.use_single_datetime_cb.UseVisualStyleBackColor = True
        '
        'layname_tb
        '
        Me.layname_tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.layname_tb.Location = New System.Drawing.Point(74, 39)
        Me.layname_tb.MaxLength = 100
        Me.layname_tb.Name = "layname_tb"
        Me.layname_tb.Size = New System.Drawing.Size(419, 24)
        Me.layname_tb.TabIndex = 55
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(4, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(175, 15)
        Me.Label11.TabIndex = 54
        Me.Label11.Text = "Layer Name"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sing_cat_cb
        '
        Me.sing_cat_cb.AutoSize = True
        Me.sing_cat_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sing_cat_cb.Location = New System.Drawing.Point(19, 6)
        Me.sing_cat_cb.Name = "sing_cat_cb"
        Me.sing_cat_cb.Size = New System.Drawing.Size(230, 22)
        Me.sing_cat_cb.TabIndex = 52
        Me.sing_cat_cb.Text = "Use Single Layer for all Entities"
        Me.sing_cat_cb.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(271, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 22)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "?"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mult_cat_cb
        '
        Me.mult_cat_cb.AutoSize = True
        Me.mult_cat_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mult_cat_cb.Location = New System.Drawing.Point(28, 53)
        Me.mult_cat_cb.Name = "mult_cat_cb"
        Me.mult_cat_cb.Size = New System.Drawing.Size(237, 22)
        Me.mult_cat_cb.TabIndex = 0
        Me.mult_cat_cb.Text = "Create Multiple Category Layers"
        Me.mult_cat_cb.UseVisualStyleBackColor = True
        '
        'no_install_laya_cb
        '
        Me.no_install_laya_cb.AutoSize = True
        Me.no_install_laya_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.no_install_laya_cb.ForeColor = System.Drawing.Color.Red
        Me.no_install_laya_cb.Location = New System.Drawing.Point(28, 28)
        Me.no_install_laya_cb.Name = "no_install_laya_cb"
        Me.no_install_laya_cb.Size = New System.Drawing.Size(164, 22)
        Me.no_install_laya_cb.TabIndex = 47
        Me.no_install_laya_cb.Text = "Do Not Install Layers"
        Me.no_install_laya_cb.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(198, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(18, 22)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "?"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(5, -3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(211, 21)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "Layer Installation"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Location = New System.Drawing.Point(616, 205)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(140, 38)
        Me.Button8.TabIndex = 39
        Me.Button8.Text = "Close"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.Location = New System.Drawing.Point(587, 65)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(208, 35)
        Me.Button11.TabIndex = 44
        Me.Button11.Text = "Build DXF File"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.Location = New System.Drawing.Point(112, 63)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(101, 29)
        Me.Button10.TabIndex = 43
        Me.Button10.Text = "Set Default"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(25, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(175, 15)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "Create AutoCAD Script Drawing File"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(25, 63)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(81, 29)
        Me.Button7.TabIndex = 40
        Me.Button7.Text = "Set Path"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'bs_but
        '
        Me.bs_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bs_but.Location = New System.Drawing.Point(586, 63)
        Me.bs_but.Name = "bs_but"
        Me.bs_but.Size = New System.Drawing.Size(208, 35)
        Me.bs_but.TabIndex = 38
        Me.bs_but.Text = "Build AutoCAD Script"
        Me.bs_but.UseVisualStyleBackColor = True
        '
        'sofd
        '
        Me.sofd.FileName = "OpenFileDialog1"
        '
        'tabc
        '
        Me.tabc.Controls.Add(Me.TabPage1)
        Me.tabc.Controls.Add(Me.TabPage2)
        Me.tabc.Controls.Add(Me.TabPage3)
        Me.tabc.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabc.Location = New System.Drawing.Point(0, 0)
        Me.tabc.Name = "tabc"
        Me.tabc.SelectedIndex = 0
        Me.tabc.Size = New System.Drawing.Size(834, 135)
        Me.tabc.TabIndex = 43
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Thistle
        Me.TabPage1.Controls.Add(Me.script_path_lab)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Button10)
        Me.TabPage1.Controls.Add(Me.bs_but)
        Me.TabPage1.Controls.Add(Me.Button7)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(826, 106)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Export AutoCAD Script"
        '
        'script_path_lab
        '
        Me.script_path_lab.Location = New System.Drawing.Point(25, 34)
        Me.script_path_lab.MaxLength = 600
        Me.script_path_lab.Name = "script_path_lab"
        Me.script_path_lab.ReadOnly = True
        Me.script_path_lab.Size = New System.Drawing.Size(769, 22)
        Me.script_path_lab.TabIndex = 45
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(776, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(18, 22)
        Me.Label5.TabIndex = 44
        Me.Label5.Text = "?"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.dxf_path_lab)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Button11)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Controls.Add(Me.Button4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(826, 106)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Export DXF File"
        '
        'dxf_path_lab
        '
        Me.dxf_path_lab.Location = New System.Drawing.Point(26, 35)
        Me.dxf_path_lab.MaxLength = 600
        Me.dxf_path_lab.Name = "dxf_path_lab"
        Me.dxf_path_lab.ReadOnly = True
        Me.dxf_path_lab.Size = New System.Drawing.Size(769, 22)
        Me.dxf_path_lab.TabIndex = 52
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(777, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 22)
        Me.Label9.TabIndex = 51
        Me.Label9.Text = "?"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(26, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(175, 15)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Create DXF Drawing File"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(113, 65)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(101, 29)
        Me.Button2.TabIndex = 50
        Me.Button2.Text = "Set Default"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(26, 65)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(81, 29)
        Me.Button4.TabIndex = 47
        Me.Button4.Text = "Set Path"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Button3)
        Me.TabPage3.Controls.Add(Me.Button1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(826, 106)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Export Layers"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(429, 15)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(155, 76)
        Me.Button3.TabIndex = 41
        Me.Button3.Text = "Export layer List to File ..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(223, 15)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(155, 76)
        Me.Button1.TabIndex = 40
        Me.Button1.Text = "Export layer List to Clipboard"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'mepa
        '
        Me.mepa.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.mepa.Controls.Add(Me.Panel3)
        Me.mepa.Controls.Add(Me.Label10)
        Me.mepa.Controls.Add(Me.exp_target_cb)
        Me.mepa.Controls.Add(Me.Label3)
        Me.mepa.Controls.Add(Me.use_mtext_cb)
        Me.mepa.Controls.Add(Me.Button8)
        Me.mepa.Controls.Add(Me.Panel12)
        Me.mepa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mepa.Location = New System.Drawing.Point(0, 135)
        Me.mepa.Name = "mepa"
        Me.mepa.Size = New System.Drawing.Size(834, 257)
        Me.mepa.TabIndex = 44
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.RadioButton1)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.exp_screen_rb)
        Me.Panel3.Controls.Add(Me.exp_marked_rb)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Location = New System.Drawing.Point(527, 6)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(303, 90)
        Me.Panel3.TabIndex = 60
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(10, 7)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(138, 24)
        Me.RadioButton1.TabIndex = 57
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Export All Trees"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(280, 59)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(18, 22)
        Me.Label15.TabIndex = 56
        Me.Label15.Text = "?"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'exp_screen_rb
        '
        Me.exp_screen_rb.AutoSize = True
        Me.exp_screen_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exp_screen_rb.Location = New System.Drawing.Point(10, 59)
        Me.exp_screen_rb.Name = "exp_screen_rb"
        Me.exp_screen_rb.Size = New System.Drawing.Size(261, 24)
        Me.exp_screen_rb.TabIndex = 59
        Me.exp_screen_rb.TabStop = True
        Me.exp_screen_rb.Text = "Export Screen Trees and Targets"
        Me.exp_screen_rb.UseVisualStyleBackColor = True
        '
        'exp_marked_rb
        '
        Me.exp_marked_rb.AutoSize = True
        Me.exp_marked_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exp_marked_rb.Location = New System.Drawing.Point(10, 33)
        Me.exp_marked_rb.Name = "exp_marked_rb"
        Me.exp_marked_rb.Size = New System.Drawing.Size(174, 24)
        Me.exp_marked_rb.TabIndex = 58
        Me.exp_marked_rb.TabStop = True
        Me.exp_marked_rb.Text = "Export Marked Trees"
        Me.exp_marked_rb.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(280, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(18, 22)
        Me.Label6.TabIndex = 52
        Me.Label6.Text = "?"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(808, 154)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(18, 22)
        Me.Label10.TabIndex = 54
        Me.Label10.Text = "?"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'exp_target_cb
        '
        Me.exp_target_cb.AutoSize = True
        Me.exp_target_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exp_target_cb.ForeColor = System.Drawing.Color.BlueViolet
        Me.exp_target_cb.Location = New System.Drawing.Point(538, 154)
        Me.exp_target_cb.Name = "exp_target_cb"
        Me.exp_target_cb.Size = New System.Drawing.Size(264, 22)
        Me.exp_target_cb.TabIndex = 53
        Me.exp_target_cb.Text = "Only Export Current Selected Target"
        Me.exp_target_cb.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(808, 121)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(18, 22)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "?"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'use_mtext_cb
        '
        Me.use_mtext_cb.AutoSize = True
        Me.use_mtext_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.use_mtext_cb.Location = New System.Drawing.Point(538, 126)
        Me.use_mtext_cb.Name = "use_mtext_cb"
        Me.use_mtext_cb.Size = New System.Drawing.Size(224, 22)
        Me.use_mtext_cb.TabIndex = 49
        Me.use_mtext_cb.Text = "Treat All Text Entities as Mtext"
        Me.use_mtext_cb.UseVisualStyleBackColor = True
        '
        'cad_export
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(834, 392)
        Me.Controls.Add(Me.mepa)
        Me.Controls.Add(Me.tabc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "cad_export"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export to CAD"
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tabc.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.mepa.ResumeLayout(False)
        Me.mepa.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents bs_but As System.Windows.Forms.Button
    Friend WithEvents asfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents sofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tabc As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents script_path_lab As System.Windows.Forms.TextBox
    Friend WithEvents dxf_path_lab As System.Windows.Forms.TextBox
    Friend WithEvents mepa As System.Windows.Forms.Panel
    Friend WithEvents mult_cat_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents no_install_laya_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents use_mtext_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents exp_target_cb As System.Windows.Forms.CheckBox
    Friend WithEvents sing_cat_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents use_single_datetime_cb As System.Windows.Forms.CheckBox
    Friend WithEvents layname_tb As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents use_append_datetime_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Alayname_tb As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents append_cat_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents exp_screen_rb As System.Windows.Forms.RadioButton
    Friend WithEvents exp_marked_rb As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
End Namespace
