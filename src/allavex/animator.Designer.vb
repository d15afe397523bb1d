Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class animator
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ts_et_combo = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ts_st_combo = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.iv_et_combo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.use_all_time_cb = New System.Windows.Forms.CheckBox()
        Me.day_combo = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.month_combo = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.fr_et_combo = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.show_scalebar_cb = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.show_title_cb = New System.Windows.Forms.CheckBox()
        Me.asfd = New System.Windows.Forms.SaveFileDialog()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pro_tt_lab = New System.Windows.Forms.Label()
        Me.pro_ct_lab = New System.Windows.Forms.Label()
        Me.play_avi_but = New System.Windows.Forms.Button()
        Me.of_lab = New System.Windows.Forms.Label()
        Me.processing_lab = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.autogen_rb = New System.Windows.Forms.RadioButton()
        Me.sel_fn_rb = New System.Windows.Forms.RadioButton()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.use_dp = New System.Windows.Forms.RadioButton()
        Me.use_wmp_rb = New System.Windows.Forms.RadioButton()
        Me.show_sun_cb = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.DarkGray
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(8, 285)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(183, 44)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Create AVI File"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.DarkGray
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(538, 285)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(144, 44)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Close"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'ts_et_combo
        '
        Me.ts_et_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ts_et_combo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ts_et_combo.FormattingEnabled = True
        Me.ts_et_combo.Location = New System.Drawing.Point(535, 7)
        Me.ts_et_combo.Name = "ts_et_combo"
        Me.ts_et_combo.Size = New System.Drawing.Size(102, 24)
        Me.ts_et_combo.TabIndex = 21
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(481, 12)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(55, 13)
        Me.Label26.TabIndex = 20
        Me.Label26.Text = "End Time:"
        '
        'ts_st_combo
        '
        Me.ts_st_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ts_st_combo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ts_st_combo.FormattingEnabled = True
        Me.ts_st_combo.Location = New System.Drawing.Point(359, 7)
        Me.ts_st_combo.Name = "ts_st_combo"
        Me.ts_st_combo.Size = New System.Drawing.Size(100, 24)
        Me.ts_st_combo.TabIndex = 19
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(303, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(58, 13)
        Me.Label25.TabIndex = 18
        Me.Label25.Text = "Start Time:"
        '
        'iv_et_combo
        '
        Me.iv_et_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.iv_et_combo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.iv_et_combo.FormattingEnabled = True
        Me.iv_et_combo.Location = New System.Drawing.Point(343, 14)
        Me.iv_et_combo.Name = "iv_et_combo"
        Me.iv_et_combo.Size = New System.Drawing.Size(107, 24)
        Me.iv_et_combo.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(268, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Time Interval:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.ts_st_combo)
        Me.Panel1.Controls.Add(Me.ts_et_combo)
        Me.Panel1.Controls.Add(Me.use_all_time_cb)
        Me.Panel1.Controls.Add(Me.day_combo)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.month_combo)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Location = New System.Drawing.Point(8, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(673, 66)
        Me.Panel1.TabIndex = 24
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(650, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(18, 22)
        Me.Label11.TabIndex = 51
        Me.Label11.Text = "?"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'use_all_time_cb
        '
        Me.use_all_time_cb.AutoSize = True
        Me.use_all_time_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.use_all_time_cb.Location = New System.Drawing.Point(396, 42)
        Me.use_all_time_cb.Name = "use_all_time_cb"
        Me.use_all_time_cb.Size = New System.Drawing.Size(192, 19)
        Me.use_all_time_cb.TabIndex = 49
        Me.use_all_time_cb.Text = "Use all possible shadow times"
        Me.use_all_time_cb.UseVisualStyleBackColor = True
        '
        'day_combo
        '
        Me.day_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.day_combo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.day_combo.FormattingEnabled = True
        Me.day_combo.Location = New System.Drawing.Point(45, 7)
        Me.day_combo.Name = "day_combo"
        Me.day_combo.Size = New System.Drawing.Size(57, 24)
        Me.day_combo.TabIndex = 23
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Day:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(116, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Month:"
        '
        'month_combo
        '
        Me.month_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.month_combo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.month_combo.FormattingEnabled = True
        Me.month_combo.Location = New System.Drawing.Point(157, 7)
        Me.month_combo.Name = "month_combo"
        Me.month_combo.Size = New System.Drawing.Size(98, 24)
        Me.month_combo.TabIndex = 25
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(469, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Frames per Second:"
        '
        'fr_et_combo
        '
        Me.fr_et_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.fr_et_combo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fr_et_combo.FormattingEnabled = True
        Me.fr_et_combo.Location = New System.Drawing.Point(569, 14)
        Me.fr_et_combo.Name = "fr_et_combo"
        Me.fr_et_combo.Size = New System.Drawing.Size(68, 24)
        Me.fr_et_combo.TabIndex = 23
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.show_sun_cb)
        Me.Panel2.Controls.Add(Me.show_scalebar_cb)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.fr_et_combo)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.show_title_cb)
        Me.Panel2.Controls.Add(Me.iv_et_combo)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(8, 97)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(673, 82)
        Me.Panel2.TabIndex = 25
        '
        'show_scalebar_cb
        '
        Me.show_scalebar_cb.AutoSize = True
        Me.show_scalebar_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_scalebar_cb.Location = New System.Drawing.Point(43, 32)
        Me.show_scalebar_cb.Name = "show_scalebar_cb"
        Me.show_scalebar_cb.Size = New System.Drawing.Size(112, 19)
        Me.show_scalebar_cb.TabIndex = 52
        Me.show_scalebar_cb.Text = "... with Scalebar"
        Me.show_scalebar_cb.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(650, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(18, 22)
        Me.Label10.TabIndex = 51
        Me.Label10.Text = "?"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(175, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(18, 22)
        Me.Label8.TabIndex = 49
        Me.Label8.Text = "?"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'show_title_cb
        '
        Me.show_title_cb.AutoSize = True
        Me.show_title_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_title_cb.Location = New System.Drawing.Point(15, 10)
        Me.show_title_cb.Name = "show_title_cb"
        Me.show_title_cb.Size = New System.Drawing.Size(139, 21)
        Me.show_title_cb.TabIndex = 48
        Me.show_title_cb.Text = "Show Title/Border"
        Me.show_title_cb.UseVisualStyleBackColor = True
        '
        'asfd
        '
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.pro_tt_lab)
        Me.Panel3.Controls.Add(Me.pro_ct_lab)
        Me.Panel3.Controls.Add(Me.play_avi_but)
        Me.Panel3.Controls.Add(Me.of_lab)
        Me.Panel3.Controls.Add(Me.processing_lab)
        Me.Panel3.Location = New System.Drawing.Point(8, 222)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(673, 59)
        Me.Panel3.TabIndex = 26
        '
        'pro_tt_lab
        '
        Me.pro_tt_lab.BackColor = System.Drawing.Color.White
        Me.pro_tt_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pro_tt_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pro_tt_lab.Location = New System.Drawing.Point(330, 15)
        Me.pro_tt_lab.Name = "pro_tt_lab"
        Me.pro_tt_lab.Size = New System.Drawing.Size(66, 30)
        Me.pro_tt_lab.TabIndex = 26
        Me.pro_tt_lab.Text = "234"
        Me.pro_tt_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pro_ct_lab
        '
        Me.pro_ct_lab.BackColor = System.Drawing.Color.White
        Me.pro_ct_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pro_ct_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pro_ct_lab.Location = New System.Drawing.Point(230, 15)
        Me.pro_ct_lab.Name = "pro_ct_lab"
        Me.pro_ct_lab.Size = New System.Drawing.Size(66, 30)
        Me.pro_ct_lab.TabIndex = 24
        Me.pro_ct_lab.Text = "234"
        Me.pro_ct_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'play_avi_but
        '
        Me.play_avi_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.play_avi_but.Location = New System.Drawing.Point(480, 14)
        Me.play_avi_but.Name = "play_avi_but"
        Me.play_avi_but.Size = New System.Drawing.Size(103, 30)
        Me.play_avi_but.TabIndex = 27
        Me.play_avi_but.Text = "  Play AVI"
        Me.play_avi_but.UseVisualStyleBackColor = True
        '
        'of_lab
        '
        Me.of_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.of_lab.Location = New System.Drawing.Point(292, 14)
        Me.of_lab.Name = "of_lab"
        Me.of_lab.Size = New System.Drawing.Size(40, 30)
        Me.of_lab.TabIndex = 25
        Me.of_lab.Text = "of"
        Me.of_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'processing_lab
        '
        Me.processing_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.processing_lab.Location = New System.Drawing.Point(119, 14)
        Me.processing_lab.Name = "processing_lab"
        Me.processing_lab.Size = New System.Drawing.Size(355, 30)
        Me.processing_lab.TabIndex = 23
        Me.processing_lab.Text = "Processing "
        Me.processing_lab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, -4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(309, 30)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Create Video Animation - AVI File"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(590, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 22)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Info"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.autogen_rb)
        Me.Panel4.Controls.Add(Me.sel_fn_rb)
        Me.Panel4.Location = New System.Drawing.Point(8, 180)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(673, 41)
        Me.Panel4.TabIndex = 52
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(581, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(18, 22)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "?"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'autogen_rb
        '
        Me.autogen_rb.AutoSize = True
        Me.autogen_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.autogen_rb.Location = New System.Drawing.Point(296, 9)
        Me.autogen_rb.Name = "autogen_rb"
        Me.autogen_rb.Size = New System.Drawing.Size(259, 20)
        Me.autogen_rb.TabIndex = 1
        Me.autogen_rb.Text = "Auto Generate Filename from date/time"
        Me.autogen_rb.UseVisualStyleBackColor = True
        '
        'sel_fn_rb
        '
        Me.sel_fn_rb.AutoSize = True
        Me.sel_fn_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sel_fn_rb.Location = New System.Drawing.Point(132, 9)
        Me.sel_fn_rb.Name = "sel_fn_rb"
        Me.sel_fn_rb.Size = New System.Drawing.Size(123, 20)
        Me.sel_fn_rb.TabIndex = 0
        Me.sel_fn_rb.Text = "Select Filename"
        Me.sel_fn_rb.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.use_dp)
        Me.Panel5.Controls.Add(Me.use_wmp_rb)
        Me.Panel5.Location = New System.Drawing.Point(282, 286)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(201, 41)
        Me.Panel5.TabIndex = 53
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(178, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 22)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "?"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(581, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(18, 22)
        Me.Label12.TabIndex = 51
        Me.Label12.Text = "?"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'use_dp
        '
        Me.use_dp.AutoSize = True
        Me.use_dp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.use_dp.Location = New System.Drawing.Point(7, 20)
        Me.use_dp.Name = "use_dp"
        Me.use_dp.Size = New System.Drawing.Size(113, 17)
        Me.use_dp.TabIndex = 1
        Me.use_dp.Text = "Use Default Player"
        Me.use_dp.UseVisualStyleBackColor = True
        '
        'use_wmp_rb
        '
        Me.use_wmp_rb.AutoSize = True
        Me.use_wmp_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.use_wmp_rb.Location = New System.Drawing.Point(7, 3)
        Me.use_wmp_rb.Name = "use_wmp_rb"
        Me.use_wmp_rb.Size = New System.Drawing.Size(152, 17)
        Me.use_wmp_rb.TabIndex = 0
        Me.use_wmp_rb.Text = "Use Windows MediaPlayer"
        Me.use_wmp_rb.UseVisualStyleBackColor = True
        '
        'show_sun_cb
        '
        Me.show_sun_cb.AutoSize = True
        Me.show_sun_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_sun_cb.Location = New System.Drawing.Point(15, 56)
        Me.show_sun_cb.Name = "show_sun_cb"
        Me.show_sun_cb.Size = New System.Drawing.Size(117, 21)
        Me.show_sun_cb.TabIndex = 53
        Me.show_sun_cb.Text = "Show Sun Box"
        Me.show_sun_cb.UseVisualStyleBackColor = True
        '
        'animator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(690, 328)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "animator"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ts_et_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ts_st_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents iv_et_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents fr_et_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents asfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pro_tt_lab As System.Windows.Forms.Label
    Friend WithEvents of_lab As System.Windows.Forms.Label
    Friend WithEvents pro_ct_lab As System.Windows.Forms.Label
    Friend WithEvents processing_lab As System.Windows.Forms.Label
    Friend WithEvents play_avi_but As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents show_title_cb As System.Windows.Forms.CheckBox
    Friend WithEvents day_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents month_combo As System.Windows.Forms.ComboBox
    Friend WithEvents use_all_time_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents autogen_rb As System.Windows.Forms.RadioButton
    Friend WithEvents sel_fn_rb As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents use_dp As System.Windows.Forms.RadioButton
    Friend WithEvents use_wmp_rb As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents show_scalebar_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_sun_cb As System.Windows.Forms.CheckBox
End Class
End Namespace
