Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class new_scan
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
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.inc_sr_cb = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.sr_15_rb = New System.Windows.Forms.RadioButton()
        Me.sr_5_rb = New System.Windows.Forms.RadioButton()
        Me.sr_30_rb = New System.Windows.Forms.RadioButton()
        Me.sr_60_rb = New System.Windows.Forms.RadioButton()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.inc_mo_cb = New System.Windows.Forms.CheckBox()
        Me.end_month_cb = New System.Windows.Forms.ComboBox()
        Me.start_month_cb = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ss_but = New System.Windows.Forms.Button()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.inc_ti_cb = New System.Windows.Forms.CheckBox()
        Me.end_time_cb = New System.Windows.Forms.ComboBox()
        Me.start_time_cb = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.t_st_rb = New System.Windows.Forms.RadioButton()
        Me.t_lt_rb = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.targ_clb = New System.Windows.Forms.CheckedListBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Hns_scan_lab = New System.Windows.Forms.Label()
        Me.Hns_err_lab = New System.Windows.Forms.Label()
        Me.Hns_tot_lab = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.ns_scan_lab = New System.Windows.Forms.Label()
        Me.ns_cat_lab = New System.Windows.Forms.Label()
        Me.ns_dis_lab = New System.Windows.Forms.Label()
        Me.ns_err_lab = New System.Windows.Forms.Label()
        Me.ns_tot_lab = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.dddddd = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.dump_lab = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.scan_name_tb = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.main_pana = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.house_at_rb = New System.Windows.Forms.RadioButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.house_ct_rb = New System.Windows.Forms.RadioButton()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.inc_t_cb = New System.Windows.Forms.CheckBox()
        Me.tree_at_rb = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tree_ct_rb = New System.Windows.Forms.RadioButton()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.er_tb = New System.Windows.Forms.Label()
        Me.op_tb = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.main_pana.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(732, 31)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(149, 31)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Cancel"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightGreen
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.inc_sr_cb)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.sr_15_rb)
        Me.Panel2.Controls.Add(Me.sr_5_rb)
        Me.Panel2.Controls.Add(Me.sr_30_rb)
        Me.Panel2.Controls.Add(Me.sr_60_rb)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 120)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(467, 59)
        Me.Panel2.TabIndex = 1
        '
        'inc_sr_cb
        '
        Me.inc_sr_cb.BackColor = System.Drawing.Color.Transparent
        Me.inc_sr_cb.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.inc_sr_cb.Location = New System.Drawing.Point(368, 7)
        Me.inc_sr_cb.Name = "inc_sr_cb"
        Me.inc_sr_cb.Size = New System.Drawing.Size(81, 32)
        Me.inc_sr_cb.TabIndex = 10
        Me.inc_sr_cb.Text = "Include in Filename"
        Me.inc_sr_cb.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 19)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Scan Rate"
        '
        'sr_15_rb
        '
        Me.sr_15_rb.AutoSize = True
        Me.sr_15_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sr_15_rb.Location = New System.Drawing.Point(79, 24)
        Me.sr_15_rb.Name = "sr_15_rb"
        Me.sr_15_rb.Size = New System.Drawing.Size(69, 19)
        Me.sr_15_rb.TabIndex = 3
        Me.sr_15_rb.Text = "15 mins"
        Me.sr_15_rb.UseVisualStyleBackColor = True
        '
        'sr_5_rb
        '
        Me.sr_5_rb.AutoSize = True
        Me.sr_5_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sr_5_rb.Location = New System.Drawing.Point(7, 24)
        Me.sr_5_rb.Name = "sr_5_rb"
        Me.sr_5_rb.Size = New System.Drawing.Size(62, 19)
        Me.sr_5_rb.TabIndex = 2
        Me.sr_5_rb.Text = "5 mins"
        Me.sr_5_rb.UseVisualStyleBackColor = True
        '
        'sr_30_rb
        '
        Me.sr_30_rb.AutoSize = True
        Me.sr_30_rb.Checked = True
        Me.sr_30_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sr_30_rb.Location = New System.Drawing.Point(171, 24)
        Me.sr_30_rb.Name = "sr_30_rb"
        Me.sr_30_rb.Size = New System.Drawing.Size(69, 19)
        Me.sr_30_rb.TabIndex = 1
        Me.sr_30_rb.TabStop = True
        Me.sr_30_rb.Text = "30 mins"
        Me.sr_30_rb.UseVisualStyleBackColor = True
        '
        'sr_60_rb
        '
        Me.sr_60_rb.AutoSize = True
        Me.sr_60_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sr_60_rb.Location = New System.Drawing.Point(263, 24)
        Me.sr_60_rb.Name = "sr_60_rb"
        Me.sr_60_rb.Size = New System.Drawing.Size(69, 19)
        Me.sr_60_rb.TabIndex = 0
        Me.sr_60_rb.Text = "60 mins"
        Me.sr_60_rb.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.MistyRose
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.inc_mo_cb)
        Me.Panel6.Controls.Add(Me.end_month_cb)
        Me.Panel6.Controls.Add(Me.start_month_cb)
        Me.Panel6.Controls.Add(Me.Label4)
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(3, 78)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(467, 42)
        Me.Panel6.TabIndex = 3
        '
        'inc_mo_cb
        '
        Me.inc_mo_cb.BackColor = System.Drawing.Color.Transparent
        Me.inc_mo_cb.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.inc_mo_cb.Location = New System.Drawing.Point(368, 3)
        Me.inc_mo_cb.Name = "inc_mo_cb"
        Me.inc_mo_cb.Size = New System.Drawing.Size(81, 32)
        Me.inc_mo_cb.TabIndex = 11
        Me.inc_mo_cb.Text = "Include in Filename"
        Me.inc_mo_cb.UseVisualStyleBackColor = False
        '
        'end_month_cb
        '
        Me.end_month_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.end_month_cb.FormattingEnabled = True
        Me.end_month_cb.Items.AddRange(New Object() {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"})
        Me.end_month_cb.Location = New System.Drawing.Point(241, 10)
        Me.end_month_cb.Name = "end_month_cb"
        Me.end_month_cb.Size = New System.Drawing.Size(91, 21)
        Me.end_month_cb.TabIndex = 9
        '
        'start_month_cb
        '
        Me.start_month_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.start_month_cb.FormattingEnabled = True
        Me.start_month_cb.Items.AddRange(New Object() {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"})
        Me.start_month_cb.Location = New System.Drawing.Point(71, 10)
        Me.start_month_cb.Name = "start_month_cb"
        Me.start_month_cb.Size = New System.Drawing.Size(91, 21)
        Me.start_month_cb.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(180, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 14)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "End Month"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 14)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Start Month"
        '
        'ss_but
        '
        Me.ss_but.BackColor = System.Drawing.Color.Silver
        Me.ss_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ss_but.Location = New System.Drawing.Point(732, 68)
        Me.ss_but.Name = "ss_but"
        Me.ss_but.Size = New System.Drawing.Size(149, 42)
        Me.ss_but.TabIndex = 0
        Me.ss_but.Text = "Start Scan"
        Me.ss_but.UseVisualStyleBackColor = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Lavender
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.inc_ti_cb)
        Me.Panel7.Controls.Add(Me.end_time_cb)
        Me.Panel7.Controls.Add(Me.start_time_cb)
        Me.Panel7.Controls.Add(Me.Label9)
        Me.Panel7.Controls.Add(Me.Label10)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(3, 179)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(467, 41)
        Me.Panel7.TabIndex = 4
        '
        'inc_ti_cb
        '
        Me.inc_ti_cb.BackColor = System.Drawing.Color.Transparent
        Me.inc_ti_cb.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.inc_ti_cb.Location = New System.Drawing.Point(368, 3)
        Me.inc_ti_cb.Name = "inc_ti_cb"
        Me.inc_ti_cb.Size = New System.Drawing.Size(81, 32)
        Me.inc_ti_cb.TabIndex = 11
        Me.inc_ti_cb.Text = "Include in Filename"
        Me.inc_ti_cb.UseVisualStyleBackColor = False
        '
        'end_time_cb
        '
        Me.end_time_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.end_time_cb.FormattingEnabled = True
        Me.end_time_cb.Items.AddRange(New Object() {"2 pm", "3 pm", "4 pm", "5 pm", "6 pm", "7 pm", "8 pm", "9 pm", "10 pm"})
        Me.end_time_cb.Location = New System.Drawing.Point(237, 10)
        Me.end_time_cb.Name = "end_time_cb"
        Me.end_time_cb.Size = New System.Drawing.Size(95, 21)
        Me.end_time_cb.TabIndex = 7
        '
        'start_time_cb
        '
        Me.start_time_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.start_time_cb.FormattingEnabled = True
        Me.start_time_cb.Items.AddRange(New Object() {"2 am", "3 am", "4 am", "5 am", "6 am", "7 am", "8 am", "9 am", "10 am"})
        Me.start_time_cb.Location = New System.Drawing.Point(66, 9)
        Me.start_time_cb.Name = "start_time_cb"
        Me.start_time_cb.Size = New System.Drawing.Size(95, 21)
        Me.start_time_cb.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(182, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 14)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "End Time"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(3, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 14)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Start Time"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.t_st_rb)
        Me.Panel1.Controls.Add(Me.t_lt_rb)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 220)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(467, 34)
        Me.Panel1.TabIndex = 7
        '
        't_st_rb
        '
        Me.t_st_rb.AutoSize = True
        Me.t_st_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.t_st_rb.Location = New System.Drawing.Point(246, 7)
        Me.t_st_rb.Name = "t_st_rb"
        Me.t_st_rb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_st_rb.Size = New System.Drawing.Size(110, 19)
        Me.t_st_rb.TabIndex = 9
        Me.t_st_rb.TabStop = True
        Me.t_st_rb.Text = "Use Solar Time"
        Me.t_st_rb.UseVisualStyleBackColor = True
        '
        't_lt_rb
        '
        Me.t_lt_rb.AutoSize = True
        Me.t_lt_rb.Checked = True
        Me.t_lt_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.t_lt_rb.Location = New System.Drawing.Point(75, 7)
        Me.t_lt_rb.Name = "t_lt_rb"
        Me.t_lt_rb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_lt_rb.Size = New System.Drawing.Size(111, 19)
        Me.t_lt_rb.TabIndex = 8
        Me.t_lt_rb.TabStop = True
        Me.t_lt_rb.Text = "Use Local Time"
        Me.t_lt_rb.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel3.Controls.Add(Me.targ_clb)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(473, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(412, 257)
        Me.Panel3.TabIndex = 8
        '
        'targ_clb
        '
        Me.targ_clb.CheckOnClick = True
        Me.targ_clb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.targ_clb.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.targ_clb.FormattingEnabled = True
        Me.targ_clb.Location = New System.Drawing.Point(0, 28)
        Me.targ_clb.Name = "targ_clb"
        Me.targ_clb.Size = New System.Drawing.Size(412, 229)
        Me.targ_clb.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.MistyRose
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(412, 28)
        Me.Panel4.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(202, 26)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Select Targets to Scan"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(826, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(56, 20)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Set All"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(777, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(48, 20)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Clr All"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Lavender
        Me.Panel5.Controls.Add(Me.Panel11)
        Me.Panel5.Controls.Add(Me.Panel9)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.Label11)
        Me.Panel5.Controls.Add(Me.dump_lab)
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Controls.Add(Me.Button6)
        Me.Panel5.Controls.Add(Me.scan_name_tb)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(885, 101)
        Me.Panel5.TabIndex = 8
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.Hns_scan_lab)
        Me.Panel11.Controls.Add(Me.Hns_err_lab)
        Me.Panel11.Controls.Add(Me.Hns_tot_lab)
        Me.Panel11.Controls.Add(Me.Label23)
        Me.Panel11.Controls.Add(Me.Label26)
        Me.Panel11.Controls.Add(Me.Label27)
        Me.Panel11.Location = New System.Drawing.Point(684, 3)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(192, 95)
        Me.Panel11.TabIndex = 92
        '
        'Hns_scan_lab
        '
        Me.Hns_scan_lab.BackColor = System.Drawing.Color.Transparent
        Me.Hns_scan_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hns_scan_lab.ForeColor = System.Drawing.Color.DarkBlue
        Me.Hns_scan_lab.Location = New System.Drawing.Point(136, 75)
        Me.Hns_scan_lab.Name = "Hns_scan_lab"
        Me.Hns_scan_lab.Size = New System.Drawing.Size(60, 15)
        Me.Hns_scan_lab.TabIndex = 12
        Me.Hns_scan_lab.Text = "------"
        Me.Hns_scan_lab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Hns_err_lab
        '
        Me.Hns_err_lab.BackColor = System.Drawing.Color.Transparent
        Me.Hns_err_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hns_err_lab.ForeColor = System.Drawing.Color.Red
        Me.Hns_err_lab.Location = New System.Drawing.Point(136, 20)
        Me.Hns_err_lab.Name = "Hns_err_lab"
        Me.Hns_err_lab.Size = New System.Drawing.Size(60, 15)
        Me.Hns_err_lab.TabIndex = 9
        Me.Hns_err_lab.Text = "------"
        Me.Hns_err_lab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Hns_tot_lab
        '
        Me.Hns_tot_lab.BackColor = System.Drawing.Color.Transparent
        Me.Hns_tot_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hns_tot_lab.ForeColor = System.Drawing.Color.Maroon
        Me.Hns_tot_lab.Location = New System.Drawing.Point(136, 2)
        Me.Hns_tot_lab.Name = "Hns_tot_lab"
        Me.Hns_tot_lab.Size = New System.Drawing.Size(60, 15)
        Me.Hns_tot_lab.TabIndex = 8
        Me.Hns_tot_lab.Text = "------"
        Me.Hns_tot_lab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label23.Location = New System.Drawing.Point(-23, 75)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(154, 15)
        Me.Label23.TabIndex = 7
        Me.Label23.Text = "Scannable Houses:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(-9, 20)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(140, 15)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "Houses with Errors:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(-9, 2)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(140, 15)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "Total Houses:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.ns_scan_lab)
        Me.Panel9.Controls.Add(Me.ns_cat_lab)
        Me.Panel9.Controls.Add(Me.ns_dis_lab)
        Me.Panel9.Controls.Add(Me.ns_err_lab)
        Me.Panel9.Controls.Add(Me.ns_tot_lab)
        Me.Panel9.Controls.Add(Me.Label17)
        Me.Panel9.Controls.Add(Me.Label16)
        Me.Panel9.Controls.Add(Me.Label15)
        Me.Panel9.Controls.Add(Me.dddddd)
        Me.Panel9.Controls.Add(Me.Label13)
        Me.Panel9.Location = New System.Drawing.Point(484, 3)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(192, 95)
        Me.Panel9.TabIndex = 91
        '
        'ns_scan_lab
        '
        Me.ns_scan_lab.BackColor = System.Drawing.Color.Transparent
        Me.ns_scan_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ns_scan_lab.ForeColor = System.Drawing.Color.DarkBlue
        Me.ns_scan_lab.Location = New System.Drawing.Point(136, 75)
        Me.ns_scan_lab.Name = "ns_scan_lab"
        Me.ns_scan_lab.Size = New System.Drawing.Size(60, 15)
        Me.ns_scan_lab.TabIndex = 12
        Me.ns_scan_lab.Text = "------"
        Me.ns_scan_lab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ns_cat_lab
        '
        Me.ns_cat_lab.BackColor = System.Drawing.Color.Transparent
        Me.ns_cat_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ns_cat_lab.ForeColor = System.Drawing.Color.Red
        Me.ns_cat_lab.Location = New System.Drawing.Point(136, 56)
        Me.ns_cat_lab.Name = "ns_cat_lab"
        Me.ns_cat_lab.Size = New System.Drawing.Size(60, 15)
        Me.ns_cat_lab.TabIndex = 11
        Me.ns_cat_lab.Text = "------"
        Me.ns_cat_lab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ns_dis_lab
        '
        Me.ns_dis_lab.BackColor = System.Drawing.Color.Transparent
        Me.ns_dis_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ns_dis_lab.ForeColor = System.Drawing.Color.Red
        Me.ns_dis_lab.Location = New System.Drawing.Point(136, 38)
        Me.ns_dis_lab.Name = "ns_dis_lab"
        Me.ns_dis_lab.Size = New System.Drawing.Size(60, 15)
        Me.ns_dis_lab.TabIndex = 10
        Me.ns_dis_lab.Text = "------"
        Me.ns_dis_lab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ns_err_lab
        '
        Me.ns_err_lab.BackColor = System.Drawing.Color.Transparent
        Me.ns_err_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ns_err_lab.ForeColor = System.Drawing.Color.Red
        Me.ns_err_lab.Location = New System.Drawing.Point(136, 20)
        Me.ns_err_lab.Name = "ns_err_lab"
        Me.ns_err_lab.Size = New System.Drawing.Size(60, 15)
        Me.ns_err_lab.TabIndex = 9
        Me.ns_err_lab.Text = "------"
        Me.ns_err_lab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ns_tot_lab
        '
        Me.ns_tot_lab.BackColor = System.Drawing.Color.Transparent
        Me.ns_tot_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ns_tot_lab.ForeColor = System.Drawing.Color.Maroon
        Me.ns_tot_lab.Location = New System.Drawing.Point(136, 2)
        Me.ns_tot_lab.Name = "ns_tot_lab"
        Me.ns_tot_lab.Size = New System.Drawing.Size(60, 15)
        Me.ns_tot_lab.TabIndex = 8
        Me.ns_tot_lab.Text = "------"
        Me.ns_tot_lab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label17.Location = New System.Drawing.Point(-9, 75)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(140, 15)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Scannable Trees:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(-9, 56)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(140, 15)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Category Disabled:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(-9, 38)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(140, 15)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Trees Disabled:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dddddd
        '
        Me.dddddd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dddddd.Location = New System.Drawing.Point(-9, 20)
        Me.dddddd.Name = "dddddd"
        Me.dddddd.Size = New System.Drawing.Size(140, 15)
        Me.dddddd.TabIndex = 4
        Me.dddddd.Text = "Trees with Errors:"
        Me.dddddd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(-9, 2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(140, 15)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Total Trees:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(314, 46)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(18, 22)
        Me.Label12.TabIndex = 90
        Me.Label12.Text = "?"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(442, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(18, 26)
        Me.Label11.TabIndex = 89
        Me.Label11.Text = "?"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dump_lab
        '
        Me.dump_lab.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dump_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dump_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dump_lab.Location = New System.Drawing.Point(8, 72)
        Me.dump_lab.Name = "dump_lab"
        Me.dump_lab.Size = New System.Drawing.Size(460, 23)
        Me.dump_lab.TabIndex = 37
        Me.dump_lab.Text = "File Name:"
        Me.dump_lab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(226, 13)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "Scan Folder (where the scan file will be stored)"
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(236, 46)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(72, 23)
        Me.Button6.TabIndex = 36
        Me.Button6.Text = "Set Folder"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'scan_name_tb
        '
        Me.scan_name_tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.scan_name_tb.Location = New System.Drawing.Point(213, 7)
        Me.scan_name_tb.MaxLength = 16
        Me.scan_name_tb.Name = "scan_name_tb"
        Me.scan_name_tb.Size = New System.Drawing.Size(224, 26)
        Me.scan_name_tb.TabIndex = 2
        Me.scan_name_tb.Text = "MMMMMMMMMMMMMMMX"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 31)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Batch Name  (16 chars max)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'main_pana
        '
        Me.main_pana.Controls.Add(Me.Panel13)
        Me.main_pana.Controls.Add(Me.Panel3)
        Me.main_pana.Dock = System.Windows.Forms.DockStyle.Fill
        Me.main_pana.Location = New System.Drawing.Point(0, 101)
        Me.main_pana.Name = "main_pana"
        Me.main_pana.Size = New System.Drawing.Size(885, 257)
        Me.main_pana.TabIndex = 10
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel13.Controls.Add(Me.Panel1)
        Me.Panel13.Controls.Add(Me.Panel7)
        Me.Panel13.Controls.Add(Me.Panel2)
        Me.Panel13.Controls.Add(Me.Panel6)
        Me.Panel13.Controls.Add(Me.Panel10)
        Me.Panel13.Controls.Add(Me.Panel8)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel13.Size = New System.Drawing.Size(473, 257)
        Me.Panel13.TabIndex = 11
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Wheat
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.RadioButton1)
        Me.Panel10.Controls.Add(Me.house_at_rb)
        Me.Panel10.Controls.Add(Me.Label14)
        Me.Panel10.Controls.Add(Me.house_ct_rb)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(3, 42)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(467, 36)
        Me.Panel10.TabIndex = 10
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(89, 8)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButton1.Size = New System.Drawing.Size(59, 20)
        Me.RadioButton1.TabIndex = 12
        Me.RadioButton1.Text = "None"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'house_at_rb
        '
        Me.house_at_rb.AutoSize = True
        Me.house_at_rb.Checked = True
        Me.house_at_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.house_at_rb.Location = New System.Drawing.Point(166, 8)
        Me.house_at_rb.Name = "house_at_rb"
        Me.house_at_rb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.house_at_rb.Size = New System.Drawing.Size(41, 20)
        Me.house_at_rb.TabIndex = 8
        Me.house_at_rb.TabStop = True
        Me.house_at_rb.Text = "All"
        Me.house_at_rb.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(0, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 19)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "Houses"
        '
        'house_ct_rb
        '
        Me.house_ct_rb.AutoSize = True
        Me.house_ct_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.house_ct_rb.Location = New System.Drawing.Point(224, 8)
        Me.house_ct_rb.Name = "house_ct_rb"
        Me.house_ct_rb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.house_ct_rb.Size = New System.Drawing.Size(125, 20)
        Me.house_ct_rb.TabIndex = 9
        Me.house_ct_rb.Text = "Current Selected"
        Me.house_ct_rb.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.LightYellow
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.RadioButton3)
        Me.Panel8.Controls.Add(Me.inc_t_cb)
        Me.Panel8.Controls.Add(Me.tree_at_rb)
        Me.Panel8.Controls.Add(Me.Label6)
        Me.Panel8.Controls.Add(Me.tree_ct_rb)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(3, 3)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(467, 39)
        Me.Panel8.TabIndex = 9
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(89, 8)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButton3.Size = New System.Drawing.Size(59, 20)
        Me.RadioButton3.TabIndex = 12
        Me.RadioButton3.Text = "None"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'inc_t_cb
        '
        Me.inc_t_cb.BackColor = System.Drawing.Color.Transparent
        Me.inc_t_cb.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.inc_t_cb.Location = New System.Drawing.Point(369, 1)
        Me.inc_t_cb.Name = "inc_t_cb"
        Me.inc_t_cb.Size = New System.Drawing.Size(81, 32)
        Me.inc_t_cb.TabIndex = 11
        Me.inc_t_cb.Text = "Include in Filename"
        Me.inc_t_cb.UseVisualStyleBackColor = False
        '
        'tree_at_rb
        '
        Me.tree_at_rb.AutoSize = True
        Me.tree_at_rb.Checked = True
        Me.tree_at_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tree_at_rb.Location = New System.Drawing.Point(166, 8)
        Me.tree_at_rb.Name = "tree_at_rb"
        Me.tree_at_rb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tree_at_rb.Size = New System.Drawing.Size(41, 20)
        Me.tree_at_rb.TabIndex = 8
        Me.tree_at_rb.TabStop = True
        Me.tree_at_rb.Text = "All"
        Me.tree_at_rb.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(0, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 19)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Trees"
        '
        'tree_ct_rb
        '
        Me.tree_ct_rb.AutoSize = True
        Me.tree_ct_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tree_ct_rb.Location = New System.Drawing.Point(224, 8)
        Me.tree_ct_rb.Name = "tree_ct_rb"
        Me.tree_ct_rb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tree_ct_rb.Size = New System.Drawing.Size(125, 20)
        Me.tree_ct_rb.TabIndex = 9
        Me.tree_ct_rb.Text = "Current Selected"
        Me.tree_ct_rb.UseVisualStyleBackColor = True
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel12.Controls.Add(Me.er_tb)
        Me.Panel12.Controls.Add(Me.Button2)
        Me.Panel12.Controls.Add(Me.Button1)
        Me.Panel12.Controls.Add(Me.op_tb)
        Me.Panel12.Controls.Add(Me.Label8)
        Me.Panel12.Controls.Add(Me.ss_but)
        Me.Panel12.Controls.Add(Me.Button3)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel12.Location = New System.Drawing.Point(0, 358)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(885, 117)
        Me.Panel12.TabIndex = 11
        '
        'er_tb
        '
        Me.er_tb.BackColor = System.Drawing.Color.WhiteSmoke
        Me.er_tb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.er_tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.er_tb.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.er_tb.Location = New System.Drawing.Point(6, 10)
        Me.er_tb.Name = "er_tb"
        Me.er_tb.Size = New System.Drawing.Size(275, 100)
        Me.er_tb.TabIndex = 42
        Me.er_tb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'op_tb
        '
        Me.op_tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.op_tb.Location = New System.Drawing.Point(362, 10)
        Me.op_tb.MaxLength = 16
        Me.op_tb.Multiline = True
        Me.op_tb.Name = "op_tb"
        Me.op_tb.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.op_tb.Size = New System.Drawing.Size(356, 100)
        Me.op_tb.TabIndex = 40
        Me.op_tb.WordWrap = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(285, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 75)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Generated File names"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'new_scan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(885, 475)
        Me.ControlBox = False
        Me.Controls.Add(Me.main_pana)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.Panel5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "new_scan"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Scan"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.main_pana.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents sr_15_rb As System.Windows.Forms.RadioButton
    Friend WithEvents sr_5_rb As System.Windows.Forms.RadioButton
    Friend WithEvents sr_30_rb As System.Windows.Forms.RadioButton
    Friend WithEvents sr_60_rb As System.Windows.Forms.RadioButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents end_month_cb As System.Windows.Forms.ComboBox
    Friend WithEvents start_month_cb As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ss_but As System.Windows.Forms.Button
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents end_time_cb As System.Windows.Forms.ComboBox
    Friend WithEvents start_time_cb As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents targ_clb As System.Windows.Forms.CheckedListBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents scan_name_tb As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents dump_lab As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents t_st_rb As System.Windows.Forms.RadioButton
    Friend WithEvents t_lt_rb As System.Windows.Forms.RadioButton
    Friend WithEvents main_pana As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents op_tb As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents er_tb As System.Windows.Forms.Label
    Friend WithEvents inc_sr_cb As System.Windows.Forms.CheckBox
    Friend WithEvents inc_mo_cb As System.Windows.Forms.CheckBox
    Friend WithEvents inc_ti_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents inc_t_cb As System.Windows.Forms.CheckBox
    Friend WithEvents tree_at_rb As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tree_ct_rb As System.Windows.Forms.RadioButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents dddddd As System.Windows.Forms.Label
    Friend WithEvents ns_scan_lab As System.Windows.Forms.Label
    Friend WithEvents ns_cat_lab As System.Windows.Forms.Label
    Friend WithEvents ns_dis_lab As System.Windows.Forms.Label
    Friend WithEvents ns_err_lab As System.Windows.Forms.Label
    Friend WithEvents ns_tot_lab As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents house_at_rb As System.Windows.Forms.RadioButton
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents house_ct_rb As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Hns_scan_lab As System.Windows.Forms.Label
    Friend WithEvents Hns_err_lab As System.Windows.Forms.Label
    Friend WithEvents Hns_tot_lab As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
End Class
End Namespace
