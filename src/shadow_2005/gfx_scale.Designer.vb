Namespace shadow_2005
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class gfx_scale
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
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents pick_but As System.Windows.Forms.Button
    Friend WithEvents pp_lab As System.Windows.Forms.Label
    Friend WithEvents gfx_mess As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mm_com As System.Windows.Forms.TextBox
    Friend WithEvents ok_but As System.Windows.Forms.Button

    'Wymagane przez Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'UWAGA: następująca procedura jest wymagana przez Projektanta Windows Form
    'Możesz to modyfikować, używając Projektanta Windows Form. 
    'Nie należy modyfikować za pomocą edytora kodu.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(gfx_scale))
        Me.gfx_mess = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.ok_but = New System.Windows.Forms.Button
        Me.pick_but = New System.Windows.Forms.Button
        Me.pp_lab = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.mm_com = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'gfx_mess
        '
        Me.gfx_mess.BackColor = System.Drawing.Color.Transparent
        Me.gfx_mess.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gfx_mess.Location = New System.Drawing.Point(12, 136)
        Me.gfx_mess.Name = "gfx_mess"
        Me.gfx_mess.Size = New System.Drawing.Size(268, 48)
        Me.gfx_mess.TabIndex = 0
        Me.gfx_mess.Text = "Label1"
        Me.gfx_mess.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 204)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(92, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Cancel"
        '
        'ok_but
        '
        Me.ok_but.Location = New System.Drawing.Point(180, 204)
        Me.ok_but.Name = "ok_but"
        Me.ok_but.Size = New System.Drawing.Size(96, 24)
        Me.ok_but.TabIndex = 4
        Me.ok_but.Text = "OK"
        '
        'pick_but
        '
        Me.pick_but.Location = New System.Drawing.Point(192, 64)
        Me.pick_but.Name = "pick_but"
        Me.pick_but.Size = New System.Drawing.Size(76, 20)
        Me.pick_but.TabIndex = 1
        Me.pick_but.Text = "Pick"
        '
        'pp_lab
        '
        Me.pp_lab.BackColor = System.Drawing.Color.White
        Me.pp_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pp_lab.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pp_lab.Location = New System.Drawing.Point(112, 64)
        Me.pp_lab.Name = "pp_lab"
        Me.pp_lab.Size = New System.Drawing.Size(64, 20)
        Me.pp_lab.TabIndex = 6
        Me.pp_lab.Text = "Label2"
        Me.pp_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Distance in Pixels:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Distance in Meters:"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(264, 36)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Set Scale For Graphics"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mm_com
        '
        Me.mm_com.Location = New System.Drawing.Point(112, 96)
        Me.mm_com.MaxLength = 12
        Me.mm_com.Name = "mm_com"
        Me.mm_com.Size = New System.Drawing.Size(64, 20)
        Me.mm_com.TabIndex = 2
        Me.mm_com.Text = "TextBox1"
        Me.mm_com.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gfx_scale
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(286, 238)
        Me.ControlBox = False
        Me.Controls.Add(Me.mm_com)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pp_lab)
        Me.Controls.Add(Me.pick_but)
        Me.Controls.Add(Me.ok_but)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.gfx_mess)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "gfx_scale"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Synchronise Graphics"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
