Namespace shadow_2005
Partial Class notes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents note_tb As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(notes))
        Me.note_tb = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'note_tb
        '
        Me.note_tb.AutoSize = False
        Me.note_tb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.note_tb.Location = New System.Drawing.Point(0, 0)
        Me.note_tb.Multiline = True
        Me.note_tb.Name = "note_tb"
        Me.note_tb.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.note_tb.Size = New System.Drawing.Size(472, 150)
        Me.note_tb.TabIndex = 0
        Me.note_tb.Text = "TextBox1"
        '
        'notes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(472, 150)
        Me.Controls.Add(Me.note_tb)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "notes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "AllaVexow - Project Notes"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
