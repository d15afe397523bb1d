Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class export_text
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
        Me.ttb = New System.Windows.Forms.ListBox()
        Me.stb = New System.Windows.Forms.ListBox()
        Me.top_pana = New System.Windows.Forms.Panel()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.expo_cb = New System.Windows.Forms.ComboBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.mp_pana = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.sep_cb = New System.Windows.Forms.ComboBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.del_but = New System.Windows.Forms.Button()
        Me.esp_pana = New System.Windows.Forms.Panel()
        Me.edit_spec_txt_tit = New System.Windows.Forms.Label()
        Me.edit_spec_cb_tit = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.edit_dpec_cb = New System.Windows.Forms.ComboBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.edit_spec_field_cb = New System.Windows.Forms.ComboBox()
        Me.edit_spec_text_tb = New System.Windows.Forms.TextBox()
        Me.edit_but = New System.Windows.Forms.Button()
        Me.add_but = New System.Windows.Forms.Button()
        Me.spec_lb = New System.Windows.Forms.ListBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.asfd = New System.Windows.Forms.SaveFileDialog()
        Me.inc_hl = New System.Windows.Forms.CheckBox()
        Me.opt_pana = New System.Windows.Forms.Panel()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.for_laba = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.bot_pana = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.top_pana.SuspendLayout()
        Me.mp_pana.SuspendLayout()
        Me.esp_pana.SuspendLayout()
        Me.opt_pana.SuspendLayout()
        Me.bot_pana.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'ttb
        '
        Me.ttb.FormattingEnabled = True
        Me.ttb.Location = New System.Drawing.Point(290, 22)
        Me.ttb.Name = "ttb"
        Me.ttb.ScrollAlwaysVisible = True
        Me.ttb.Size = New System.Drawing.Size(212, 303)
        Me.ttb.TabIndex = 0
        '
        'stb
        '
        Me.stb.FormattingEnabled = True
        Me.stb.Location = New System.Drawing.Point(3, 22)
        Me.stb.Name = "stb"
        Me.stb.ScrollAlwaysVisible = True
        Me.stb.Size = New System.Drawing.Size(200, 329)
        Me.stb.TabIndex = 1
        '
        'top_pana
        '
        Me.top_pana.BackColor = System.Drawing.Color.LightGreen
        Me.top_pana.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.top_pana.Controls.Add(Me.Button16)
        Me.top_pana.Controls.Add(Me.Button15)
        Me.top_pana.Controls.Add(Me.expo_cb)
        Me.top_pana.Controls.Add(Me.Button5)
        Me.top_pana.Controls.Add(Me.Button4)
        Me.top_pana.Dock = System.Windows.Forms.DockStyle.Top
        Me.top_pana.Location = New System.Drawing.Point(0, 0)
        Me.top_pana.Name = "top_pana"
        Me.top_pana.Size = New System.Drawing.Size(798, 44)
        Me.top_pana.TabIndex = 2
        '
        'Button16
        '
        Me.Button16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button16.Location = New System.Drawing.Point(526, 5)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(68, 29)
        Me.Button16.TabIndex = 10
        Me.Button16.Text = "Copy"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.Location = New System.Drawing.Point(600, 5)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(79, 29)
        Me.Button15.TabIndex = 9
        Me.Button15.Text = "Edit Name"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'expo_cb
        '
        Me.expo_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.expo_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.expo_cb.FormattingEnabled = True
        Me.expo_cb.Location = New System.Drawing.Point(80, 8)
        Me.expo_cb.Name = "expo_cb"
        Me.expo_cb.Size = New System.Drawing.Size(275, 24)
        Me.expo_cb.TabIndex = 8
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(372, 5)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(68, 29)
        Me.Button5.TabIndex = 7
        Me.Button5.Text = "Add"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(446, 5)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(74, 29)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "Delete"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(684, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(105, 37)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Export to Clipboard"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(209, 43)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 28)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = ">>>"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(209, 77)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 28)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "<<<"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'mp_pana
        '
        Me.mp_pana.BackColor = System.Drawing.Color.LemonChiffon
        Me.mp_pana.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mp_pana.Controls.Add(Me.Label10)
        Me.mp_pana.Controls.Add(Me.Label9)
        Me.mp_pana.Controls.Add(Me.Label8)
        Me.mp_pana.Controls.Add(Me.Button14)
        Me.mp_pana.Controls.Add(Me.Label5)
        Me.mp_pana.Controls.Add(Me.sep_cb)
        Me.mp_pana.Controls.Add(Me.Button10)
        Me.mp_pana.Controls.Add(Me.Button9)
        Me.mp_pana.Controls.Add(Me.Label1)
        Me.mp_pana.Controls.Add(Me.stb)
        Me.mp_pana.Controls.Add(Me.Button3)
        Me.mp_pana.Controls.Add(Me.ttb)
        Me.mp_pana.Controls.Add(Me.Button1)
        Me.mp_pana.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mp_pana.Location = New System.Drawing.Point(0, 0)
        Me.mp_pana.Name = "mp_pana"
        Me.mp_pana.Size = New System.Drawing.Size(509, 371)
        Me.mp_pana.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(293, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(124, 13)
        Me.Label10.TabIndex = 93
        Me.Label10.Text = "Export List - Primary Field"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(483, 334)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 22)
        Me.Label9.TabIndex = 92
        Me.Label9.Text = "?"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(240, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(18, 22)
        Me.Label8.TabIndex = 91
        Me.Label8.Text = "?"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(209, 220)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(75, 28)
        Me.Button14.TabIndex = 21
        Me.Button14.Text = "Clear All"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(287, 330)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 30)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Separation Character"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'sep_cb
        '
        Me.sep_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sep_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sep_cb.FormattingEnabled = True
        Me.sep_cb.Location = New System.Drawing.Point(361, 332)
        Me.sep_cb.Name = "sep_cb"
        Me.sep_cb.Size = New System.Drawing.Size(116, 26)
        Me.sep_cb.TabIndex = 19
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(209, 162)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(75, 28)
        Me.Button10.TabIndex = 13
        Me.Button10.Text = "Down"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(209, 128)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(75, 28)
        Me.Button9.TabIndex = 12
        Me.Button9.Text = "Up"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Source List"
        '
        'del_but
        '
        Me.del_but.Location = New System.Drawing.Point(202, 187)
        Me.del_but.Name = "del_but"
        Me.del_but.Size = New System.Drawing.Size(64, 27)
        Me.del_but.TabIndex = 18
        Me.del_but.Text = "Delete"
        Me.del_but.UseVisualStyleBackColor = True
        '
        'esp_pana
        '
        Me.esp_pana.BackColor = System.Drawing.Color.Khaki
        Me.esp_pana.Controls.Add(Me.edit_spec_txt_tit)
        Me.esp_pana.Controls.Add(Me.edit_spec_cb_tit)
        Me.esp_pana.Controls.Add(Me.Label2)
        Me.esp_pana.Controls.Add(Me.edit_dpec_cb)
        Me.esp_pana.Controls.Add(Me.Button13)
        Me.esp_pana.Controls.Add(Me.edit_spec_field_cb)
        Me.esp_pana.Controls.Add(Me.edit_spec_text_tb)
        Me.esp_pana.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.esp_pana.Location = New System.Drawing.Point(0, 225)
        Me.esp_pana.Name = "esp_pana"
        Me.esp_pana.Size = New System.Drawing.Size(287, 144)
        Me.esp_pana.TabIndex = 17
        '
        'edit_spec_txt_tit
        '
        Me.edit_spec_txt_tit.AutoSize = True
        Me.edit_spec_txt_tit.Location = New System.Drawing.Point(27, 80)
        Me.edit_spec_txt_tit.Name = "edit_spec_txt_tit"
        Me.edit_spec_txt_tit.Size = New System.Drawing.Size(31, 13)
        Me.edit_spec_txt_tit.TabIndex = 92
        Me.edit_spec_txt_tit.Text = "Text:"
        '
        'edit_spec_cb_tit
        '
        Me.edit_spec_cb_tit.AutoSize = True
        Me.edit_spec_cb_tit.Location = New System.Drawing.Point(25, 51)
        Me.edit_spec_cb_tit.Name = "edit_spec_cb_tit"
        Me.edit_spec_cb_tit.Size = New System.Drawing.Size(32, 13)
        Me.edit_spec_cb_tit.TabIndex = 91
        Me.edit_spec_cb_tit.Text = "Field:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Command"
        '
        'edit_dpec_cb
        '
        Me.edit_dpec_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.edit_dpec_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edit_dpec_cb.FormattingEnabled = True
        Me.edit_dpec_cb.Location = New System.Drawing.Point(4, 19)
        Me.edit_dpec_cb.Name = "edit_dpec_cb"
        Me.edit_dpec_cb.Size = New System.Drawing.Size(280, 21)
        Me.edit_dpec_cb.TabIndex = 8
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(202, 107)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(79, 29)
        Me.Button13.TabIndex = 16
        Me.Button13.Text = "Done"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'edit_spec_field_cb
        '
        Me.edit_spec_field_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edit_spec_field_cb.FormattingEnabled = True
        Me.edit_spec_field_cb.Location = New System.Drawing.Point(60, 47)
        Me.edit_spec_field_cb.Name = "edit_spec_field_cb"
        Me.edit_spec_field_cb.Size = New System.Drawing.Size(224, 21)
        Me.edit_spec_field_cb.TabIndex = 9
        '
        'edit_spec_text_tb
        '
        Me.edit_spec_text_tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edit_spec_text_tb.Location = New System.Drawing.Point(60, 77)
        Me.edit_spec_text_tb.MaxLength = 99
        Me.edit_spec_text_tb.Name = "edit_spec_text_tb"
        Me.edit_spec_text_tb.Size = New System.Drawing.Size(224, 20)
        Me.edit_spec_text_tb.TabIndex = 10
        '
        'edit_but
        '
        Me.edit_but.Location = New System.Drawing.Point(105, 187)
        Me.edit_but.Name = "edit_but"
        Me.edit_but.Size = New System.Drawing.Size(64, 27)
        Me.edit_but.TabIndex = 15
        Me.edit_but.Text = "Edit"
        Me.edit_but.UseVisualStyleBackColor = True
        '
        'add_but
        '
        Me.add_but.Location = New System.Drawing.Point(10, 187)
        Me.add_but.Name = "add_but"
        Me.add_but.Size = New System.Drawing.Size(64, 27)
        Me.add_but.TabIndex = 14
        Me.add_but.Text = "Add"
        Me.add_but.UseVisualStyleBackColor = True
        '
        'spec_lb
        '
        Me.spec_lb.FormattingEnabled = True
        Me.spec_lb.HorizontalScrollbar = True
        Me.spec_lb.Location = New System.Drawing.Point(5, 31)
        Me.spec_lb.Name = "spec_lb"
        Me.spec_lb.Size = New System.Drawing.Size(267, 147)
        Me.spec_lb.TabIndex = 7
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(11, 4)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(117, 37)
        Me.Button6.TabIndex = 7
        Me.Button6.Text = "Close"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(564, 4)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(105, 37)
        Me.Button7.TabIndex = 8
        Me.Button7.Text = "Export to File..."
        Me.Button7.UseVisualStyleBackColor = True
        '
        'inc_hl
        '
        Me.inc_hl.AutoSize = True
        Me.inc_hl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inc_hl.Location = New System.Drawing.Point(289, 13)
        Me.inc_hl.Name = "inc_hl"
        Me.inc_hl.Size = New System.Drawing.Size(147, 20)
        Me.inc_hl.TabIndex = 9
        Me.inc_hl.Text = "Include Header Line"
        Me.inc_hl.UseVisualStyleBackColor = True
        '
        'opt_pana
        '
        Me.opt_pana.BackColor = System.Drawing.Color.MintCream
        Me.opt_pana.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.opt_pana.Controls.Add(Me.Label51)
        Me.opt_pana.Controls.Add(Me.for_laba)
        Me.opt_pana.Controls.Add(Me.Label3)
        Me.opt_pana.Controls.Add(Me.spec_lb)
        Me.opt_pana.Controls.Add(Me.add_but)
        Me.opt_pana.Controls.Add(Me.edit_but)
        Me.opt_pana.Controls.Add(Me.esp_pana)
        Me.opt_pana.Controls.Add(Me.del_but)
        Me.opt_pana.Dock = System.Windows.Forms.DockStyle.Right
        Me.opt_pana.Location = New System.Drawing.Point(509, 0)
        Me.opt_pana.Name = "opt_pana"
        Me.opt_pana.Size = New System.Drawing.Size(289, 371)
        Me.opt_pana.TabIndex = 22
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(253, 3)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(18, 22)
        Me.Label51.TabIndex = 89
        Me.Label51.Text = "?"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'for_laba
        '
        Me.for_laba.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.for_laba.ForeColor = System.Drawing.SystemColors.ControlText
        Me.for_laba.Location = New System.Drawing.Point(122, 6)
        Me.for_laba.Name = "for_laba"
        Me.for_laba.Size = New System.Drawing.Size(128, 22)
        Me.for_laba.TabIndex = 22
        Me.for_laba.Text = "Special Options"
        Me.for_laba.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label3.Location = New System.Drawing.Point(0, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 16)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Special Options for:"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(442, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 22)
        Me.Label7.TabIndex = 91
        Me.Label7.Text = "?"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bot_pana
        '
        Me.bot_pana.BackColor = System.Drawing.Color.Ivory
        Me.bot_pana.Controls.Add(Me.Label7)
        Me.bot_pana.Controls.Add(Me.Button6)
        Me.bot_pana.Controls.Add(Me.inc_hl)
        Me.bot_pana.Controls.Add(Me.Button2)
        Me.bot_pana.Controls.Add(Me.Button7)
        Me.bot_pana.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bot_pana.Location = New System.Drawing.Point(0, 415)
        Me.bot_pana.Name = "bot_pana"
        Me.bot_pana.Size = New System.Drawing.Size(798, 46)
        Me.bot_pana.TabIndex = 94
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Panel5.Controls.Add(Me.mp_pana)
        Me.Panel5.Controls.Add(Me.opt_pana)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 44)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(798, 371)
        Me.Panel5.TabIndex = 95
        '
        'export_text
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(798, 461)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.bot_pana)
        Me.Controls.Add(Me.top_pana)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "export_text"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Text Export"
        Me.top_pana.ResumeLayout(False)
        Me.mp_pana.ResumeLayout(False)
        Me.mp_pana.PerformLayout()
        Me.esp_pana.ResumeLayout(False)
        Me.esp_pana.PerformLayout()
        Me.opt_pana.ResumeLayout(False)
        Me.opt_pana.PerformLayout()
        Me.bot_pana.ResumeLayout(False)
        Me.bot_pana.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ttb As System.Windows.Forms.ListBox
    Friend WithEvents stb As System.Windows.Forms.ListBox
    Friend WithEvents top_pana As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents mp_pana As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents expo_cb As System.Windows.Forms.ComboBox
    Friend WithEvents spec_lb As System.Windows.Forms.ListBox
    Friend WithEvents edit_spec_field_cb As System.Windows.Forms.ComboBox
    Friend WithEvents edit_dpec_cb As System.Windows.Forms.ComboBox
    Friend WithEvents edit_spec_text_tb As System.Windows.Forms.TextBox
    Friend WithEvents add_but As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents esp_pana As System.Windows.Forms.Panel
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents edit_but As System.Windows.Forms.Button
    Friend WithEvents del_but As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents sep_cb As System.Windows.Forms.ComboBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents asfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents inc_hl As System.Windows.Forms.CheckBox
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents opt_pana As System.Windows.Forms.Panel
    Friend WithEvents for_laba As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents edit_spec_txt_tit As System.Windows.Forms.Label
    Friend WithEvents edit_spec_cb_tit As System.Windows.Forms.Label
    Friend WithEvents bot_pana As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
End Class
End Namespace
