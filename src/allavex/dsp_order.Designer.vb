Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dsp_order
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
        Me.sdo_lb = New System.Windows.Forms.ListBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.okbut = New System.Windows.Forms.Button()
        Me.canbut = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'sdo_lb
        '
        Me.sdo_lb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sdo_lb.FormattingEnabled = True
        Me.sdo_lb.ItemHeight = 18
        Me.sdo_lb.Location = New System.Drawing.Point(12, 12)
        Me.sdo_lb.Name = "sdo_lb"
        Me.sdo_lb.Size = New System.Drawing.Size(250, 328)
        Me.sdo_lb.TabIndex = 0
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(276, 12)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 30)
        Me.Button4.TabIndex = 1
        Me.Button4.Text = "Move Up"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(276, 48)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(100, 30)
        Me.Button5.TabIndex = 2
        Me.Button5.Text = "Move Down"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'okbut
        '
        Me.okbut.Location = New System.Drawing.Point(276, 274)
        Me.okbut.Name = "okbut"
        Me.okbut.Size = New System.Drawing.Size(100, 30)
        Me.okbut.TabIndex = 3
        Me.okbut.Text = "OK"
        Me.okbut.UseVisualStyleBackColor = True
        '
        'canbut
        '
        Me.canbut.Location = New System.Drawing.Point(276, 310)
        Me.canbut.Name = "canbut"
        Me.canbut.Size = New System.Drawing.Size(100, 30)
        Me.canbut.TabIndex = 4
        Me.canbut.Text = "Cancel"
        Me.canbut.UseVisualStyleBackColor = True
        '
        'dsp_order
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 354)
        Me.Controls.Add(Me.canbut)
        Me.Controls.Add(Me.okbut)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.sdo_lb)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "dsp_order"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Set Field Order"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sdo_lb As System.Windows.Forms.ListBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents okbut As System.Windows.Forms.Button
    Friend WithEvents canbut As System.Windows.Forms.Button
End Class
End Namespace
