Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class user_mapsett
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.show_house_txt_cb = New System.Windows.Forms.CheckBox()
        Me.show_Sstructure_line_cb = New System.Windows.Forms.CheckBox()
        Me.show_structure_line_cb = New System.Windows.Forms.CheckBox()
        Me.show_Sstructure_hatch_cb = New System.Windows.Forms.CheckBox()
        Me.sscl_col_lab = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ssch_col_lab = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.scl_col_lab = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.sch_col_lab = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.show_structure_hatch_cb = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.text_ofs_lab = New System.Windows.Forms.Label()
        Me.show_txtCAT_cb = New System.Windows.Forms.CheckBox()
        Me.show_txtTYPE_cb = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.show_txt_cb = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_col_lab = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.show_txtbg_cb = New System.Windows.Forms.CheckBox()
        Me.text_size_lab = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.show_Aso_cb = New System.Windows.Forms.CheckBox()
        Me.show_targ_txt_cb = New System.Windows.Forms.CheckBox()
        Me.show_Atxtbg_cb = New System.Windows.Forms.CheckBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.target_bl_cb = New System.Windows.Forms.CheckBox()
        Me.tgcl_col_lab = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tgch_col_lab = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.show_target_hatch_cb = New System.Windows.Forms.CheckBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.treesymring_ucc_cb = New System.Windows.Forms.CheckBox()
        Me.treesymfill_ucc_cb = New System.Windows.Forms.CheckBox()
        Me.symR_col_lab = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.sym_size_lab = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.show_sym_cb = New System.Windows.Forms.CheckBox()
        Me.sym_col_lab = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.ts_et_combo = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ts_st_combo = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.trace_bl_cb = New System.Windows.Forms.CheckBox()
        Me.ttsl_col_lab = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ttsh_col_lab = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.show_trace_line_cb = New System.Windows.Forms.CheckBox()
        Me.show_trace_hatch_cb = New System.Windows.Forms.CheckBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.trueline_ucc_cb = New System.Windows.Forms.CheckBox()
        Me.truehatch_ucc_cb = New System.Windows.Forms.CheckBox()
        Me.true_bl_cb = New System.Windows.Forms.CheckBox()
        Me.tsl_col_lab = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tsh_col_lab = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.show_shad_line_cb = New System.Windows.Forms.CheckBox()
        Me.show_shad_hatch_cb = New System.Windows.Forms.CheckBox()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.canline_ucc_cb = New System.Windows.Forms.CheckBox()
        Me.canhatch_ucc_cb = New System.Windows.Forms.CheckBox()
        Me.canopy_bl_cb = New System.Windows.Forms.CheckBox()
        Me.tcl_col_lab = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tch_col_lab = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.show_canopy_line_cb = New System.Windows.Forms.CheckBox()
        Me.show_canopy_hatch_cb = New System.Windows.Forms.CheckBox()
        Me.show_sun_sym = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.mcol_lab = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.rota_tb = New System.Windows.Forms.TextBox()
        Me.rota_cb = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.mu1m_rb = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mu1mm_rb = New System.Windows.Forms.RadioButton()
        Me.show_zoom_but_cb = New System.Windows.Forms.CheckBox()
        Me.hide_image_cb = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.dxf_usmc_cb = New System.Windows.Forms.CheckBox()
        Me.dxf_imt_cb = New System.Windows.Forms.CheckBox()
        Me.show_scalebar_cb = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.show_title_cb = New System.Windows.Forms.CheckBox()
        Me.cd = New System.Windows.Forms.ColorDialog()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.show_SUNtitle_cb = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(671, 464)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(128, 46)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FloralWhite
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Panel13)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Panel14)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.Panel11)
        Me.Panel1.Controls.Add(Me.Panel12)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(253, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(807, 522)
        Me.Panel1.TabIndex = 23
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.LightCyan
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.show_house_txt_cb)
        Me.Panel6.Controls.Add(Me.show_Sstructure_line_cb)
        Me.Panel6.Controls.Add(Me.show_structure_line_cb)
        Me.Panel6.Controls.Add(Me.show_Sstructure_hatch_cb)
        Me.Panel6.Controls.Add(Me.sscl_col_lab)
        Me.Panel6.Controls.Add(Me.Label15)
        Me.Panel6.Controls.Add(Me.ssch_col_lab)
        Me.Panel6.Controls.Add(Me.Label32)
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Controls.Add(Me.scl_col_lab)
        Me.Panel6.Controls.Add(Me.Label14)
        Me.Panel6.Controls.Add(Me.sch_col_lab)
        Me.Panel6.Controls.Add(Me.Label18)
        Me.Panel6.Controls.Add(Me.show_structure_hatch_cb)
        Me.Panel6.Location = New System.Drawing.Point(3, 397)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(662, 113)
        Me.Panel6.TabIndex = 41
        '
        'show_house_txt_cb
        '
        Me.show_house_txt_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_house_txt_cb.Location = New System.Drawing.Point(511, 8)
        Me.show_house_txt_cb.Name = "show_house_txt_cb"
        Me.show_house_txt_cb.Size = New System.Drawing.Size(121, 29)
        Me.show_house_txt_cb.TabIndex = 50
        Me.show_house_txt_cb.Text = "Show Text"
        Me.show_house_txt_cb.UseVisualStyleBackColor = True
        '
        'show_Sstructure_line_cb
        '
        Me.show_Sstructure_line_cb.AutoSize = True
        Me.show_Sstructure_line_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_Sstructure_line_cb.Location = New System.Drawing.Point(314, 59)
        Me.show_Sstructure_line_cb.Name = "show_Sstructure_line_cb"
        Me.show_Sstructure_line_cb.Size = New System.Drawing.Size(88, 20)
        Me.show_Sstructure_line_cb.TabIndex = 27
        Me.show_Sstructure_line_cb.Text = "Show Line"
        Me.show_Sstructure_line_cb.UseVisualStyleBackColor = True
        '
        'show_structure_line_cb
        '
        Me.show_structure_line_cb.AutoSize = True
        Me.show_structure_line_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_structure_line_cb.Location = New System.Drawing.Point(314, 8)
        Me.show_structure_line_cb.Name = "show_structure_line_cb"
        Me.show_structure_line_cb.Size = New System.Drawing.Size(88, 20)
        Me.show_structure_line_cb.TabIndex = 26
        Me.show_structure_line_cb.Text = "Show Line"
        Me.show_structure_line_cb.UseVisualStyleBackColor = True
        '
        'show_Sstructure_hatch_cb
        '
        Me.show_Sstructure_hatch_cb.AutoSize = True
        Me.show_Sstructure_hatch_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_Sstructure_hatch_cb.Location = New System.Drawing.Point(314, 82)
        Me.show_Sstructure_hatch_cb.Name = "show_Sstructure_hatch_cb"
        Me.show_Sstructure_hatch_cb.Size = New System.Drawing.Size(98, 20)
        Me.show_Sstructure_hatch_cb.TabIndex = 23
        Me.show_Sstructure_hatch_cb.Text = "Show Hatch"
        Me.show_Sstructure_hatch_cb.UseVisualStyleBackColor = True
        '
        'sscl_col_lab
        '
        Me.sscl_col_lab.BackColor = System.Drawing.Color.Green
        Me.sscl_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sscl_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sscl_col_lab.Location = New System.Drawing.Point(248, 58)
        Me.sscl_col_lab.Name = "sscl_col_lab"
        Me.sscl_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.sscl_col_lab.TabIndex = 22
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(131, 59)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(111, 16)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "Shadow Line Col:"
        '
        'ssch_col_lab
        '
        Me.ssch_col_lab.BackColor = System.Drawing.Color.Green
        Me.ssch_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ssch_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssch_col_lab.Location = New System.Drawing.Point(248, 84)
        Me.ssch_col_lab.Name = "ssch_col_lab"
        Me.ssch_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.ssch_col_lab.TabIndex = 20
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(121, 83)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(121, 16)
        Me.Label32.TabIndex = 19
        Me.Label32.Text = "Shadow Hatch Col:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(6, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 16)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Structures"
        '
        'scl_col_lab
        '
        Me.scl_col_lab.BackColor = System.Drawing.Color.Green
        Me.scl_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.scl_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.scl_col_lab.Location = New System.Drawing.Point(248, 5)
        Me.scl_col_lab.Name = "scl_col_lab"
        Me.scl_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.scl_col_lab.TabIndex = 16
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(164, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(78, 16)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Line Colour:"
        '
        'sch_col_lab
        '
        Me.sch_col_lab.BackColor = System.Drawing.Color.Green
        Me.sch_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sch_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sch_col_lab.Location = New System.Drawing.Point(248, 31)
        Me.sch_col_lab.Name = "sch_col_lab"
        Me.sch_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.sch_col_lab.TabIndex = 14
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(154, 33)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(88, 16)
        Me.Label18.TabIndex = 13
        Me.Label18.Text = "Hatch Colour:"
        '
        'show_structure_hatch_cb
        '
        Me.show_structure_hatch_cb.AutoSize = True
        Me.show_structure_hatch_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_structure_hatch_cb.Location = New System.Drawing.Point(314, 32)
        Me.show_structure_hatch_cb.Name = "show_structure_hatch_cb"
        Me.show_structure_hatch_cb.Size = New System.Drawing.Size(98, 20)
        Me.show_structure_hatch_cb.TabIndex = 3
        Me.show_structure_hatch_cb.Text = "Show Hatch"
        Me.show_structure_hatch_cb.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(723, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 28)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "?"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(671, 423)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(128, 33)
        Me.Button5.TabIndex = 39
        Me.Button5.Text = "Cancel"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.DarkBlue
        Me.Button3.Location = New System.Drawing.Point(671, 218)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(128, 40)
        Me.Button3.TabIndex = 37
        Me.Button3.Text = "Set Layer Name Defaults"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.LightCyan
        Me.Panel13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel13.Controls.Add(Me.Label33)
        Me.Panel13.Controls.Add(Me.Label9)
        Me.Panel13.Controls.Add(Me.text_ofs_lab)
        Me.Panel13.Controls.Add(Me.show_txtCAT_cb)
        Me.Panel13.Controls.Add(Me.show_txtTYPE_cb)
        Me.Panel13.Controls.Add(Me.Label16)
        Me.Panel13.Controls.Add(Me.show_txt_cb)
        Me.Panel13.Controls.Add(Me.Label7)
        Me.Panel13.Controls.Add(Me.txt_col_lab)
        Me.Panel13.Controls.Add(Me.Label30)
        Me.Panel13.Controls.Add(Me.show_txtbg_cb)
        Me.Panel13.Controls.Add(Me.text_size_lab)
        Me.Panel13.Location = New System.Drawing.Point(3, 326)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(662, 66)
        Me.Panel13.TabIndex = 36
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(639, 36)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(18, 20)
        Me.Label33.TabIndex = 53
        Me.Label33.Text = "?"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(492, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 16)
        Me.Label9.TabIndex = 50
        Me.Label9.Text = "XY Offset:"
        '
        'text_ofs_lab
        '
        Me.text_ofs_lab.BackColor = System.Drawing.Color.White
        Me.text_ofs_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.text_ofs_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.text_ofs_lab.Location = New System.Drawing.Point(564, 36)
        Me.text_ofs_lab.Name = "text_ofs_lab"
        Me.text_ofs_lab.Size = New System.Drawing.Size(70, 20)
        Me.text_ofs_lab.TabIndex = 51
        '
        'show_txtCAT_cb
        '
        Me.show_txtCAT_cb.AutoSize = True
        Me.show_txtCAT_cb.BackColor = System.Drawing.Color.Transparent
        Me.show_txtCAT_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_txtCAT_cb.Location = New System.Drawing.Point(314, 22)
        Me.show_txtCAT_cb.Name = "show_txtCAT_cb"
        Me.show_txtCAT_cb.Size = New System.Drawing.Size(128, 20)
        Me.show_txtCAT_cb.TabIndex = 49
        Me.show_txtCAT_cb.Text = "Include Category"
        Me.show_txtCAT_cb.UseVisualStyleBackColor = False
        '
        'show_txtTYPE_cb
        '
        Me.show_txtTYPE_cb.AutoSize = True
        Me.show_txtTYPE_cb.BackColor = System.Drawing.Color.Transparent
        Me.show_txtTYPE_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_txtTYPE_cb.Location = New System.Drawing.Point(314, 3)
        Me.show_txtTYPE_cb.Name = "show_txtTYPE_cb"
        Me.show_txtTYPE_cb.Size = New System.Drawing.Size(105, 20)
        Me.show_txtTYPE_cb.TabIndex = 48
        Me.show_txtTYPE_cb.Text = "Include Type"
        Me.show_txtTYPE_cb.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Navy
        Me.Label16.Location = New System.Drawing.Point(6, 2)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(75, 16)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Tree Text"
        '
        'show_txt_cb
        '
        Me.show_txt_cb.AutoSize = True
        Me.show_txt_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_txt_cb.Location = New System.Drawing.Point(9, 36)
        Me.show_txt_cb.Name = "show_txt_cb"
        Me.show_txt_cb.Size = New System.Drawing.Size(113, 20)
        Me.show_txt_cb.TabIndex = 17
        Me.show_txt_cb.Text = "Tree Tag Text"
        Me.show_txt_cb.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(163, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 16)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Text Colour:"
        '
        'txt_col_lab
        '
        Me.txt_col_lab.BackColor = System.Drawing.Color.Green
        Me.txt_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_col_lab.Location = New System.Drawing.Point(248, 22)
        Me.txt_col_lab.Name = "txt_col_lab"
        Me.txt_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.txt_col_lab.TabIndex = 14
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(492, 11)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(66, 16)
        Me.Label30.TabIndex = 19
        Me.Label30.Text = "Text Size:"
        '
        'show_txtbg_cb
        '
        Me.show_txtbg_cb.AutoSize = True
        Me.show_txtbg_cb.BackColor = System.Drawing.Color.Transparent
        Me.show_txtbg_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_txtbg_cb.Location = New System.Drawing.Point(314, 43)
        Me.show_txtbg_cb.Name = "show_txtbg_cb"
        Me.show_txtbg_cb.Size = New System.Drawing.Size(136, 20)
        Me.show_txtbg_cb.TabIndex = 47
        Me.show_txtbg_cb.Text = "Show Background"
        Me.show_txtbg_cb.UseVisualStyleBackColor = False
        '
        'text_size_lab
        '
        Me.text_size_lab.BackColor = System.Drawing.Color.White
        Me.text_size_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.text_size_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.text_size_lab.Location = New System.Drawing.Point(564, 10)
        Me.text_size_lab.Name = "text_size_lab"
        Me.text_size_lab.Size = New System.Drawing.Size(70, 20)
        Me.text_size_lab.TabIndex = 20
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.DarkRed
        Me.Button2.Location = New System.Drawing.Point(671, 144)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(128, 54)
        Me.Button2.TabIndex = 35
        Me.Button2.Text = "Reset System Colour and ACI Defaults"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.LightCyan
        Me.Panel14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel14.Controls.Add(Me.show_Aso_cb)
        Me.Panel14.Controls.Add(Me.show_targ_txt_cb)
        Me.Panel14.Controls.Add(Me.show_Atxtbg_cb)
        Me.Panel14.Controls.Add(Me.Label28)
        Me.Panel14.Controls.Add(Me.target_bl_cb)
        Me.Panel14.Controls.Add(Me.tgcl_col_lab)
        Me.Panel14.Controls.Add(Me.Label21)
        Me.Panel14.Controls.Add(Me.tgch_col_lab)
        Me.Panel14.Controls.Add(Me.Label27)
        Me.Panel14.Controls.Add(Me.show_target_hatch_cb)
        Me.Panel14.Location = New System.Drawing.Point(3, 196)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(662, 60)
        Me.Panel14.TabIndex = 22
        '
        'show_Aso_cb
        '
        Me.show_Aso_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_Aso_cb.Location = New System.Drawing.Point(458, 8)
        Me.show_Aso_cb.Name = "show_Aso_cb"
        Me.show_Aso_cb.Size = New System.Drawing.Size(199, 20)
        Me.show_Aso_cb.TabIndex = 50
        Me.show_Aso_cb.Text = "Show Shadow Overlap"
        Me.show_Aso_cb.UseVisualStyleBackColor = True
        '
        'show_targ_txt_cb
        '
        Me.show_targ_txt_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_targ_txt_cb.Location = New System.Drawing.Point(314, 30)
        Me.show_targ_txt_cb.Name = "show_targ_txt_cb"
        Me.show_targ_txt_cb.Size = New System.Drawing.Size(98, 25)
        Me.show_targ_txt_cb.TabIndex = 49
        Me.show_targ_txt_cb.Text = "Show Text"
        Me.show_targ_txt_cb.UseVisualStyleBackColor = True
        '
        'show_Atxtbg_cb
        '
        Me.show_Atxtbg_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_Atxtbg_cb.Location = New System.Drawing.Point(458, 32)
        Me.show_Atxtbg_cb.Name = "show_Atxtbg_cb"
        Me.show_Atxtbg_cb.Size = New System.Drawing.Size(199, 23)
        Me.show_Atxtbg_cb.TabIndex = 48
        Me.show_Atxtbg_cb.Text = "Show Text Background Box"
        Me.show_Atxtbg_cb.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Navy
        Me.Label28.Location = New System.Drawing.Point(6, 2)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(131, 16)
        Me.Label28.TabIndex = 18
        Me.Label28.Text = "Target Area/Point"
        '
        'target_bl_cb
        '
        Me.target_bl_cb.AutoSize = True
        Me.target_bl_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.target_bl_cb.Location = New System.Drawing.Point(314, 8)
        Me.target_bl_cb.Name = "target_bl_cb"
        Me.target_bl_cb.Size = New System.Drawing.Size(83, 20)
        Me.target_bl_cb.TabIndex = 17
        Me.target_bl_cb.Text = "Bold Line"
        Me.target_bl_cb.UseVisualStyleBackColor = True
        '
        'tgcl_col_lab
        '
        Me.tgcl_col_lab.BackColor = System.Drawing.Color.Green
        Me.tgcl_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tgcl_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tgcl_col_lab.Location = New System.Drawing.Point(248, 7)
        Me.tgcl_col_lab.Name = "tgcl_col_lab"
        Me.tgcl_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.tgcl_col_lab.TabIndex = 16
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(164, 8)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(78, 16)
        Me.Label21.TabIndex = 15
        Me.Label21.Text = "Line Colour:"
        '
        'tgch_col_lab
        '
        Me.tgch_col_lab.BackColor = System.Drawing.Color.Green
        Me.tgch_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tgch_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tgch_col_lab.Location = New System.Drawing.Point(248, 33)
        Me.tgch_col_lab.Name = "tgch_col_lab"
        Me.tgch_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.tgch_col_lab.TabIndex = 14
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(154, 35)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(88, 16)
        Me.Label27.TabIndex = 13
        Me.Label27.Text = "Hatch Colour:"
        '
        'show_target_hatch_cb
        '
        Me.show_target_hatch_cb.AutoSize = True
        Me.show_target_hatch_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_target_hatch_cb.Location = New System.Drawing.Point(9, 34)
        Me.show_target_hatch_cb.Name = "show_target_hatch_cb"
        Me.show_target_hatch_cb.Size = New System.Drawing.Size(98, 20)
        Me.show_target_hatch_cb.TabIndex = 3
        Me.show_target_hatch_cb.Text = "Show Hatch"
        Me.show_target_hatch_cb.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.LightCyan
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.treesymring_ucc_cb)
        Me.Panel7.Controls.Add(Me.treesymfill_ucc_cb)
        Me.Panel7.Controls.Add(Me.symR_col_lab)
        Me.Panel7.Controls.Add(Me.Label31)
        Me.Panel7.Controls.Add(Me.sym_size_lab)
        Me.Panel7.Controls.Add(Me.Label24)
        Me.Panel7.Controls.Add(Me.show_sym_cb)
        Me.Panel7.Controls.Add(Me.sym_col_lab)
        Me.Panel7.Controls.Add(Me.Label2)
        Me.Panel7.Controls.Add(Me.Label8)
        Me.Panel7.Location = New System.Drawing.Point(3, 261)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(662, 60)
        Me.Panel7.TabIndex = 10
        '
        'treesymring_ucc_cb
        '
        Me.treesymring_ucc_cb.AutoSize = True
        Me.treesymring_ucc_cb.BackColor = System.Drawing.Color.Transparent
        Me.treesymring_ucc_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.treesymring_ucc_cb.Location = New System.Drawing.Point(314, 6)
        Me.treesymring_ucc_cb.Name = "treesymring_ucc_cb"
        Me.treesymring_ucc_cb.Size = New System.Drawing.Size(159, 20)
        Me.treesymring_ucc_cb.TabIndex = 54
        Me.treesymring_ucc_cb.Text = "Use Category Colours"
        Me.treesymring_ucc_cb.UseVisualStyleBackColor = False
        '
        'treesymfill_ucc_cb
        '
        Me.treesymfill_ucc_cb.AutoSize = True
        Me.treesymfill_ucc_cb.BackColor = System.Drawing.Color.Transparent
        Me.treesymfill_ucc_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.treesymfill_ucc_cb.Location = New System.Drawing.Point(314, 33)
        Me.treesymfill_ucc_cb.Name = "treesymfill_ucc_cb"
        Me.treesymfill_ucc_cb.Size = New System.Drawing.Size(159, 20)
        Me.treesymfill_ucc_cb.TabIndex = 53
        Me.treesymfill_ucc_cb.Text = "Use Category Colours"
        Me.treesymfill_ucc_cb.UseVisualStyleBackColor = False
        '
        'symR_col_lab
        '
        Me.symR_col_lab.BackColor = System.Drawing.Color.Green
        Me.symR_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.symR_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.symR_col_lab.Location = New System.Drawing.Point(248, 7)
        Me.symR_col_lab.Name = "symR_col_lab"
        Me.symR_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.symR_col_lab.TabIndex = 49
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(161, 8)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(81, 16)
        Me.Label31.TabIndex = 48
        Me.Label31.Text = "Ring Colour:"
        '
        'sym_size_lab
        '
        Me.sym_size_lab.BackColor = System.Drawing.Color.White
        Me.sym_size_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sym_size_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sym_size_lab.Location = New System.Drawing.Point(548, 30)
        Me.sym_size_lab.Name = "sym_size_lab"
        Me.sym_size_lab.Size = New System.Drawing.Size(70, 20)
        Me.sym_size_lab.TabIndex = 22
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(544, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(86, 16)
        Me.Label24.TabIndex = 21
        Me.Label24.Text = "Symbol Size:"
        '
        'show_sym_cb
        '
        Me.show_sym_cb.AutoSize = True
        Me.show_sym_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_sym_cb.Location = New System.Drawing.Point(9, 34)
        Me.show_sym_cb.Name = "show_sym_cb"
        Me.show_sym_cb.Size = New System.Drawing.Size(93, 20)
        Me.show_sym_cb.TabIndex = 18
        Me.show_sym_cb.Text = "Symbol Fill"
        Me.show_sym_cb.UseVisualStyleBackColor = True
        '
        'sym_col_lab
        '
        Me.sym_col_lab.BackColor = System.Drawing.Color.Green
        Me.sym_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sym_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sym_col_lab.Location = New System.Drawing.Point(248, 35)
        Me.sym_col_lab.Name = "sym_col_lab"
        Me.sym_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.sym_col_lab.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(172, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 16)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Fill Colour:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(5, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Tree Symbol"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Cornsilk
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.ts_et_combo)
        Me.Panel8.Controls.Add(Me.Label26)
        Me.Panel8.Controls.Add(Me.ts_st_combo)
        Me.Panel8.Controls.Add(Me.Label25)
        Me.Panel8.Controls.Add(Me.trace_bl_cb)
        Me.Panel8.Controls.Add(Me.ttsl_col_lab)
        Me.Panel8.Controls.Add(Me.Label11)
        Me.Panel8.Controls.Add(Me.ttsh_col_lab)
        Me.Panel8.Controls.Add(Me.Label17)
        Me.Panel8.Controls.Add(Me.show_trace_line_cb)
        Me.Panel8.Controls.Add(Me.show_trace_hatch_cb)
        Me.Panel8.Location = New System.Drawing.Point(3, 67)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(662, 60)
        Me.Panel8.TabIndex = 8
        '
        'ts_et_combo
        '
        Me.ts_et_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ts_et_combo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ts_et_combo.FormattingEnabled = True
        Me.ts_et_combo.Location = New System.Drawing.Point(518, 32)
        Me.ts_et_combo.Name = "ts_et_combo"
        Me.ts_et_combo.Size = New System.Drawing.Size(98, 21)
        Me.ts_et_combo.TabIndex = 17
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(443, 33)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(69, 16)
        Me.Label26.TabIndex = 16
        Me.Label26.Text = "End Time:"
        '
        'ts_st_combo
        '
        Me.ts_st_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ts_st_combo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ts_st_combo.FormattingEnabled = True
        Me.ts_st_combo.Location = New System.Drawing.Point(518, 4)
        Me.ts_st_combo.Name = "ts_st_combo"
        Me.ts_st_combo.Size = New System.Drawing.Size(100, 21)
        Me.ts_st_combo.TabIndex = 15
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(440, 5)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(72, 16)
        Me.Label25.TabIndex = 14
        Me.Label25.Text = "Start Time:"
        '
        'trace_bl_cb
        '
        Me.trace_bl_cb.AutoSize = True
        Me.trace_bl_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trace_bl_cb.Location = New System.Drawing.Point(314, 6)
        Me.trace_bl_cb.Name = "trace_bl_cb"
        Me.trace_bl_cb.Size = New System.Drawing.Size(83, 20)
        Me.trace_bl_cb.TabIndex = 13
        Me.trace_bl_cb.Text = "Bold Line"
        Me.trace_bl_cb.UseVisualStyleBackColor = True
        '
        'ttsl_col_lab
        '
        Me.ttsl_col_lab.BackColor = System.Drawing.Color.Green
        Me.ttsl_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ttsl_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ttsl_col_lab.Location = New System.Drawing.Point(248, 6)
        Me.ttsl_col_lab.Name = "ttsl_col_lab"
        Me.ttsl_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.ttsl_col_lab.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(164, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(78, 16)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "Line Colour:"
        '
        'ttsh_col_lab
        '
        Me.ttsh_col_lab.BackColor = System.Drawing.Color.Green
        Me.ttsh_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ttsh_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ttsh_col_lab.Location = New System.Drawing.Point(248, 33)
        Me.ttsh_col_lab.Name = "ttsh_col_lab"
        Me.ttsh_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.ttsh_col_lab.TabIndex = 10
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(154, 36)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(88, 16)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "Hatch Colour:"
        '
        'show_trace_line_cb
        '
        Me.show_trace_line_cb.AutoSize = True
        Me.show_trace_line_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_trace_line_cb.ForeColor = System.Drawing.Color.Navy
        Me.show_trace_line_cb.Location = New System.Drawing.Point(7, 2)
        Me.show_trace_line_cb.Name = "show_trace_line_cb"
        Me.show_trace_line_cb.Size = New System.Drawing.Size(127, 20)
        Me.show_trace_line_cb.TabIndex = 4
        Me.show_trace_line_cb.Text = "Trace Shadow"
        Me.show_trace_line_cb.UseVisualStyleBackColor = True
        '
        'show_trace_hatch_cb
        '
        Me.show_trace_hatch_cb.AutoSize = True
        Me.show_trace_hatch_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_trace_hatch_cb.Location = New System.Drawing.Point(7, 35)
        Me.show_trace_hatch_cb.Name = "show_trace_hatch_cb"
        Me.show_trace_hatch_cb.Size = New System.Drawing.Size(98, 20)
        Me.show_trace_hatch_cb.TabIndex = 1
        Me.show_trace_hatch_cb.Text = "Show Hatch"
        Me.show_trace_hatch_cb.UseVisualStyleBackColor = True
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.Honeydew
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.trueline_ucc_cb)
        Me.Panel11.Controls.Add(Me.truehatch_ucc_cb)
        Me.Panel11.Controls.Add(Me.true_bl_cb)
        Me.Panel11.Controls.Add(Me.tsl_col_lab)
        Me.Panel11.Controls.Add(Me.Label19)
        Me.Panel11.Controls.Add(Me.tsh_col_lab)
        Me.Panel11.Controls.Add(Me.Label20)
        Me.Panel11.Controls.Add(Me.show_shad_line_cb)
        Me.Panel11.Controls.Add(Me.show_shad_hatch_cb)
        Me.Panel11.Location = New System.Drawing.Point(3, 4)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(662, 59)
        Me.Panel11.TabIndex = 9
        '
        'trueline_ucc_cb
        '
        Me.trueline_ucc_cb.AutoSize = True
        Me.trueline_ucc_cb.BackColor = System.Drawing.Color.Transparent
        Me.trueline_ucc_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trueline_ucc_cb.Location = New System.Drawing.Point(314, 5)
        Me.trueline_ucc_cb.Name = "trueline_ucc_cb"
        Me.trueline_ucc_cb.Size = New System.Drawing.Size(159, 20)
        Me.trueline_ucc_cb.TabIndex = 56
        Me.trueline_ucc_cb.Text = "Use Category Colours"
        Me.trueline_ucc_cb.UseVisualStyleBackColor = False
        '
        'truehatch_ucc_cb
        '
        Me.truehatch_ucc_cb.AutoSize = True
        Me.truehatch_ucc_cb.BackColor = System.Drawing.Color.Transparent
        Me.truehatch_ucc_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.truehatch_ucc_cb.Location = New System.Drawing.Point(314, 32)
        Me.truehatch_ucc_cb.Name = "truehatch_ucc_cb"
        Me.truehatch_ucc_cb.Size = New System.Drawing.Size(159, 20)
        Me.truehatch_ucc_cb.TabIndex = 55
        Me.truehatch_ucc_cb.Text = "Use Category Colours"
        Me.truehatch_ucc_cb.UseVisualStyleBackColor = False
        '
        'true_bl_cb
        '
        Me.true_bl_cb.AutoSize = True
        Me.true_bl_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.true_bl_cb.Location = New System.Drawing.Point(511, 4)
        Me.true_bl_cb.Name = "true_bl_cb"
        Me.true_bl_cb.Size = New System.Drawing.Size(83, 20)
        Me.true_bl_cb.TabIndex = 9
        Me.true_bl_cb.Text = "Bold Line"
        Me.true_bl_cb.UseVisualStyleBackColor = True
        '
        'tsl_col_lab
        '
        Me.tsl_col_lab.BackColor = System.Drawing.Color.Green
        Me.tsl_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsl_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsl_col_lab.Location = New System.Drawing.Point(248, 4)
        Me.tsl_col_lab.Name = "tsl_col_lab"
        Me.tsl_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.tsl_col_lab.TabIndex = 8
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(164, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(78, 16)
        Me.Label19.TabIndex = 7
        Me.Label19.Text = "Line Colour:"
        '
        'tsh_col_lab
        '
        Me.tsh_col_lab.BackColor = System.Drawing.Color.Green
        Me.tsh_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsh_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsh_col_lab.Location = New System.Drawing.Point(248, 31)
        Me.tsh_col_lab.Name = "tsh_col_lab"
        Me.tsh_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.tsh_col_lab.TabIndex = 6
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(154, 32)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(88, 16)
        Me.Label20.TabIndex = 5
        Me.Label20.Text = "Hatch Colour:"
        '
        'show_shad_line_cb
        '
        Me.show_shad_line_cb.AutoSize = True
        Me.show_shad_line_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_shad_line_cb.ForeColor = System.Drawing.Color.Navy
        Me.show_shad_line_cb.Location = New System.Drawing.Point(7, 2)
        Me.show_shad_line_cb.Name = "show_shad_line_cb"
        Me.show_shad_line_cb.Size = New System.Drawing.Size(118, 20)
        Me.show_shad_line_cb.TabIndex = 4
        Me.show_shad_line_cb.Text = "True Shadow"
        Me.show_shad_line_cb.UseVisualStyleBackColor = True
        '
        'show_shad_hatch_cb
        '
        Me.show_shad_hatch_cb.AutoSize = True
        Me.show_shad_hatch_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_shad_hatch_cb.Location = New System.Drawing.Point(7, 34)
        Me.show_shad_hatch_cb.Name = "show_shad_hatch_cb"
        Me.show_shad_hatch_cb.Size = New System.Drawing.Size(98, 20)
        Me.show_shad_hatch_cb.TabIndex = 0
        Me.show_shad_hatch_cb.Text = "Show Hatch"
        Me.show_shad_hatch_cb.UseVisualStyleBackColor = True
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.LightCyan
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Controls.Add(Me.canline_ucc_cb)
        Me.Panel12.Controls.Add(Me.canhatch_ucc_cb)
        Me.Panel12.Controls.Add(Me.canopy_bl_cb)
        Me.Panel12.Controls.Add(Me.tcl_col_lab)
        Me.Panel12.Controls.Add(Me.Label22)
        Me.Panel12.Controls.Add(Me.tch_col_lab)
        Me.Panel12.Controls.Add(Me.Label23)
        Me.Panel12.Controls.Add(Me.show_canopy_line_cb)
        Me.Panel12.Controls.Add(Me.show_canopy_hatch_cb)
        Me.Panel12.Location = New System.Drawing.Point(3, 131)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(662, 60)
        Me.Panel12.TabIndex = 7
        '
        'canline_ucc_cb
        '
        Me.canline_ucc_cb.AutoSize = True
        Me.canline_ucc_cb.BackColor = System.Drawing.Color.Transparent
        Me.canline_ucc_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.canline_ucc_cb.Location = New System.Drawing.Point(314, 7)
        Me.canline_ucc_cb.Name = "canline_ucc_cb"
        Me.canline_ucc_cb.Size = New System.Drawing.Size(159, 20)
        Me.canline_ucc_cb.TabIndex = 58
        Me.canline_ucc_cb.Text = "Use Category Colours"
        Me.canline_ucc_cb.UseVisualStyleBackColor = False
        '
        'canhatch_ucc_cb
        '
        Me.canhatch_ucc_cb.AutoSize = True
        Me.canhatch_ucc_cb.BackColor = System.Drawing.Color.Transparent
        Me.canhatch_ucc_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.canhatch_ucc_cb.Location = New System.Drawing.Point(314, 34)
        Me.canhatch_ucc_cb.Name = "canhatch_ucc_cb"
        Me.canhatch_ucc_cb.Size = New System.Drawing.Size(159, 20)
        Me.canhatch_ucc_cb.TabIndex = 57
        Me.canhatch_ucc_cb.Text = "Use Category Colours"
        Me.canhatch_ucc_cb.UseVisualStyleBackColor = False
        '
        'canopy_bl_cb
        '
        Me.canopy_bl_cb.AutoSize = True
        Me.canopy_bl_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.canopy_bl_cb.Location = New System.Drawing.Point(511, 10)
        Me.canopy_bl_cb.Name = "canopy_bl_cb"
        Me.canopy_bl_cb.Size = New System.Drawing.Size(83, 20)
        Me.canopy_bl_cb.TabIndex = 17
        Me.canopy_bl_cb.Text = "Bold Line"
        Me.canopy_bl_cb.UseVisualStyleBackColor = True
        '
        'tcl_col_lab
        '
        Me.tcl_col_lab.BackColor = System.Drawing.Color.Green
        Me.tcl_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tcl_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcl_col_lab.Location = New System.Drawing.Point(248, 7)
        Me.tcl_col_lab.Name = "tcl_col_lab"
        Me.tcl_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.tcl_col_lab.TabIndex = 16
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(164, 11)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(78, 16)
        Me.Label22.TabIndex = 15
        Me.Label22.Text = "Line Colour:"
        '
        'tch_col_lab
        '
        Me.tch_col_lab.BackColor = System.Drawing.Color.Green
        Me.tch_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tch_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tch_col_lab.Location = New System.Drawing.Point(248, 33)
        Me.tch_col_lab.Name = "tch_col_lab"
        Me.tch_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.tch_col_lab.TabIndex = 14
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(154, 36)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(88, 16)
        Me.Label23.TabIndex = 13
        Me.Label23.Text = "Hatch Colour:"
        '
        'show_canopy_line_cb
        '
        Me.show_canopy_line_cb.AutoSize = True
        Me.show_canopy_line_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_canopy_line_cb.ForeColor = System.Drawing.Color.Navy
        Me.show_canopy_line_cb.Location = New System.Drawing.Point(9, 2)
        Me.show_canopy_line_cb.Name = "show_canopy_line_cb"
        Me.show_canopy_line_cb.Size = New System.Drawing.Size(117, 20)
        Me.show_canopy_line_cb.TabIndex = 4
        Me.show_canopy_line_cb.Text = "Tree Canopy"
        Me.show_canopy_line_cb.UseVisualStyleBackColor = True
        '
        'show_canopy_hatch_cb
        '
        Me.show_canopy_hatch_cb.AutoSize = True
        Me.show_canopy_hatch_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_canopy_hatch_cb.Location = New System.Drawing.Point(9, 34)
        Me.show_canopy_hatch_cb.Name = "show_canopy_hatch_cb"
        Me.show_canopy_hatch_cb.Size = New System.Drawing.Size(98, 20)
        Me.show_canopy_hatch_cb.TabIndex = 3
        Me.show_canopy_hatch_cb.Text = "Show Hatch"
        Me.show_canopy_hatch_cb.UseVisualStyleBackColor = True
        '
        'show_sun_sym
        '
        Me.show_sun_sym.AutoSize = True
        Me.show_sun_sym.BackColor = System.Drawing.Color.Transparent
        Me.show_sun_sym.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_sun_sym.Location = New System.Drawing.Point(9, 94)
        Me.show_sun_sym.Name = "show_sun_sym"
        Me.show_sun_sym.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.show_sun_sym.Size = New System.Drawing.Size(183, 22)
        Me.show_sun_sym.TabIndex = 34
        Me.show_sun_sym.Text = "Show Tree Sun Symbol"
        Me.show_sun_sym.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(216, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(18, 22)
        Me.Label10.TabIndex = 44
        Me.Label10.Text = "?"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mcol_lab
        '
        Me.mcol_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mcol_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mcol_lab.ForeColor = System.Drawing.Color.OrangeRed
        Me.mcol_lab.Location = New System.Drawing.Point(151, 11)
        Me.mcol_lab.Name = "mcol_lab"
        Me.mcol_lab.Size = New System.Drawing.Size(55, 23)
        Me.mcol_lab.TabIndex = 43
        Me.mcol_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.rota_tb)
        Me.Panel5.Controls.Add(Me.rota_cb)
        Me.Panel5.Location = New System.Drawing.Point(3, 90)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(244, 43)
        Me.Panel5.TabIndex = 29
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(222, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(18, 22)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "?"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rota_tb
        '
        Me.rota_tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rota_tb.Location = New System.Drawing.Point(145, 12)
        Me.rota_tb.MaxLength = 20
        Me.rota_tb.Name = "rota_tb"
        Me.rota_tb.Size = New System.Drawing.Size(71, 22)
        Me.rota_tb.TabIndex = 30
        '
        'rota_cb
        '
        Me.rota_cb.AutoSize = True
        Me.rota_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rota_cb.Location = New System.Drawing.Point(9, 13)
        Me.rota_cb.Name = "rota_cb"
        Me.rota_cb.Size = New System.Drawing.Size(133, 20)
        Me.rota_cb.TabIndex = 28
        Me.rota_cb.Text = "Use Rotate Angle"
        Me.rota_cb.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LemonChiffon
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.mu1m_rb)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.mu1mm_rb)
        Me.Panel2.Location = New System.Drawing.Point(3, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(244, 80)
        Me.Panel2.TabIndex = 24
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(222, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(18, 22)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "?"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mu1m_rb
        '
        Me.mu1m_rb.AutoSize = True
        Me.mu1m_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mu1m_rb.Location = New System.Drawing.Point(33, 48)
        Me.mu1m_rb.Name = "mu1m_rb"
        Me.mu1m_rb.Size = New System.Drawing.Size(143, 20)
        Me.mu1m_rb.TabIndex = 24
        Me.mu1m_rb.TabStop = True
        Me.mu1m_rb.Text = "1 map unit = 1 meter"
        Me.mu1m_rb.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Map Units"
        '
        'mu1mm_rb
        '
        Me.mu1mm_rb.AutoSize = True
        Me.mu1mm_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mu1mm_rb.Location = New System.Drawing.Point(33, 28)
        Me.mu1mm_rb.Name = "mu1mm_rb"
        Me.mu1mm_rb.Size = New System.Drawing.Size(166, 20)
        Me.mu1mm_rb.TabIndex = 0
        Me.mu1mm_rb.TabStop = True
        Me.mu1mm_rb.Text = "1 map unit = 1 millimeter"
        Me.mu1mm_rb.UseVisualStyleBackColor = True
        '
        'show_zoom_but_cb
        '
        Me.show_zoom_but_cb.AutoSize = True
        Me.show_zoom_but_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_zoom_but_cb.Location = New System.Drawing.Point(6, 8)
        Me.show_zoom_but_cb.Name = "show_zoom_but_cb"
        Me.show_zoom_but_cb.Size = New System.Drawing.Size(170, 22)
        Me.show_zoom_but_cb.TabIndex = 29
        Me.show_zoom_but_cb.Text = "Show Zoom Controls"
        Me.show_zoom_but_cb.UseVisualStyleBackColor = True
        '
        'hide_image_cb
        '
        Me.hide_image_cb.AutoSize = True
        Me.hide_image_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hide_image_cb.Location = New System.Drawing.Point(9, 66)
        Me.hide_image_cb.Name = "hide_image_cb"
        Me.hide_image_cb.Size = New System.Drawing.Size(101, 22)
        Me.hide_image_cb.TabIndex = 33
        Me.hide_image_cb.Text = "Hide Image"
        Me.hide_image_cb.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LemonChiffon
        Me.Panel3.Controls.Add(Me.hide_image_cb)
        Me.Panel3.Controls.Add(Me.show_sun_sym)
        Me.Panel3.Controls.Add(Me.dxf_usmc_cb)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.dxf_imt_cb)
        Me.Panel3.Controls.Add(Me.mcol_lab)
        Me.Panel3.Location = New System.Drawing.Point(3, 252)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(244, 128)
        Me.Panel3.TabIndex = 35
        '
        'dxf_usmc_cb
        '
        Me.dxf_usmc_cb.AutoSize = True
        Me.dxf_usmc_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dxf_usmc_cb.Location = New System.Drawing.Point(9, 12)
        Me.dxf_usmc_cb.Name = "dxf_usmc_cb"
        Me.dxf_usmc_cb.Size = New System.Drawing.Size(136, 22)
        Me.dxf_usmc_cb.TabIndex = 45
        Me.dxf_usmc_cb.Text = "Use Map Colour"
        Me.dxf_usmc_cb.UseVisualStyleBackColor = True
        '
        'dxf_imt_cb
        '
        Me.dxf_imt_cb.AutoSize = True
        Me.dxf_imt_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dxf_imt_cb.Location = New System.Drawing.Point(9, 39)
        Me.dxf_imt_cb.Name = "dxf_imt_cb"
        Me.dxf_imt_cb.Size = New System.Drawing.Size(133, 22)
        Me.dxf_imt_cb.TabIndex = 46
        Me.dxf_imt_cb.Text = "Ignore Map Text"
        Me.dxf_imt_cb.UseVisualStyleBackColor = True
        '
        'show_scalebar_cb
        '
        Me.show_scalebar_cb.AutoSize = True
        Me.show_scalebar_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_scalebar_cb.Location = New System.Drawing.Point(30, 57)
        Me.show_scalebar_cb.Name = "show_scalebar_cb"
        Me.show_scalebar_cb.Size = New System.Drawing.Size(131, 22)
        Me.show_scalebar_cb.TabIndex = 49
        Me.show_scalebar_cb.Text = "... with Scalebar"
        Me.show_scalebar_cb.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(213, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(18, 22)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "?"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'show_title_cb
        '
        Me.show_title_cb.AutoSize = True
        Me.show_title_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_title_cb.Location = New System.Drawing.Point(6, 35)
        Me.show_title_cb.Name = "show_title_cb"
        Me.show_title_cb.Size = New System.Drawing.Size(173, 22)
        Me.show_title_cb.TabIndex = 47
        Me.show_title_cb.Text = "Show Title and Border"
        Me.show_title_cb.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.FloralWhite
        Me.Panel9.Controls.Add(Me.Panel10)
        Me.Panel9.Controls.Add(Me.Panel2)
        Me.Panel9.Controls.Add(Me.Button4)
        Me.Panel9.Controls.Add(Me.Panel3)
        Me.Panel9.Controls.Add(Me.Panel5)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1060, 522)
        Me.Panel9.TabIndex = 36
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel10.Controls.Add(Me.show_SUNtitle_cb)
        Me.Panel10.Controls.Add(Me.show_zoom_but_cb)
        Me.Panel10.Controls.Add(Me.show_scalebar_cb)
        Me.Panel10.Controls.Add(Me.show_title_cb)
        Me.Panel10.Controls.Add(Me.Label4)
        Me.Panel10.Location = New System.Drawing.Point(3, 400)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(244, 117)
        Me.Panel10.TabIndex = 42
        '
        'show_SUNtitle_cb
        '
        Me.show_SUNtitle_cb.AutoSize = True
        Me.show_SUNtitle_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.show_SUNtitle_cb.Location = New System.Drawing.Point(6, 85)
        Me.show_SUNtitle_cb.Name = "show_SUNtitle_cb"
        Me.show_SUNtitle_cb.Size = New System.Drawing.Size(176, 22)
        Me.show_SUNtitle_cb.TabIndex = 50
        Me.show_SUNtitle_cb.Text = "Show Screen Sun Box"
        Me.show_SUNtitle_cb.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(12, 142)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(225, 90)
        Me.Button4.TabIndex = 49
        Me.Button4.Text = "Open  Map Import/Export Interface"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'user_mapsett
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1060, 522)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel9)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "user_mapsett"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Map Control Interface "
        Me.Panel1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents mu1m_rb As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mu1mm_rb As System.Windows.Forms.RadioButton
    Friend WithEvents show_zoom_but_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents rota_cb As System.Windows.Forms.CheckBox
    Friend WithEvents mcol_lab As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents rota_tb As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents hide_image_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents sym_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents trace_bl_cb As System.Windows.Forms.CheckBox
    Friend WithEvents ttsl_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ttsh_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents show_trace_line_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_trace_hatch_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents true_bl_cb As System.Windows.Forms.CheckBox
    Friend WithEvents tsl_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents tsh_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents show_shad_line_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_shad_hatch_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents canopy_bl_cb As System.Windows.Forms.CheckBox
    Friend WithEvents tcl_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents tch_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents show_canopy_line_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_canopy_hatch_cb As System.Windows.Forms.CheckBox
    Friend WithEvents cd As System.Windows.Forms.ColorDialog
    Friend WithEvents show_sym_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_txt_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents ts_et_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ts_st_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents target_bl_cb As System.Windows.Forms.CheckBox
    Friend WithEvents tgcl_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents tgch_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents show_target_hatch_cb As System.Windows.Forms.CheckBox
    Friend WithEvents sym_size_lab As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents text_size_lab As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents show_sun_sym As System.Windows.Forms.CheckBox
    Friend WithEvents dxf_imt_cb As System.Windows.Forms.CheckBox
    Friend WithEvents dxf_usmc_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_txtbg_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_Atxtbg_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents symR_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents treesymfill_ucc_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents treesymring_ucc_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents trueline_ucc_cb As System.Windows.Forms.CheckBox
    Friend WithEvents truehatch_ucc_cb As System.Windows.Forms.CheckBox
    Friend WithEvents canline_ucc_cb As System.Windows.Forms.CheckBox
    Friend WithEvents canhatch_ucc_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_txtCAT_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_txtTYPE_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents show_title_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_scalebar_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents scl_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents sch_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents show_structure_hatch_cb As System.Windows.Forms.CheckBox
    Friend WithEvents sscl_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ssch_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents show_Sstructure_hatch_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_Sstructure_line_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_structure_line_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_house_txt_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_targ_txt_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents text_ofs_lab As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents show_Aso_cb As System.Windows.Forms.CheckBox
    Friend WithEvents show_SUNtitle_cb As System.Windows.Forms.CheckBox

End Class
End Namespace
