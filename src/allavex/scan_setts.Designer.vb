Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class scan_setts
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
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.gridt_col_lab = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.gridl_col_lab = New System.Windows.Forms.Label()
        Me.keyl_col_lab = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.keyt_col_lab = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ss_but = New System.Windows.Forms.Button()
        Me.cd = New System.Windows.Forms.ColorDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ana_100_cbl = New System.Windows.Forms.Label()
        Me.atrg = New System.Windows.Forms.Label()
        Me.ana_75_cbl = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ana_25_cbl = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ana_50_cbl = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ana_high_cbl = New System.Windows.Forms.Label()
        Me.range_high_lab = New System.Windows.Forms.Label()
        Me.ana_low_cbl = New System.Windows.Forms.Label()
        Me.range_low_lab = New System.Windows.Forms.Label()
        Me.ana_r1_cbl = New System.Windows.Forms.Label()
        Me.range_1_lab = New System.Windows.Forms.Label()
        Me.ana_r2_cbl = New System.Windows.Forms.Label()
        Me.range_2_lab = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ana_tit_tb = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ana_tit2_tb = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.range_1_nb = New System.Windows.Forms.NumericUpDown()
        Me.range_2_nb = New System.Windows.Forms.NumericUpDown()
        Me.range_3_nb = New System.Windows.Forms.NumericUpDown()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.ana_0_cbl = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel11.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.range_1_nb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.range_2_nb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.range_3_nb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.Honeydew
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.gridt_col_lab)
        Me.Panel11.Controls.Add(Me.Label21)
        Me.Panel11.Controls.Add(Me.gridl_col_lab)
        Me.Panel11.Controls.Add(Me.keyl_col_lab)
        Me.Panel11.Controls.Add(Me.Label20)
        Me.Panel11.Controls.Add(Me.keyt_col_lab)
        Me.Panel11.Controls.Add(Me.Label8)
        Me.Panel11.Controls.Add(Me.Label3)
        Me.Panel11.Controls.Add(Me.Label19)
        Me.Panel11.Location = New System.Drawing.Point(8, 64)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(139, 159)
        Me.Panel11.TabIndex = 10
        '
        'gridt_col_lab
        '
        Me.gridt_col_lab.BackColor = System.Drawing.Color.Green
        Me.gridt_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridt_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridt_col_lab.Location = New System.Drawing.Point(75, 96)
        Me.gridt_col_lab.Name = "gridt_col_lab"
        Me.gridt_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.gridt_col_lab.TabIndex = 6
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.DimGray
        Me.Label21.Location = New System.Drawing.Point(3, 3)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(87, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Key/Grid Colours"
        '
        'gridl_col_lab
        '
        Me.gridl_col_lab.BackColor = System.Drawing.Color.Green
        Me.gridl_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridl_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridl_col_lab.Location = New System.Drawing.Point(75, 121)
        Me.gridl_col_lab.Name = "gridl_col_lab"
        Me.gridl_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.gridl_col_lab.TabIndex = 10
        '
        'keyl_col_lab
        '
        Me.keyl_col_lab.BackColor = System.Drawing.Color.Green
        Me.keyl_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.keyl_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.keyl_col_lab.Location = New System.Drawing.Point(75, 52)
        Me.keyl_col_lab.Name = "keyl_col_lab"
        Me.keyl_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.keyl_col_lab.TabIndex = 12
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(7, 98)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(56, 15)
        Me.Label20.TabIndex = 5
        Me.Label20.Text = "Grid Text"
        '
        'keyt_col_lab
        '
        Me.keyt_col_lab.BackColor = System.Drawing.Color.Green
        Me.keyt_col_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.keyt_col_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.keyt_col_lab.Location = New System.Drawing.Point(75, 27)
        Me.keyt_col_lab.Name = "keyt_col_lab"
        Me.keyt_col_lab.Size = New System.Drawing.Size(55, 20)
        Me.keyt_col_lab.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(7, 122)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 15)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Grid Lines"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(4, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 15)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Key Lines"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(4, 29)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(53, 15)
        Me.Label19.TabIndex = 7
        Me.Label19.Text = "Key Text"
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(8, 234)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(82, 31)
        Me.Button3.TabIndex = 12
        Me.Button3.Text = "Cancel"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ss_but
        '
        Me.ss_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ss_but.Location = New System.Drawing.Point(609, 234)
        Me.ss_but.Name = "ss_but"
        Me.ss_but.Size = New System.Drawing.Size(92, 31)
        Me.ss_but.TabIndex = 11
        Me.ss_but.Text = "OK"
        Me.ss_but.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Honeydew
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ana_0_cbl)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.ana_100_cbl)
        Me.Panel1.Controls.Add(Me.atrg)
        Me.Panel1.Controls.Add(Me.ana_75_cbl)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.ana_25_cbl)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.ana_50_cbl)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(153, 64)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(188, 159)
        Me.Panel1.TabIndex = 13
        '
        'ana_100_cbl
        '
        Me.ana_100_cbl.BackColor = System.Drawing.Color.Green
        Me.ana_100_cbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ana_100_cbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ana_100_cbl.Location = New System.Drawing.Point(93, 130)
        Me.ana_100_cbl.Name = "ana_100_cbl"
        Me.ana_100_cbl.Size = New System.Drawing.Size(55, 20)
        Me.ana_100_cbl.TabIndex = 12
        '
        'atrg
        '
        Me.atrg.AutoSize = True
        Me.atrg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.atrg.Location = New System.Drawing.Point(27, 131)
        Me.atrg.Name = "atrg"
        Me.atrg.Size = New System.Drawing.Size(57, 15)
        Me.atrg.TabIndex = 11
        Me.atrg.Text = "76-100%"
        '
        'ana_75_cbl
        '
        Me.ana_75_cbl.BackColor = System.Drawing.Color.Green
        Me.ana_75_cbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ana_75_cbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ana_75_cbl.Location = New System.Drawing.Point(93, 105)
        Me.ana_75_cbl.Name = "ana_75_cbl"
        Me.ana_75_cbl.Size = New System.Drawing.Size(55, 20)
        Me.ana_75_cbl.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(28, 106)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 15)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "51-75%"
        '
        'ana_25_cbl
        '
        Me.ana_25_cbl.BackColor = System.Drawing.Color.Green
        Me.ana_25_cbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ana_25_cbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ana_25_cbl.Location = New System.Drawing.Point(93, 57)
        Me.ana_25_cbl.Name = "ana_25_cbl"
        Me.ana_25_cbl.Size = New System.Drawing.Size(55, 20)
        Me.ana_25_cbl.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(28, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 15)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "1-25%"
        '
        'ana_50_cbl
        '
        Me.ana_50_cbl.BackColor = System.Drawing.Color.Green
        Me.ana_50_cbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ana_50_cbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ana_50_cbl.Location = New System.Drawing.Point(93, 81)
        Me.ana_50_cbl.Name = "ana_50_cbl"
        Me.ana_50_cbl.Size = New System.Drawing.Size(55, 20)
        Me.ana_50_cbl.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(28, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 15)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "26-50%"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        Me.Label5.Location = New System.Drawing.Point(-1, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Overlap Percentage Key colours"
        '
        'ana_high_cbl
        '
        Me.ana_high_cbl.BackColor = System.Drawing.Color.Green
        Me.ana_high_cbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ana_high_cbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ana_high_cbl.Location = New System.Drawing.Point(282, 47)
        Me.ana_high_cbl.Name = "ana_high_cbl"
        Me.ana_high_cbl.Size = New System.Drawing.Size(55, 20)
        Me.ana_high_cbl.TabIndex = 14
        '
        'range_high_lab
        '
        Me.range_high_lab.AutoSize = True
        Me.range_high_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.range_high_lab.Location = New System.Drawing.Point(196, 49)
        Me.range_high_lab.Name = "range_high_lab"
        Me.range_high_lab.Size = New System.Drawing.Size(59, 15)
        Me.range_high_lab.TabIndex = 13
        Me.range_high_lab.Text = "> 199 m2"
        '
        'ana_low_cbl
        '
        Me.ana_low_cbl.BackColor = System.Drawing.Color.Green
        Me.ana_low_cbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ana_low_cbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ana_low_cbl.Location = New System.Drawing.Point(282, 121)
        Me.ana_low_cbl.Name = "ana_low_cbl"
        Me.ana_low_cbl.Size = New System.Drawing.Size(55, 20)
        Me.ana_low_cbl.TabIndex = 12
        '
        'range_low_lab
        '
        Me.range_low_lab.AutoSize = True
        Me.range_low_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.range_low_lab.Location = New System.Drawing.Point(196, 123)
        Me.range_low_lab.Name = "range_low_lab"
        Me.range_low_lab.Size = New System.Drawing.Size(55, 15)
        Me.range_low_lab.TabIndex = 11
        Me.range_low_lab.Text = "<  50 m2"
        '
        'ana_r1_cbl
        '
        Me.ana_r1_cbl.BackColor = System.Drawing.Color.Green
        Me.ana_r1_cbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ana_r1_cbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ana_r1_cbl.Location = New System.Drawing.Point(282, 96)
        Me.ana_r1_cbl.Name = "ana_r1_cbl"
        Me.ana_r1_cbl.Size = New System.Drawing.Size(55, 20)
        Me.ana_r1_cbl.TabIndex = 10
        '
        'range_1_lab
        '
        Me.range_1_lab.AutoSize = True
        Me.range_1_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.range_1_lab.Location = New System.Drawing.Point(197, 98)
        Me.range_1_lab.Name = "range_1_lab"
        Me.range_1_lab.Size = New System.Drawing.Size(60, 15)
        Me.range_1_lab.TabIndex = 9
        Me.range_1_lab.Text = "50-74 m2"
        '
        'ana_r2_cbl
        '
        Me.ana_r2_cbl.BackColor = System.Drawing.Color.Green
        Me.ana_r2_cbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ana_r2_cbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ana_r2_cbl.Location = New System.Drawing.Point(282, 72)
        Me.ana_r2_cbl.Name = "ana_r2_cbl"
        Me.ana_r2_cbl.Size = New System.Drawing.Size(55, 20)
        Me.ana_r2_cbl.TabIndex = 6
        '
        'range_2_lab
        '
        Me.range_2_lab.AutoSize = True
        Me.range_2_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.range_2_lab.Location = New System.Drawing.Point(195, 74)
        Me.range_2_lab.Name = "range_2_lab"
        Me.range_2_lab.Size = New System.Drawing.Size(60, 15)
        Me.range_2_lab.TabIndex = 5
        Me.range_2_lab.Text = "75-99 m2"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(311, 234)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(91, 31)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Set Defaults"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ana_tit_tb
        '
        Me.ana_tit_tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ana_tit_tb.Location = New System.Drawing.Point(17, 28)
        Me.ana_tit_tb.MaxLength = 90
        Me.ana_tit_tb.Name = "ana_tit_tb"
        Me.ana_tit_tb.Size = New System.Drawing.Size(284, 22)
        Me.ana_tit_tb.TabIndex = 17
        Me.ana_tit_tb.Text = "Tree Shadow Overlap Graph"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label9.ForeColor = System.Drawing.Color.DimGray
        Me.Label9.Location = New System.Drawing.Point(16, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(91, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Overlap Title Text"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label11.ForeColor = System.Drawing.Color.DimGray
        Me.Label11.Location = New System.Drawing.Point(368, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Free Area Title Text"
        '
        'ana_tit2_tb
        '
        Me.ana_tit2_tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ana_tit2_tb.Location = New System.Drawing.Point(369, 28)
        Me.ana_tit2_tb.MaxLength = 90
        Me.ana_tit2_tb.Name = "ana_tit2_tb"
        Me.ana_tit2_tb.Size = New System.Drawing.Size(284, 22)
        Me.ana_tit2_tb.TabIndex = 19
        Me.ana_tit2_tb.Text = "Tree Shadow Overlap Graph"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Honeydew
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.ana_high_cbl)
        Me.Panel4.Controls.Add(Me.range_1_nb)
        Me.Panel4.Controls.Add(Me.range_high_lab)
        Me.Panel4.Controls.Add(Me.range_2_nb)
        Me.Panel4.Controls.Add(Me.ana_low_cbl)
        Me.Panel4.Controls.Add(Me.range_3_nb)
        Me.Panel4.Controls.Add(Me.range_low_lab)
        Me.Panel4.Controls.Add(Me.ana_r1_cbl)
        Me.Panel4.Controls.Add(Me.Label22)
        Me.Panel4.Controls.Add(Me.range_1_lab)
        Me.Panel4.Controls.Add(Me.Label24)
        Me.Panel4.Controls.Add(Me.ana_r2_cbl)
        Me.Panel4.Controls.Add(Me.Label28)
        Me.Panel4.Controls.Add(Me.range_2_lab)
        Me.Panel4.Controls.Add(Me.Label29)
        Me.Panel4.Location = New System.Drawing.Point(347, 64)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(353, 159)
        Me.Panel4.TabIndex = 21
        '
        'range_1_nb
        '
        Me.range_1_nb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.range_1_nb.Location = New System.Drawing.Point(90, 107)
        Me.range_1_nb.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.range_1_nb.Name = "range_1_nb"
        Me.range_1_nb.Size = New System.Drawing.Size(70, 21)
        Me.range_1_nb.TabIndex = 22
        Me.range_1_nb.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'range_2_nb
        '
        Me.range_2_nb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.range_2_nb.Location = New System.Drawing.Point(90, 83)
        Me.range_2_nb.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.range_2_nb.Name = "range_2_nb"
        Me.range_2_nb.Size = New System.Drawing.Size(70, 21)
        Me.range_2_nb.TabIndex = 20
        Me.range_2_nb.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'range_3_nb
        '
        Me.range_3_nb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.range_3_nb.Location = New System.Drawing.Point(90, 59)
        Me.range_3_nb.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.range_3_nb.Name = "range_3_nb"
        Me.range_3_nb.Size = New System.Drawing.Size(70, 21)
        Me.range_3_nb.TabIndex = 18
        Me.range_3_nb.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(12, 109)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(70, 15)
        Me.Label22.TabIndex = 11
        Me.Label22.Text = "Range Low"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(12, 84)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(68, 15)
        Me.Label24.TabIndex = 9
        Me.Label24.Text = "Range Mid"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(12, 60)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(73, 15)
        Me.Label28.TabIndex = 5
        Me.Label28.Text = "Range High"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.DimGray
        Me.Label29.Location = New System.Drawing.Point(3, 3)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(163, 13)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "Free Area Range Values/Colours"
        '
        'ana_0_cbl
        '
        Me.ana_0_cbl.BackColor = System.Drawing.Color.Green
        Me.ana_0_cbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ana_0_cbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ana_0_cbl.Location = New System.Drawing.Point(93, 33)
        Me.ana_0_cbl.Name = "ana_0_cbl"
        Me.ana_0_cbl.Size = New System.Drawing.Size(55, 20)
        Me.ana_0_cbl.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(27, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(25, 15)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "0%"
        '
        'scan_setts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(713, 273)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ana_tit2_tb)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ana_tit_tb)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.ss_but)
        Me.Controls.Add(Me.Panel11)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "scan_setts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Analyser Settings"
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.range_1_nb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.range_2_nb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.range_3_nb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents keyt_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents gridt_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ss_but As System.Windows.Forms.Button
    Friend WithEvents cd As System.Windows.Forms.ColorDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ana_100_cbl As System.Windows.Forms.Label
    Friend WithEvents atrg As System.Windows.Forms.Label
    Friend WithEvents ana_75_cbl As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ana_25_cbl As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ana_50_cbl As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents keyl_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gridl_col_lab As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ana_low_cbl As System.Windows.Forms.Label
    Friend WithEvents range_low_lab As System.Windows.Forms.Label
    Friend WithEvents ana_r1_cbl As System.Windows.Forms.Label
    Friend WithEvents range_1_lab As System.Windows.Forms.Label
    Friend WithEvents ana_r2_cbl As System.Windows.Forms.Label
    Friend WithEvents range_2_lab As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ana_tit_tb As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ana_high_cbl As System.Windows.Forms.Label
    Friend WithEvents range_high_lab As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ana_tit2_tb As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents range_1_nb As System.Windows.Forms.NumericUpDown
    Friend WithEvents range_2_nb As System.Windows.Forms.NumericUpDown
    Friend WithEvents range_3_nb As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ana_0_cbl As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
End Namespace
