Namespace shadow_2005
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class prefs
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents head_txt As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents apf As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents au1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents au1000 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cd As System.Windows.Forms.ColorDialog
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tts_p As System.Windows.Forms.Panel
    Friend WithEvents trs_p As System.Windows.Forms.Panel
    Friend WithEvents ttso_p As System.Windows.Forms.Panel
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents grid_p As System.Windows.Forms.Panel
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents canopy_p As System.Windows.Forms.Panel
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents clock_p As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents area_p As System.Windows.Forms.Panel
    Friend WithEvents mtc_cb As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents tog_up As System.Windows.Forms.CheckBox

    ' Initialize Form
    <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(prefs))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.head_txt = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.mtc_cb = New System.Windows.Forms.CheckBox
        Me.au1000 = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.au1 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.apf = New System.Windows.Forms.NumericUpDown
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button10 = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Button9 = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.clock_p = New System.Windows.Forms.Panel
        Me.Button8 = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.canopy_p = New System.Windows.Forms.Panel
        Me.Button7 = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.grid_p = New System.Windows.Forms.Panel
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.ttso_p = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.trs_p = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.tts_p = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.area_p = New System.Windows.Forms.Panel
        Me.cd = New System.Windows.Forms.ColorDialog
        Me.tog_up = New System.Windows.Forms.CheckBox
        Me.Button11 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.apf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.tts_p.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.head_txt)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(328, 80)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Title Block"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Heading:"
        '
        'head_txt
        '
        Me.head_txt.Location = New System.Drawing.Point(96, 24)
        Me.head_txt.MaxLength = 30
        Me.head_txt.Name = "head_txt"
        Me.head_txt.Size = New System.Drawing.Size(200, 20)
        Me.head_txt.TabIndex = 0
        Me.head_txt.Text = "TextBox1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(596, 308)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 24)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "OK"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(16, 308)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(84, 24)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "Cancel"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(508, 308)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(80, 24)
        Me.Button3.TabIndex = 12
        Me.Button3.Text = "Set Default"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.mtc_cb)
        Me.GroupBox2.Controls.Add(Me.au1000)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.au1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.apf)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 124)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(328, 116)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "AutoCAD Script"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(20, 88)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(131, 13)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Plot Multiple Tree Centres:"
        Me.Label12.Visible = False
        '
        'mtc_cb
        '
        Me.mtc_cb.Location = New System.Drawing.Point(180, 88)
        Me.mtc_cb.Name = "mtc_cb"
        Me.mtc_cb.Size = New System.Drawing.Size(96, 20)
        Me.mtc_cb.TabIndex = 6
        Me.mtc_cb.Visible = False
        '
        'au1000
        '
        Me.au1000.Location = New System.Drawing.Point(240, 60)
        Me.au1000.Name = "au1000"
        Me.au1000.Size = New System.Drawing.Size(64, 20)
        Me.au1000.TabIndex = 3
        Me.au1000.Text = "1 meter"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "AutoCAD Units:"
        '
        'au1
        '
        Me.au1.Location = New System.Drawing.Point(180, 60)
        Me.au1.Name = "au1"
        Me.au1.Size = New System.Drawing.Size(52, 20)
        Me.au1.TabIndex = 2
        Me.au1.Text = "1 mm"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Adjust Plot Frequency:"
        '
        'apf
        '
        Me.apf.BackColor = System.Drawing.Color.White
        Me.apf.Location = New System.Drawing.Point(180, 28)
        Me.apf.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.apf.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.apf.Name = "apf"
        Me.apf.ReadOnly = True
        Me.apf.Size = New System.Drawing.Size(52, 20)
        Me.apf.TabIndex = 1
        Me.apf.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.apf.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button10)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Button9)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.clock_p)
        Me.GroupBox3.Controls.Add(Me.Button8)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.canopy_p)
        Me.GroupBox3.Controls.Add(Me.Button7)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.grid_p)
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.GroupBox3.Controls.Add(Me.Button5)
        Me.GroupBox3.Controls.Add(Me.Button4)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.ttso_p)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.trs_p)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.tts_p)
        Me.GroupBox3.Controls.Add(Me.area_p)
        Me.GroupBox3.Location = New System.Drawing.Point(356, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(328, 228)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Colours"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(224, 192)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(60, 20)
        Me.Button10.TabIndex = 10
        Me.Button10.Text = "Edit"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(28, 196)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Reference Area"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(224, 164)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(60, 20)
        Me.Button9.TabIndex = 9
        Me.Button9.Text = "Edit"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(28, 168)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(34, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Clock"
        '
        'clock_p
        '
        Me.clock_p.BackColor = System.Drawing.Color.Silver
        Me.clock_p.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.clock_p.Location = New System.Drawing.Point(144, 164)
        Me.clock_p.Name = "clock_p"
        Me.clock_p.Size = New System.Drawing.Size(68, 20)
        Me.clock_p.TabIndex = 17
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(224, 136)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(60, 20)
        Me.Button8.TabIndex = 8
        Me.Button8.Text = "Edit"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(28, 140)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Tree Canopy"
        '
        'canopy_p
        '
        Me.canopy_p.BackColor = System.Drawing.Color.Silver
        Me.canopy_p.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.canopy_p.Location = New System.Drawing.Point(144, 136)
        Me.canopy_p.Name = "canopy_p"
        Me.canopy_p.Size = New System.Drawing.Size(68, 20)
        Me.canopy_p.TabIndex = 14
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(224, 108)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(60, 20)
        Me.Button7.TabIndex = 7
        Me.Button7.Text = "Edit"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(28, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(26, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Grid"
        '
        'grid_p
        '
        Me.grid_p.BackColor = System.Drawing.Color.Silver
        Me.grid_p.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grid_p.Location = New System.Drawing.Point(144, 108)
        Me.grid_p.Name = "grid_p"
        Me.grid_p.Size = New System.Drawing.Size(68, 20)
        Me.grid_p.TabIndex = 11
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(224, 80)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(60, 20)
        Me.Button6.TabIndex = 6
        Me.Button6.Text = "Edit"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(224, 52)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(60, 20)
        Me.Button5.TabIndex = 5
        Me.Button5.Text = "Edit"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(224, 24)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(60, 20)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Edit"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(28, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Shadow Outline"
        '
        'ttso_p
        '
        Me.ttso_p.BackColor = System.Drawing.Color.Silver
        Me.ttso_p.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ttso_p.Location = New System.Drawing.Point(144, 80)
        Me.ttso_p.Name = "ttso_p"
        Me.ttso_p.Size = New System.Drawing.Size(68, 20)
        Me.ttso_p.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(28, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Trace Shadow Hatch"
        '
        'trs_p
        '
        Me.trs_p.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.trs_p.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.trs_p.Location = New System.Drawing.Point(144, 52)
        Me.trs_p.Name = "trs_p"
        Me.trs_p.Size = New System.Drawing.Size(68, 20)
        Me.trs_p.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "True Shadow Hatch"
        '
        'tts_p
        '
        Me.tts_p.BackColor = System.Drawing.Color.Magenta
        Me.tts_p.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tts_p.Controls.Add(Me.Label6)
        Me.tts_p.Controls.Add(Me.Panel3)
        Me.tts_p.Location = New System.Drawing.Point(144, 24)
        Me.tts_p.Name = "tts_p"
        Me.tts_p.Size = New System.Drawing.Size(68, 20)
        Me.tts_p.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(-96, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "True Tree Shadow"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Location = New System.Drawing.Point(92, -2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(68, 20)
        Me.Panel3.TabIndex = 4
        '
        'area_p
        '
        Me.area_p.BackColor = System.Drawing.Color.Silver
        Me.area_p.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.area_p.Location = New System.Drawing.Point(144, 192)
        Me.area_p.Name = "area_p"
        Me.area_p.Size = New System.Drawing.Size(68, 20)
        Me.area_p.TabIndex = 20
        '
        'tog_up
        '
        Me.tog_up.Location = New System.Drawing.Point(24, 260)
        Me.tog_up.Name = "tog_up"
        Me.tog_up.Size = New System.Drawing.Size(656, 20)
        Me.tog_up.TabIndex = 14
        Me.tog_up.Text = "Automatically check website for newer program versions and site news on each new " & _
            " session."
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(235, 308)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(135, 24)
        Me.Button11.TabIndex = 15
        Me.Button11.Text = "Clear File History"
        '
        'prefs
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(694, 344)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.tog_up)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "prefs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Arbor-Shadow Preferences"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.apf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.tts_p.ResumeLayout(False)
        Me.tts_p.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
