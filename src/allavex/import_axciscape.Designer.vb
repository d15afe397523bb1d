Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class import_axciscape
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
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ia_cat_cb = New System.Windows.Forms.ComboBox()
        Me.type_cat_lab = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ia_ucp_val_lab = New System.Windows.Forms.Label()
        Me.ia_ucp_cb = New System.Windows.Forms.ComboBox()
        Me.ucp_defa_cb = New System.Windows.Forms.CheckBox()
        Me.type_ucp_lab = New System.Windows.Forms.Label()
        Me.ia_uhgt_cb = New System.Windows.Forms.ComboBox()
        Me.type_uhgt_lab = New System.Windows.Forms.Label()
        Me.ia_chgt_cb = New System.Windows.Forms.ComboBox()
        Me.type_chgt_lab = New System.Windows.Forms.Label()
        Me.ia_type_cb = New System.Windows.Forms.ComboBox()
        Me.type_type_lab = New System.Windows.Forms.Label()
        Me.ia_hgt_cb = New System.Windows.Forms.ComboBox()
        Me.type_hgt_lab = New System.Windows.Forms.Label()
        Me.ia_name_cb = New System.Windows.Forms.ComboBox()
        Me.type_name_lab = New System.Windows.Forms.Label()
        Me.ia_tag_cb = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.type_tag_lab = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ia_uw_cb = New System.Windows.Forms.ComboBox()
        Me.type_uw_lab = New System.Windows.Forms.Label()
        Me.ia_us_cb = New System.Windows.Forms.ComboBox()
        Me.type_us_lab = New System.Windows.Forms.Label()
        Me.ia_ue_cb = New System.Windows.Forms.ComboBox()
        Me.type_ue_lab = New System.Windows.Forms.Label()
        Me.ia_un_cb = New System.Windows.Forms.ComboBox()
        Me.type_un_lab = New System.Windows.Forms.Label()
        Me.ia_n_cb = New System.Windows.Forms.ComboBox()
        Me.type_n_lab = New System.Windows.Forms.Label()
        Me.ia_w_cb = New System.Windows.Forms.ComboBox()
        Me.type_w_lab = New System.Windows.Forms.Label()
        Me.ia_s_cb = New System.Windows.Forms.ComboBox()
        Me.type_s_lab = New System.Windows.Forms.Label()
        Me.ia_e_cb = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.type_e_lab = New System.Windows.Forms.Label()
        Me.ig_xyz_cb = New System.Windows.Forms.CheckBox()
        Me.add_edb_cb = New System.Windows.Forms.CheckBox()
        Me.ig_xyz_line_cb = New System.Windows.Forms.CheckBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(7, 386)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 51)
        Me.Button2.TabIndex = 51
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(762, 386)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(121, 51)
        Me.Button1.TabIndex = 50
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ia_cat_cb)
        Me.Panel1.Controls.Add(Me.type_cat_lab)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.ia_uhgt_cb)
        Me.Panel1.Controls.Add(Me.type_uhgt_lab)
        Me.Panel1.Controls.Add(Me.ia_chgt_cb)
        Me.Panel1.Controls.Add(Me.type_chgt_lab)
        Me.Panel1.Controls.Add(Me.ia_type_cb)
        Me.Panel1.Controls.Add(Me.type_type_lab)
        Me.Panel1.Controls.Add(Me.ia_hgt_cb)
        Me.Panel1.Controls.Add(Me.type_hgt_lab)
        Me.Panel1.Controls.Add(Me.ia_name_cb)
        Me.Panel1.Controls.Add(Me.type_name_lab)
        Me.Panel1.Controls.Add(Me.ia_tag_cb)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.type_tag_lab)
        Me.Panel1.Location = New System.Drawing.Point(7, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(431, 366)
        Me.Panel1.TabIndex = 52
        '
        'ia_cat_cb
        '
        Me.ia_cat_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_cat_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_cat_cb.FormattingEnabled = True
        Me.ia_cat_cb.Location = New System.Drawing.Point(253, 149)
        Me.ia_cat_cb.Name = "ia_cat_cb"
        Me.ia_cat_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_cat_cb.TabIndex = 108
        '
        'type_cat_lab
        '
        Me.type_cat_lab.BackColor = System.Drawing.Color.White
        Me.type_cat_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_cat_lab.Location = New System.Drawing.Point(15, 150)
        Me.type_cat_lab.Name = "type_cat_lab"
        Me.type_cat_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_cat_lab.TabIndex = 107
        Me.type_cat_lab.Text = "CATEGORY"
        Me.type_cat_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LightBlue
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.ia_ucp_val_lab)
        Me.Panel3.Controls.Add(Me.ia_ucp_cb)
        Me.Panel3.Controls.Add(Me.ucp_defa_cb)
        Me.Panel3.Controls.Add(Me.type_ucp_lab)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 288)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(429, 76)
        Me.Panel3.TabIndex = 56
        '
        'ia_ucp_val_lab
        '
        Me.ia_ucp_val_lab.BackColor = System.Drawing.Color.White
        Me.ia_ucp_val_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ia_ucp_val_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_ucp_val_lab.Location = New System.Drawing.Point(313, 39)
        Me.ia_ucp_val_lab.Name = "ia_ucp_val_lab"
        Me.ia_ucp_val_lab.Size = New System.Drawing.Size(98, 26)
        Me.ia_ucp_val_lab.TabIndex = 109
        Me.ia_ucp_val_lab.Text = "Label3"
        Me.ia_ucp_val_lab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ia_ucp_cb
        '
        Me.ia_ucp_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_ucp_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_ucp_cb.FormattingEnabled = True
        Me.ia_ucp_cb.Location = New System.Drawing.Point(249, 10)
        Me.ia_ucp_cb.Name = "ia_ucp_cb"
        Me.ia_ucp_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_ucp_cb.TabIndex = 108
        '
        'ucp_defa_cb
        '
        Me.ucp_defa_cb.AutoSize = True
        Me.ucp_defa_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ucp_defa_cb.Location = New System.Drawing.Point(169, 43)
        Me.ucp_defa_cb.Name = "ucp_defa_cb"
        Me.ucp_defa_cb.Size = New System.Drawing.Size(147, 20)
        Me.ucp_defa_cb.TabIndex = 55
        Me.ucp_defa_cb.Text = "Set Default Value of "
        Me.ucp_defa_cb.UseVisualStyleBackColor = True
        '
        'type_ucp_lab
        '
        Me.type_ucp_lab.BackColor = System.Drawing.Color.White
        Me.type_ucp_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_ucp_lab.Location = New System.Drawing.Point(11, 11)
        Me.type_ucp_lab.Name = "type_ucp_lab"
        Me.type_ucp_lab.Size = New System.Drawing.Size(214, 22)
        Me.type_ucp_lab.TabIndex = 107
        Me.type_ucp_lab.Text = "UPPER CROWN %"
        Me.type_ucp_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_uhgt_cb
        '
        Me.ia_uhgt_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_uhgt_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_uhgt_cb.FormattingEnabled = True
        Me.ia_uhgt_cb.Location = New System.Drawing.Point(253, 253)
        Me.ia_uhgt_cb.Name = "ia_uhgt_cb"
        Me.ia_uhgt_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_uhgt_cb.TabIndex = 106
        '
        'type_uhgt_lab
        '
        Me.type_uhgt_lab.BackColor = System.Drawing.Color.White
        Me.type_uhgt_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_uhgt_lab.Location = New System.Drawing.Point(15, 254)
        Me.type_uhgt_lab.Name = "type_uhgt_lab"
        Me.type_uhgt_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_uhgt_lab.TabIndex = 105
        Me.type_uhgt_lab.Text = "ULTIMATE HEIGHT"
        Me.type_uhgt_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_chgt_cb
        '
        Me.ia_chgt_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_chgt_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_chgt_cb.FormattingEnabled = True
        Me.ia_chgt_cb.Location = New System.Drawing.Point(253, 222)
        Me.ia_chgt_cb.Name = "ia_chgt_cb"
        Me.ia_chgt_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_chgt_cb.TabIndex = 104
        '
        'type_chgt_lab
        '
        Me.type_chgt_lab.BackColor = System.Drawing.Color.White
        Me.type_chgt_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_chgt_lab.Location = New System.Drawing.Point(15, 223)
        Me.type_chgt_lab.Name = "type_chgt_lab"
        Me.type_chgt_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_chgt_lab.TabIndex = 103
        Me.type_chgt_lab.Text = "CROWN HEIGHT"
        Me.type_chgt_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_type_cb
        '
        Me.ia_type_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_type_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_type_cb.FormattingEnabled = True
        Me.ia_type_cb.Location = New System.Drawing.Point(253, 57)
        Me.ia_type_cb.Name = "ia_type_cb"
        Me.ia_type_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_type_cb.TabIndex = 102
        '
        'type_type_lab
        '
        Me.type_type_lab.BackColor = System.Drawing.Color.White
        Me.type_type_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_type_lab.Location = New System.Drawing.Point(15, 58)
        Me.type_type_lab.Name = "type_type_lab"
        Me.type_type_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_type_lab.TabIndex = 101
        Me.type_type_lab.Text = "TYPE"
        Me.type_type_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_hgt_cb
        '
        Me.ia_hgt_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_hgt_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_hgt_cb.FormattingEnabled = True
        Me.ia_hgt_cb.Location = New System.Drawing.Point(253, 190)
        Me.ia_hgt_cb.Name = "ia_hgt_cb"
        Me.ia_hgt_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_hgt_cb.TabIndex = 100
        '
        'type_hgt_lab
        '
        Me.type_hgt_lab.BackColor = System.Drawing.Color.White
        Me.type_hgt_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_hgt_lab.Location = New System.Drawing.Point(15, 191)
        Me.type_hgt_lab.Name = "type_hgt_lab"
        Me.type_hgt_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_hgt_lab.TabIndex = 99
        Me.type_hgt_lab.Text = "HEIGHT"
        Me.type_hgt_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_name_cb
        '
        Me.ia_name_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_name_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_name_cb.FormattingEnabled = True
        Me.ia_name_cb.Location = New System.Drawing.Point(253, 118)
        Me.ia_name_cb.Name = "ia_name_cb"
        Me.ia_name_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_name_cb.TabIndex = 98
        '
        'type_name_lab
        '
        Me.type_name_lab.BackColor = System.Drawing.Color.White
        Me.type_name_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_name_lab.Location = New System.Drawing.Point(15, 119)
        Me.type_name_lab.Name = "type_name_lab"
        Me.type_name_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_name_lab.TabIndex = 97
        Me.type_name_lab.Text = "NAME"
        Me.type_name_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_tag_cb
        '
        Me.ia_tag_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_tag_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_tag_cb.FormattingEnabled = True
        Me.ia_tag_cb.Location = New System.Drawing.Point(253, 88)
        Me.ia_tag_cb.Name = "ia_tag_cb"
        Me.ia_tag_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_tag_cb.TabIndex = 96
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Green
        Me.Label1.Location = New System.Drawing.Point(253, -1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 43)
        Me.Label1.TabIndex = 95
        Me.Label1.Text = "Set corresponding AxciScape Field name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Gray
        Me.Label10.Location = New System.Drawing.Point(31, -1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(192, 43)
        Me.Label10.TabIndex = 94
        Me.Label10.Text = "AllaVexow Fields" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(system name in brackets)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'type_tag_lab
        '
        Me.type_tag_lab.BackColor = System.Drawing.Color.White
        Me.type_tag_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_tag_lab.Location = New System.Drawing.Point(15, 89)
        Me.type_tag_lab.Name = "type_tag_lab"
        Me.type_tag_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_tag_lab.TabIndex = 0
        Me.type_tag_lab.Text = "TAG"
        Me.type_tag_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.ia_uw_cb)
        Me.Panel2.Controls.Add(Me.type_uw_lab)
        Me.Panel2.Controls.Add(Me.ia_us_cb)
        Me.Panel2.Controls.Add(Me.type_us_lab)
        Me.Panel2.Controls.Add(Me.ia_ue_cb)
        Me.Panel2.Controls.Add(Me.type_ue_lab)
        Me.Panel2.Controls.Add(Me.ia_un_cb)
        Me.Panel2.Controls.Add(Me.type_un_lab)
        Me.Panel2.Controls.Add(Me.ia_n_cb)
        Me.Panel2.Controls.Add(Me.type_n_lab)
        Me.Panel2.Controls.Add(Me.ia_w_cb)
        Me.Panel2.Controls.Add(Me.type_w_lab)
        Me.Panel2.Controls.Add(Me.ia_s_cb)
        Me.Panel2.Controls.Add(Me.type_s_lab)
        Me.Panel2.Controls.Add(Me.ia_e_cb)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.type_e_lab)
        Me.Panel2.Location = New System.Drawing.Point(452, 12)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(431, 366)
        Me.Panel2.TabIndex = 53
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Green
        Me.Label2.Location = New System.Drawing.Point(253, -1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(162, 43)
        Me.Label2.TabIndex = 111
        Me.Label2.Text = "Set corresponding AxciScape Field name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_uw_cb
        '
        Me.ia_uw_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_uw_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_uw_cb.FormattingEnabled = True
        Me.ia_uw_cb.Location = New System.Drawing.Point(253, 300)
        Me.ia_uw_cb.Name = "ia_uw_cb"
        Me.ia_uw_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_uw_cb.TabIndex = 110
        '
        'type_uw_lab
        '
        Me.type_uw_lab.BackColor = System.Drawing.Color.White
        Me.type_uw_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_uw_lab.Location = New System.Drawing.Point(18, 301)
        Me.type_uw_lab.Name = "type_uw_lab"
        Me.type_uw_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_uw_lab.TabIndex = 109
        Me.type_uw_lab.Text = "uw"
        Me.type_uw_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_us_cb
        '
        Me.ia_us_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_us_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_us_cb.FormattingEnabled = True
        Me.ia_us_cb.Location = New System.Drawing.Point(253, 267)
        Me.ia_us_cb.Name = "ia_us_cb"
        Me.ia_us_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_us_cb.TabIndex = 108
        '
        'type_us_lab
        '
        Me.type_us_lab.BackColor = System.Drawing.Color.White
        Me.type_us_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_us_lab.Location = New System.Drawing.Point(18, 268)
        Me.type_us_lab.Name = "type_us_lab"
        Me.type_us_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_us_lab.TabIndex = 107
        Me.type_us_lab.Text = "us"
        Me.type_us_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_ue_cb
        '
        Me.ia_ue_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_ue_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_ue_cb.FormattingEnabled = True
        Me.ia_ue_cb.Location = New System.Drawing.Point(253, 235)
        Me.ia_ue_cb.Name = "ia_ue_cb"
        Me.ia_ue_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_ue_cb.TabIndex = 106
        '
        'type_ue_lab
        '
        Me.type_ue_lab.BackColor = System.Drawing.Color.White
        Me.type_ue_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_ue_lab.Location = New System.Drawing.Point(18, 236)
        Me.type_ue_lab.Name = "type_ue_lab"
        Me.type_ue_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_ue_lab.TabIndex = 105
        Me.type_ue_lab.Text = "ue"
        Me.type_ue_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_un_cb
        '
        Me.ia_un_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_un_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_un_cb.FormattingEnabled = True
        Me.ia_un_cb.Location = New System.Drawing.Point(253, 204)
        Me.ia_un_cb.Name = "ia_un_cb"
        Me.ia_un_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_un_cb.TabIndex = 104
        '
        'type_un_lab
        '
        Me.type_un_lab.BackColor = System.Drawing.Color.White
        Me.type_un_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_un_lab.Location = New System.Drawing.Point(18, 205)
        Me.type_un_lab.Name = "type_un_lab"
        Me.type_un_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_un_lab.TabIndex = 103
        Me.type_un_lab.Text = "un"
        Me.type_un_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_n_cb
        '
        Me.ia_n_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_n_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_n_cb.FormattingEnabled = True
        Me.ia_n_cb.Location = New System.Drawing.Point(253, 57)
        Me.ia_n_cb.Name = "ia_n_cb"
        Me.ia_n_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_n_cb.TabIndex = 102
        '
        'type_n_lab
        '
        Me.type_n_lab.BackColor = System.Drawing.Color.White
        Me.type_n_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_n_lab.Location = New System.Drawing.Point(18, 58)
        Me.type_n_lab.Name = "type_n_lab"
        Me.type_n_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_n_lab.TabIndex = 101
        Me.type_n_lab.Text = "n"
        Me.type_n_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_w_cb
        '
        Me.ia_w_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_w_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_w_cb.FormattingEnabled = True
        Me.ia_w_cb.Location = New System.Drawing.Point(253, 149)
        Me.ia_w_cb.Name = "ia_w_cb"
        Me.ia_w_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_w_cb.TabIndex = 100
        '
        'type_w_lab
        '
        Me.type_w_lab.BackColor = System.Drawing.Color.White
        Me.type_w_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_w_lab.Location = New System.Drawing.Point(18, 150)
        Me.type_w_lab.Name = "type_w_lab"
        Me.type_w_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_w_lab.TabIndex = 99
        Me.type_w_lab.Text = "w"
        Me.type_w_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_s_cb
        '
        Me.ia_s_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_s_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_s_cb.FormattingEnabled = True
        Me.ia_s_cb.Location = New System.Drawing.Point(253, 118)
        Me.ia_s_cb.Name = "ia_s_cb"
        Me.ia_s_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_s_cb.TabIndex = 98
        '
        'type_s_lab
        '
        Me.type_s_lab.BackColor = System.Drawing.Color.White
        Me.type_s_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_s_lab.Location = New System.Drawing.Point(18, 119)
        Me.type_s_lab.Name = "type_s_lab"
        Me.type_s_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_s_lab.TabIndex = 97
        Me.type_s_lab.Text = "s"
        Me.type_s_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ia_e_cb
        '
        Me.ia_e_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ia_e_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ia_e_cb.FormattingEnabled = True
        Me.ia_e_cb.Location = New System.Drawing.Point(253, 88)
        Me.ia_e_cb.Name = "ia_e_cb"
        Me.ia_e_cb.Size = New System.Drawing.Size(162, 23)
        Me.ia_e_cb.TabIndex = 96
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Gray
        Me.Label9.Location = New System.Drawing.Point(31, -1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(192, 43)
        Me.Label9.TabIndex = 94
        Me.Label9.Text = "AllaVexow Fields" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(system name in brackets)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'type_e_lab
        '
        Me.type_e_lab.BackColor = System.Drawing.Color.White
        Me.type_e_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_e_lab.Location = New System.Drawing.Point(18, 89)
        Me.type_e_lab.Name = "type_e_lab"
        Me.type_e_lab.Size = New System.Drawing.Size(215, 22)
        Me.type_e_lab.TabIndex = 0
        Me.type_e_lab.Text = "e"
        Me.type_e_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ig_xyz_cb
        '
        Me.ig_xyz_cb.AutoSize = True
        Me.ig_xyz_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ig_xyz_cb.Location = New System.Drawing.Point(118, 390)
        Me.ig_xyz_cb.Name = "ig_xyz_cb"
        Me.ig_xyz_cb.Size = New System.Drawing.Size(255, 20)
        Me.ig_xyz_cb.TabIndex = 54
        Me.ig_xyz_cb.Text = "Ignore All Imported XYZ Map Positions"
        Me.ig_xyz_cb.UseVisualStyleBackColor = True
        '
        'add_edb_cb
        '
        Me.add_edb_cb.AutoSize = True
        Me.add_edb_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.add_edb_cb.Location = New System.Drawing.Point(497, 390)
        Me.add_edb_cb.Name = "add_edb_cb"
        Me.add_edb_cb.Size = New System.Drawing.Size(178, 20)
        Me.add_edb_cb.TabIndex = 55
        Me.add_edb_cb.Text = "Add to Existing Database"
        Me.add_edb_cb.UseVisualStyleBackColor = True
        '
        'ig_xyz_line_cb
        '
        Me.ig_xyz_line_cb.AutoSize = True
        Me.ig_xyz_line_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ig_xyz_line_cb.Location = New System.Drawing.Point(118, 413)
        Me.ig_xyz_line_cb.Name = "ig_xyz_line_cb"
        Me.ig_xyz_line_cb.Size = New System.Drawing.Size(323, 20)
        Me.ig_xyz_line_cb.TabIndex = 56
        Me.ig_xyz_line_cb.Text = "Delete Any Rows with Multiple XYZ Line definitions"
        Me.ig_xyz_line_cb.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(719, 393)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(27, 36)
        Me.Label44.TabIndex = 88
        Me.Label44.Text = "?"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'import_axciscape
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(893, 445)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.ig_xyz_line_cb)
        Me.Controls.Add(Me.add_edb_cb)
        Me.Controls.Add(Me.ig_xyz_cb)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "import_axciscape"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import AxciScape File - Field Match"
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents type_tag_lab As System.Windows.Forms.Label
    Friend WithEvents ia_tag_cb As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ia_hgt_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_hgt_lab As System.Windows.Forms.Label
    Friend WithEvents ia_name_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_name_lab As System.Windows.Forms.Label
    Friend WithEvents ia_type_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_type_lab As System.Windows.Forms.Label
    Friend WithEvents ia_uhgt_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_uhgt_lab As System.Windows.Forms.Label
    Friend WithEvents ia_chgt_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_chgt_lab As System.Windows.Forms.Label
    Friend WithEvents ia_ucp_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_ucp_lab As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ia_us_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_us_lab As System.Windows.Forms.Label
    Friend WithEvents ia_ue_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_ue_lab As System.Windows.Forms.Label
    Friend WithEvents ia_un_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_un_lab As System.Windows.Forms.Label
    Friend WithEvents ia_n_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_n_lab As System.Windows.Forms.Label
    Friend WithEvents ia_w_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_w_lab As System.Windows.Forms.Label
    Friend WithEvents ia_s_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_s_lab As System.Windows.Forms.Label
    Friend WithEvents ia_e_cb As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents type_e_lab As System.Windows.Forms.Label
    Friend WithEvents ia_uw_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_uw_lab As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ia_ucp_val_lab As System.Windows.Forms.Label
    Friend WithEvents ucp_defa_cb As System.Windows.Forms.CheckBox
    Friend WithEvents ig_xyz_cb As System.Windows.Forms.CheckBox
    Friend WithEvents add_edb_cb As System.Windows.Forms.CheckBox
    Friend WithEvents ia_cat_cb As System.Windows.Forms.ComboBox
    Friend WithEvents type_cat_lab As System.Windows.Forms.Label
    Friend WithEvents ig_xyz_line_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
End Class
End Namespace
