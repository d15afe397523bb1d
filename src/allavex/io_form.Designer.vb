Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class io_form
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.io_7_but = New System.Windows.Forms.Button()
        Me.io_707_but = New System.Windows.Forms.Button()
        Me.io_8_but = New System.Windows.Forms.Button()
        Me.io_108_but = New System.Windows.Forms.Button()
        Me.io_38_but = New System.Windows.Forms.Button()
        Me.io_39_but = New System.Windows.Forms.Button()
        Me.io_9_but = New System.Windows.Forms.Button()
        Me.io_30_but = New System.Windows.Forms.Button()
        Me.io_96_but = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.io_4_but = New System.Windows.Forms.Button()
        Me.io_5_but = New System.Windows.Forms.Button()
        Me.io_300_but = New System.Windows.Forms.Button()
        Me.io_900_but = New System.Windows.Forms.Button()
        Me.io_97_but = New System.Windows.Forms.Button()
        Me.io_2003_but = New System.Windows.Forms.Button()
        Me.io_3013_but = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.io_2011_but = New System.Windows.Forms.Button()
        Me.io_115_but = New System.Windows.Forms.Button()
        Me.io_116_but = New System.Windows.Forms.Button()
        Me.io_117_but = New System.Windows.Forms.Button()
        Me.io_2001_but = New System.Windows.Forms.Button()
        Me.io_2009_but = New System.Windows.Forms.Button()
        Me.io_2002_but = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.io_40_but = New System.Windows.Forms.Button()
        Me.io_41_but = New System.Windows.Forms.Button()
        Me.io_42_but = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.recent_lb = New System.Windows.Forms.ListBox()
        Me.io_44_but = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.io_7_but)
        Me.GroupBox1.Controls.Add(Me.io_707_but)
        Me.GroupBox1.Controls.Add(Me.io_8_but)
        Me.GroupBox1.Controls.Add(Me.io_108_but)
        Me.GroupBox1.Controls.Add(Me.io_38_but)
        Me.GroupBox1.Controls.Add(Me.io_39_but)
        Me.GroupBox1.Controls.Add(Me.io_9_but)
        Me.GroupBox1.Controls.Add(Me.io_30_but)
        Me.GroupBox1.Controls.Add(Me.io_96_but)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(210, 298)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Database"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.io_4_but)
        Me.GroupBox2.Controls.Add(Me.io_5_but)
        Me.GroupBox2.Controls.Add(Me.io_300_but)
        Me.GroupBox2.Controls.Add(Me.io_900_but)
        Me.GroupBox2.Controls.Add(Me.io_97_but)
        Me.GroupBox2.Controls.Add(Me.io_2003_but)
        Me.GroupBox2.Controls.Add(Me.io_3013_but)
        Me.GroupBox2.Location = New System.Drawing.Point(232, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(210, 238)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Import / Export"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.io_2011_but)
        Me.GroupBox3.Controls.Add(Me.io_115_but)
        Me.GroupBox3.Controls.Add(Me.io_116_but)
        Me.GroupBox3.Controls.Add(Me.io_117_but)
        Me.GroupBox3.Controls.Add(Me.io_2001_but)
        Me.GroupBox3.Controls.Add(Me.io_2009_but)
        Me.GroupBox3.Controls.Add(Me.io_2002_but)
        Me.GroupBox3.Location = New System.Drawing.Point(452, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(210, 238)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Map / Image"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.io_40_but)
        Me.GroupBox4.Controls.Add(Me.io_41_but)
        Me.GroupBox4.Controls.Add(Me.io_42_but)
        Me.GroupBox4.Location = New System.Drawing.Point(452, 290)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(210, 118)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Backups"
        '
        'io_7_but
        '
        Me.io_7_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_7_but.Location = New System.Drawing.Point(10, 22)
        Me.io_7_but.Name = "io_7_but"
        Me.io_7_but.Size = New System.Drawing.Size(190, 28)
        Me.io_7_but.TabIndex = 0
        Me.io_7_but.Tag = "7"
        Me.io_7_but.Text = "New Database"
        Me.io_7_but.UseVisualStyleBackColor = True
        '
        'io_707_but
        '
        Me.io_707_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_707_but.Location = New System.Drawing.Point(10, 52)
        Me.io_707_but.Name = "io_707_but"
        Me.io_707_but.Size = New System.Drawing.Size(190, 28)
        Me.io_707_but.TabIndex = 1
        Me.io_707_but.Tag = "707"
        Me.io_707_but.Text = "New Database and Map"
        Me.io_707_but.UseVisualStyleBackColor = True
        '
        'io_8_but
        '
        Me.io_8_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_8_but.Location = New System.Drawing.Point(10, 82)
        Me.io_8_but.Name = "io_8_but"
        Me.io_8_but.Size = New System.Drawing.Size(190, 28)
        Me.io_8_but.TabIndex = 2
        Me.io_8_but.Tag = "8"
        Me.io_8_but.Text = "Open Database"
        Me.io_8_but.UseVisualStyleBackColor = True
        '
        'io_108_but
        '
        Me.io_108_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_108_but.Location = New System.Drawing.Point(10, 112)
        Me.io_108_but.Name = "io_108_but"
        Me.io_108_but.Size = New System.Drawing.Size(190, 28)
        Me.io_108_but.TabIndex = 3
        Me.io_108_but.Tag = "108"
        Me.io_108_but.Text = "Open Database without Map"
        Me.io_108_but.UseVisualStyleBackColor = True
        '
        'io_38_but
        '
        Me.io_38_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_38_but.Location = New System.Drawing.Point(10, 142)
        Me.io_38_but.Name = "io_38_but"
        Me.io_38_but.Size = New System.Drawing.Size(190, 28)
        Me.io_38_but.TabIndex = 4
        Me.io_38_but.Tag = "38"
        Me.io_38_but.Text = "Open Database Data Only"
        Me.io_38_but.UseVisualStyleBackColor = True
        '
        'io_39_but
        '
        Me.io_39_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_39_but.Location = New System.Drawing.Point(10, 172)
        Me.io_39_but.Name = "io_39_but"
        Me.io_39_but.Size = New System.Drawing.Size(190, 28)
        Me.io_39_but.TabIndex = 5
        Me.io_39_but.Tag = "39"
        Me.io_39_but.Text = "Load Template from Database"
        Me.io_39_but.UseVisualStyleBackColor = True
        '
        'io_9_but
        '
        Me.io_9_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_9_but.Location = New System.Drawing.Point(10, 202)
        Me.io_9_but.Name = "io_9_but"
        Me.io_9_but.Size = New System.Drawing.Size(190, 28)
        Me.io_9_but.TabIndex = 6
        Me.io_9_but.Tag = "9"
        Me.io_9_but.Text = "Save Database"
        Me.io_9_but.UseVisualStyleBackColor = True
        '
        'io_30_but
        '
        Me.io_30_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_30_but.Location = New System.Drawing.Point(10, 232)
        Me.io_30_but.Name = "io_30_but"
        Me.io_30_but.Size = New System.Drawing.Size(190, 28)
        Me.io_30_but.TabIndex = 7
        Me.io_30_but.Tag = "30"
        Me.io_30_but.Text = "Open Demonstration File"
        Me.io_30_but.UseVisualStyleBackColor = True
        '
        'io_96_but
        '
        Me.io_96_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_96_but.Location = New System.Drawing.Point(10, 262)
        Me.io_96_but.Name = "io_96_but"
        Me.io_96_but.Size = New System.Drawing.Size(190, 28)
        Me.io_96_but.TabIndex = 8
        Me.io_96_but.Tag = "96"
        Me.io_96_but.Text = "Reset Field Template"
        Me.io_96_but.UseVisualStyleBackColor = True
        '
        'io_4_but
        '
        Me.io_4_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_4_but.Location = New System.Drawing.Point(10, 22)
        Me.io_4_but.Name = "io_4_but"
        Me.io_4_but.Size = New System.Drawing.Size(190, 28)
        Me.io_4_but.TabIndex = 0
        Me.io_4_but.Tag = "4"
        Me.io_4_but.Text = "Import ArborCAD File"
        Me.io_4_but.UseVisualStyleBackColor = True
        '
        'io_5_but
        '
        Me.io_5_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_5_but.Location = New System.Drawing.Point(10, 52)
        Me.io_5_but.Name = "io_5_but"
        Me.io_5_but.Size = New System.Drawing.Size(190, 28)
        Me.io_5_but.TabIndex = 1
        Me.io_5_but.Tag = "5"
        Me.io_5_but.Text = "Import Text File"
        Me.io_5_but.UseVisualStyleBackColor = True
        '
        'io_300_but
        '
        Me.io_300_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_300_but.Location = New System.Drawing.Point(10, 82)
        Me.io_300_but.Name = "io_300_but"
        Me.io_300_but.Size = New System.Drawing.Size(190, 28)
        Me.io_300_but.TabIndex = 2
        Me.io_300_but.Tag = "300"
        Me.io_300_but.Text = "Import AxciScape File"
        Me.io_300_but.UseVisualStyleBackColor = True
        '
        'io_900_but
        '
        Me.io_900_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_900_but.Location = New System.Drawing.Point(10, 112)
        Me.io_900_but.Name = "io_900_but"
        Me.io_900_but.Size = New System.Drawing.Size(190, 28)
        Me.io_900_but.TabIndex = 3
        Me.io_900_but.Tag = "900"
        Me.io_900_but.Text = "Import Original AllaVexow File"
        Me.io_900_but.UseVisualStyleBackColor = True
        '
        'io_97_but
        '
        Me.io_97_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_97_but.Location = New System.Drawing.Point(10, 142)
        Me.io_97_but.Name = "io_97_but"
        Me.io_97_but.Size = New System.Drawing.Size(190, 28)
        Me.io_97_but.TabIndex = 4
        Me.io_97_but.Tag = "97"
        Me.io_97_but.Text = "Export Text"
        Me.io_97_but.UseVisualStyleBackColor = True
        '
        'io_2003_but
        '
        Me.io_2003_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_2003_but.Location = New System.Drawing.Point(10, 172)
        Me.io_2003_but.Name = "io_2003_but"
        Me.io_2003_but.Size = New System.Drawing.Size(190, 28)
        Me.io_2003_but.TabIndex = 5
        Me.io_2003_but.Tag = "2003"
        Me.io_2003_but.Text = "CAD Export"
        Me.io_2003_but.UseVisualStyleBackColor = True
        '
        'io_3013_but
        '
        Me.io_3013_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_3013_but.Location = New System.Drawing.Point(10, 202)
        Me.io_3013_but.Name = "io_3013_but"
        Me.io_3013_but.Size = New System.Drawing.Size(190, 28)
        Me.io_3013_but.TabIndex = 6
        Me.io_3013_but.Tag = "3013"
        Me.io_3013_but.Text = "Make AVI Animation"
        Me.io_3013_but.UseVisualStyleBackColor = True
        '
        'io_2011_but
        '
        Me.io_2011_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_2011_but.Location = New System.Drawing.Point(10, 22)
        Me.io_2011_but.Name = "io_2011_but"
        Me.io_2011_but.Size = New System.Drawing.Size(190, 28)
        Me.io_2011_but.TabIndex = 0
        Me.io_2011_but.Tag = "2011"
        Me.io_2011_but.Text = "Map Import Window"
        Me.io_2011_but.UseVisualStyleBackColor = True
        '
        'io_115_but
        '
        Me.io_115_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_115_but.Location = New System.Drawing.Point(10, 52)
        Me.io_115_but.Name = "io_115_but"
        Me.io_115_but.Size = New System.Drawing.Size(190, 28)
        Me.io_115_but.TabIndex = 1
        Me.io_115_but.Tag = "115"
        Me.io_115_but.Text = "Load Map"
        Me.io_115_but.UseVisualStyleBackColor = True
        '
        'io_116_but
        '
        Me.io_116_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_116_but.Location = New System.Drawing.Point(10, 82)
        Me.io_116_but.Name = "io_116_but"
        Me.io_116_but.Size = New System.Drawing.Size(190, 28)
        Me.io_116_but.TabIndex = 2
        Me.io_116_but.Tag = "116"
        Me.io_116_but.Text = "Save Map"
        Me.io_116_but.UseVisualStyleBackColor = True
        '
        'io_117_but
        '
        Me.io_117_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_117_but.Location = New System.Drawing.Point(10, 112)
        Me.io_117_but.Name = "io_117_but"
        Me.io_117_but.Size = New System.Drawing.Size(190, 28)
        Me.io_117_but.TabIndex = 3
        Me.io_117_but.Tag = "117"
        Me.io_117_but.Text = "Delete Map"
        Me.io_117_but.UseVisualStyleBackColor = True
        '
        'io_2001_but
        '
        Me.io_2001_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_2001_but.Location = New System.Drawing.Point(10, 142)
        Me.io_2001_but.Name = "io_2001_but"
        Me.io_2001_but.Size = New System.Drawing.Size(190, 28)
        Me.io_2001_but.TabIndex = 4
        Me.io_2001_but.Tag = "2001"
        Me.io_2001_but.Text = "Load Image"
        Me.io_2001_but.UseVisualStyleBackColor = True
        '
        'io_2009_but
        '
        Me.io_2009_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_2009_but.Location = New System.Drawing.Point(10, 172)
        Me.io_2009_but.Name = "io_2009_but"
        Me.io_2009_but.Size = New System.Drawing.Size(190, 28)
        Me.io_2009_but.TabIndex = 5
        Me.io_2009_but.Tag = "2009"
        Me.io_2009_but.Text = "Paste Image"
        Me.io_2009_but.UseVisualStyleBackColor = True
        '
        'io_2002_but
        '
        Me.io_2002_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_2002_but.Location = New System.Drawing.Point(10, 202)
        Me.io_2002_but.Name = "io_2002_but"
        Me.io_2002_but.Size = New System.Drawing.Size(190, 28)
        Me.io_2002_but.TabIndex = 6
        Me.io_2002_but.Tag = "2002"
        Me.io_2002_but.Text = "Remove Image"
        Me.io_2002_but.UseVisualStyleBackColor = True
        '
        'io_40_but
        '
        Me.io_40_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_40_but.Location = New System.Drawing.Point(10, 22)
        Me.io_40_but.Name = "io_40_but"
        Me.io_40_but.Size = New System.Drawing.Size(190, 28)
        Me.io_40_but.TabIndex = 0
        Me.io_40_but.Tag = "40"
        Me.io_40_but.Text = "Backup 1 (latest)"
        Me.io_40_but.UseVisualStyleBackColor = True
        '
        'io_41_but
        '
        Me.io_41_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_41_but.Location = New System.Drawing.Point(10, 52)
        Me.io_41_but.Name = "io_41_but"
        Me.io_41_but.Size = New System.Drawing.Size(190, 28)
        Me.io_41_but.TabIndex = 1
        Me.io_41_but.Tag = "41"
        Me.io_41_but.Text = "Backup 2"
        Me.io_41_but.UseVisualStyleBackColor = True
        '
        'io_42_but
        '
        Me.io_42_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_42_but.Location = New System.Drawing.Point(10, 82)
        Me.io_42_but.Name = "io_42_but"
        Me.io_42_but.Size = New System.Drawing.Size(190, 28)
        Me.io_42_but.TabIndex = 2
        Me.io_42_but.Tag = "42"
        Me.io_42_but.Text = "Backup 3"
        Me.io_42_but.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 318)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Recent Files:"
        '
        'recent_lb
        '
        Me.recent_lb.FormattingEnabled = True
        Me.recent_lb.HorizontalScrollbar = True
        Me.recent_lb.Location = New System.Drawing.Point(12, 338)
        Me.recent_lb.Name = "recent_lb"
        Me.recent_lb.Size = New System.Drawing.Size(430, 95)
        Me.recent_lb.TabIndex = 5
        '
        'io_44_but
        '
        Me.io_44_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.io_44_but.Location = New System.Drawing.Point(12, 440)
        Me.io_44_but.Name = "io_44_but"
        Me.io_44_but.Size = New System.Drawing.Size(190, 28)
        Me.io_44_but.TabIndex = 6
        Me.io_44_but.Text = "Open Recent File"
        Me.io_44_but.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(462, 440)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(190, 28)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'io_form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(674, 482)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.io_44_but)
        Me.Controls.Add(Me.recent_lb)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "io_form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Input / Output"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents io_7_but As System.Windows.Forms.Button
    Friend WithEvents io_707_but As System.Windows.Forms.Button
    Friend WithEvents io_8_but As System.Windows.Forms.Button
    Friend WithEvents io_108_but As System.Windows.Forms.Button
    Friend WithEvents io_38_but As System.Windows.Forms.Button
    Friend WithEvents io_39_but As System.Windows.Forms.Button
    Friend WithEvents io_9_but As System.Windows.Forms.Button
    Friend WithEvents io_30_but As System.Windows.Forms.Button
    Friend WithEvents io_96_but As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents io_4_but As System.Windows.Forms.Button
    Friend WithEvents io_5_but As System.Windows.Forms.Button
    Friend WithEvents io_300_but As System.Windows.Forms.Button
    Friend WithEvents io_900_but As System.Windows.Forms.Button
    Friend WithEvents io_97_but As System.Windows.Forms.Button
    Friend WithEvents io_2003_but As System.Windows.Forms.Button
    Friend WithEvents io_3013_but As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents io_2011_but As System.Windows.Forms.Button
    Friend WithEvents io_115_but As System.Windows.Forms.Button
    Friend WithEvents io_116_but As System.Windows.Forms.Button
    Friend WithEvents io_117_but As System.Windows.Forms.Button
    Friend WithEvents io_2001_but As System.Windows.Forms.Button
    Friend WithEvents io_2009_but As System.Windows.Forms.Button
    Friend WithEvents io_2002_but As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents io_40_but As System.Windows.Forms.Button
    Friend WithEvents io_41_but As System.Windows.Forms.Button
    Friend WithEvents io_42_but As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents recent_lb As System.Windows.Forms.ListBox
    Friend WithEvents io_44_but As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
End Namespace
