Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class field_options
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
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ec_hgt_UL = New System.Windows.Forms.Label()
        Me.ec_chgt_UL = New System.Windows.Forms.Label()
        Me.ec_uhgt_UL = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ec_hgt_LL = New System.Windows.Forms.Label()
        Me.ec_chgt_LL = New System.Windows.Forms.Label()
        Me.ec_uhgt_LL = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ec_can_uL = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ec_can_LL = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ec_can_na = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cat_lab = New System.Windows.Forms.Label()
        Me.col_lab = New System.Windows.Forms.Label()
        Me.cci_lab = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.nsg_cb = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.cat_lb = New System.Windows.Forms.ListBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.type_lab = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.type_lb = New System.Windows.Forms.ListBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Lavender
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.Label22)
        Me.Panel4.Controls.Add(Me.ec_hgt_UL)
        Me.Panel4.Controls.Add(Me.ec_chgt_UL)
        Me.Panel4.Controls.Add(Me.ec_uhgt_UL)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.Label17)
        Me.Panel4.Controls.Add(Me.ec_hgt_LL)
        Me.Panel4.Controls.Add(Me.ec_chgt_LL)
        Me.Panel4.Controls.Add(Me.ec_uhgt_LL)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.Label20)
        Me.Panel4.Location = New System.Drawing.Point(11, 10)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(340, 179)
        Me.Panel4.TabIndex = 47
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Gray
        Me.Label5.Location = New System.Drawing.Point(239, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 22)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "Upper Limit"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(317, 2)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(18, 22)
        Me.Label22.TabIndex = 47
        Me.Label22.Text = "?"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ec_hgt_UL
        '
        Me.ec_hgt_UL.AutoEllipsis = True
        Me.ec_hgt_UL.BackColor = System.Drawing.Color.White
        Me.ec_hgt_UL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ec_hgt_UL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ec_hgt_UL.Location = New System.Drawing.Point(235, 57)
        Me.ec_hgt_UL.Name = "ec_hgt_UL"
        Me.ec_hgt_UL.Size = New System.Drawing.Size(74, 26)
        Me.ec_hgt_UL.TabIndex = 44
        Me.ec_hgt_UL.Text = "Tag"
        Me.ec_hgt_UL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ec_chgt_UL
        '
        Me.ec_chgt_UL.AutoEllipsis = True
        Me.ec_chgt_UL.BackColor = System.Drawing.Color.White
        Me.ec_chgt_UL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ec_chgt_UL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ec_chgt_UL.Location = New System.Drawing.Point(235, 132)
        Me.ec_chgt_UL.Name = "ec_chgt_UL"
        Me.ec_chgt_UL.Size = New System.Drawing.Size(74, 26)
        Me.ec_chgt_UL.TabIndex = 45
        Me.ec_chgt_UL.Text = "Tag"
        Me.ec_chgt_UL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ec_uhgt_UL
        '
        Me.ec_uhgt_UL.AutoEllipsis = True
        Me.ec_uhgt_UL.BackColor = System.Drawing.Color.White
        Me.ec_uhgt_UL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ec_uhgt_UL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ec_uhgt_UL.Location = New System.Drawing.Point(235, 93)
        Me.ec_uhgt_UL.Name = "ec_uhgt_UL"
        Me.ec_uhgt_UL.Size = New System.Drawing.Size(74, 26)
        Me.ec_uhgt_UL.TabIndex = 46
        Me.ec_uhgt_UL.Text = "Tag"
        Me.ec_uhgt_UL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(138, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 22)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Lower Limit"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(3, -8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(275, 32)
        Me.Label17.TabIndex = 42
        Me.Label17.Text = "Heights - Error Checking Limits - (meters)"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ec_hgt_LL
        '
        Me.ec_hgt_LL.AutoEllipsis = True
        Me.ec_hgt_LL.BackColor = System.Drawing.Color.White
        Me.ec_hgt_LL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ec_hgt_LL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ec_hgt_LL.Location = New System.Drawing.Point(134, 57)
        Me.ec_hgt_LL.Name = "ec_hgt_LL"
        Me.ec_hgt_LL.Size = New System.Drawing.Size(74, 26)
        Me.ec_hgt_LL.TabIndex = 4
        Me.ec_hgt_LL.Text = "Tag"
        Me.ec_hgt_LL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ec_chgt_LL
        '
        Me.ec_chgt_LL.AutoEllipsis = True
        Me.ec_chgt_LL.BackColor = System.Drawing.Color.White
        Me.ec_chgt_LL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ec_chgt_LL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ec_chgt_LL.Location = New System.Drawing.Point(134, 132)
        Me.ec_chgt_LL.Name = "ec_chgt_LL"
        Me.ec_chgt_LL.Size = New System.Drawing.Size(74, 26)
        Me.ec_chgt_LL.TabIndex = 6
        Me.ec_chgt_LL.Text = "Tag"
        Me.ec_chgt_LL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ec_uhgt_LL
        '
        Me.ec_uhgt_LL.AutoEllipsis = True
        Me.ec_uhgt_LL.BackColor = System.Drawing.Color.White
        Me.ec_uhgt_LL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ec_uhgt_LL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ec_uhgt_LL.Location = New System.Drawing.Point(134, 93)
        Me.ec_uhgt_LL.Name = "ec_uhgt_LL"
        Me.ec_uhgt_LL.Size = New System.Drawing.Size(74, 26)
        Me.ec_uhgt_LL.TabIndex = 31
        Me.ec_uhgt_LL.Text = "Tag"
        Me.ec_uhgt_LL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 32)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Tree Height"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 32)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Crown Height"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(10, 87)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(103, 32)
        Me.Label20.TabIndex = 30
        Me.Label20.Text = "Ult Tree Height"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(718, 350)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(91, 28)
        Me.Button2.TabIndex = 49
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(718, 384)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(91, 60)
        Me.Button1.TabIndex = 48
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Honeydew
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.ec_can_uL)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.ec_can_LL)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Location = New System.Drawing.Point(364, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(340, 109)
        Me.Panel2.TabIndex = 50
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(317, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 22)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "?"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Gray
        Me.Label7.Location = New System.Drawing.Point(251, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 32)
        Me.Label7.TabIndex = 47
        Me.Label7.Text = "Upper Limit"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ec_can_uL
        '
        Me.ec_can_uL.AutoEllipsis = True
        Me.ec_can_uL.BackColor = System.Drawing.Color.White
        Me.ec_can_uL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ec_can_uL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ec_can_uL.Location = New System.Drawing.Point(247, 68)
        Me.ec_can_uL.Name = "ec_can_uL"
        Me.ec_can_uL.Size = New System.Drawing.Size(74, 26)
        Me.ec_can_uL.TabIndex = 44
        Me.ec_can_uL.Text = "Tag"
        Me.ec_can_uL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Gray
        Me.Label14.Location = New System.Drawing.Point(160, 27)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(67, 32)
        Me.Label14.TabIndex = 43
        Me.Label14.Text = "Lower Limit"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(1, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(260, 16)
        Me.Label15.TabIndex = 42
        Me.Label15.Text = "Canopies - Error Checking Limits - (meters)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ec_can_LL
        '
        Me.ec_can_LL.AutoEllipsis = True
        Me.ec_can_LL.BackColor = System.Drawing.Color.White
        Me.ec_can_LL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ec_can_LL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ec_can_LL.Location = New System.Drawing.Point(156, 68)
        Me.ec_can_LL.Name = "ec_can_LL"
        Me.ec_can_LL.Size = New System.Drawing.Size(74, 26)
        Me.ec_can_LL.TabIndex = 4
        Me.ec_can_LL.Text = "Tag"
        Me.ec_can_LL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(4, 27)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(127, 72)
        Me.Label21.TabIndex = 3
        Me.Label21.Text = "North, South, East, West (and ultimate values)"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ec_can_na)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Location = New System.Drawing.Point(364, 127)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(340, 62)
        Me.Panel1.TabIndex = 51
        '
        'ec_can_na
        '
        Me.ec_can_na.AutoEllipsis = True
        Me.ec_can_na.BackColor = System.Drawing.Color.White
        Me.ec_can_na.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ec_can_na.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ec_can_na.Location = New System.Drawing.Point(66, 25)
        Me.ec_can_na.Name = "ec_can_na"
        Me.ec_can_na.Size = New System.Drawing.Size(226, 26)
        Me.ec_can_na.TabIndex = 48
        Me.ec_can_na.Text = "Tag"
        Me.ec_can_na.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(0, -7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(275, 32)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "Name List"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.cat_lab)
        Me.Panel3.Controls.Add(Me.col_lab)
        Me.Panel3.Controls.Add(Me.cci_lab)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.nsg_cb)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Button8)
        Me.Panel3.Controls.Add(Me.Button7)
        Me.Panel3.Controls.Add(Me.Button6)
        Me.Panel3.Controls.Add(Me.Button5)
        Me.Panel3.Controls.Add(Me.Button4)
        Me.Panel3.Controls.Add(Me.cat_lb)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Location = New System.Drawing.Point(11, 195)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(340, 249)
        Me.Panel3.TabIndex = 52
        '
        'cat_lab
        '
        Me.cat_lab.AutoEllipsis = True
        Me.cat_lab.BackColor = System.Drawing.Color.White
        Me.cat_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cat_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cat_lab.Location = New System.Drawing.Point(197, 51)
        Me.cat_lab.Name = "cat_lab"
        Me.cat_lab.Size = New System.Drawing.Size(134, 24)
        Me.cat_lab.TabIndex = 63
        Me.cat_lab.Text = "Tag"
        Me.cat_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'col_lab
        '
        Me.col_lab.AutoEllipsis = True
        Me.col_lab.BackColor = System.Drawing.Color.White
        Me.col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.col_lab.ForeColor = System.Drawing.Color.Gray
        Me.col_lab.Location = New System.Drawing.Point(240, 83)
        Me.col_lab.Name = "col_lab"
        Me.col_lab.Size = New System.Drawing.Size(46, 26)
        Me.col_lab.TabIndex = 61
        Me.col_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cci_lab
        '
        Me.cci_lab.AutoEllipsis = True
        Me.cci_lab.BackColor = System.Drawing.Color.White
        Me.cci_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cci_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cci_lab.ForeColor = System.Drawing.Color.Black
        Me.cci_lab.Location = New System.Drawing.Point(285, 83)
        Me.cci_lab.Name = "cci_lab"
        Me.cci_lab.Size = New System.Drawing.Size(46, 26)
        Me.cci_lab.TabIndex = 60
        Me.cci_lab.Text = "x"
        Me.cci_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(193, 83)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 26)
        Me.Label10.TabIndex = 58
        Me.Label10.Text = "Col/ACI:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nsg_cb
        '
        Me.nsg_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nsg_cb.Location = New System.Drawing.Point(215, 123)
        Me.nsg_cb.Name = "nsg_cb"
        Me.nsg_cb.Size = New System.Drawing.Size(119, 37)
        Me.nsg_cb.TabIndex = 57
        Me.nsg_cb.Text = "No Shadow Generation"
        Me.nsg_cb.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(317, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(18, 22)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = "?"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(199, 212)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(129, 25)
        Me.Button8.TabIndex = 54
        Me.Button8.Text = "Clear All"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(298, 181)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(30, 25)
        Me.Button7.TabIndex = 53
        Me.Button7.Text = "+"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(199, 181)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(30, 25)
        Me.Button6.TabIndex = 52
        Me.Button6.Text = "X"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(266, 181)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(30, 25)
        Me.Button5.TabIndex = 51
        Me.Button5.Text = "Dn"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(232, 181)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(30, 25)
        Me.Button4.TabIndex = 50
        Me.Button4.Text = "Up"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'cat_lb
        '
        Me.cat_lb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cat_lb.FormattingEnabled = True
        Me.cat_lb.ItemHeight = 16
        Me.cat_lb.Location = New System.Drawing.Point(6, 24)
        Me.cat_lb.Name = "cat_lb"
        Me.cat_lb.Size = New System.Drawing.Size(183, 212)
        Me.cat_lb.TabIndex = 43
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(3, -8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(222, 32)
        Me.Label19.TabIndex = 42
        Me.Label19.Text = "Category (text and map colour)"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.LavenderBlush
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.type_lab)
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Controls.Add(Me.Button9)
        Me.Panel5.Controls.Add(Me.Button10)
        Me.Panel5.Controls.Add(Me.Button11)
        Me.Panel5.Controls.Add(Me.Button12)
        Me.Panel5.Controls.Add(Me.Button13)
        Me.Panel5.Controls.Add(Me.type_lb)
        Me.Panel5.Controls.Add(Me.Label11)
        Me.Panel5.Location = New System.Drawing.Point(364, 195)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(340, 249)
        Me.Panel5.TabIndex = 53
        '
        'type_lab
        '
        Me.type_lab.AutoEllipsis = True
        Me.type_lab.BackColor = System.Drawing.Color.White
        Me.type_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.type_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_lab.Location = New System.Drawing.Point(195, 51)
        Me.type_lab.Name = "type_lab"
        Me.type_lab.Size = New System.Drawing.Size(134, 24)
        Me.type_lab.TabIndex = 64
        Me.type_lab.Text = "Tag"
        Me.type_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(317, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 22)
        Me.Label9.TabIndex = 56
        Me.Label9.Text = "?"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(195, 185)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(129, 25)
        Me.Button9.TabIndex = 54
        Me.Button9.Text = "Clear All"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(294, 154)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(30, 25)
        Me.Button10.TabIndex = 53
        Me.Button10.Text = "+"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(195, 154)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(30, 25)
        Me.Button11.TabIndex = 52
        Me.Button11.Text = "X"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(262, 154)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(30, 25)
        Me.Button12.TabIndex = 51
        Me.Button12.Text = "Dn"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(228, 154)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(30, 25)
        Me.Button13.TabIndex = 50
        Me.Button13.Text = "Up"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'type_lb
        '
        Me.type_lb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.type_lb.FormattingEnabled = True
        Me.type_lb.ItemHeight = 16
        Me.type_lb.Location = New System.Drawing.Point(6, 24)
        Me.type_lb.Name = "type_lb"
        Me.type_lb.Size = New System.Drawing.Size(183, 212)
        Me.type_lb.TabIndex = 43
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(3, -8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 32)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "Type"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'field_options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(822, 451)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Panel4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "field_options"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Field Settings"
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ec_hgt_LL As System.Windows.Forms.Label
    Friend WithEvents ec_chgt_LL As System.Windows.Forms.Label
    Friend WithEvents ec_uhgt_LL As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ec_hgt_UL As System.Windows.Forms.Label
    Friend WithEvents ec_chgt_UL As System.Windows.Forms.Label
    Friend WithEvents ec_uhgt_UL As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ec_can_uL As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ec_can_LL As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ec_can_na As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cat_lb As System.Windows.Forms.ListBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents type_lb As System.Windows.Forms.ListBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents nsg_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cci_lab As System.Windows.Forms.Label
    Friend WithEvents col_lab As System.Windows.Forms.Label
    Friend WithEvents cat_lab As System.Windows.Forms.Label
    Friend WithEvents type_lab As System.Windows.Forms.Label
End Class
End Namespace
