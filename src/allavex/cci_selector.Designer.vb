Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cci_selector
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cci_tb = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dsc_lab = New System.Windows.Forms.Label()
        Me.okbut = New System.Windows.Forms.Button()
        Me.canbut = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(185, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "CAD Colour Index (1-255):"
        '
        'cci_tb
        '
        Me.cci_tb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cci_tb.Location = New System.Drawing.Point(220, 20)
        Me.cci_tb.MaxLength = 3
        Me.cci_tb.Name = "cci_tb"
        Me.cci_tb.Size = New System.Drawing.Size(80, 24)
        Me.cci_tb.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(20, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Display Colour:"
        '
        'dsc_lab
        '
        Me.dsc_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dsc_lab.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dsc_lab.Location = New System.Drawing.Point(220, 58)
        Me.dsc_lab.Name = "dsc_lab"
        Me.dsc_lab.Size = New System.Drawing.Size(80, 28)
        Me.dsc_lab.TabIndex = 3
        '
        'okbut
        '
        Me.okbut.Location = New System.Drawing.Point(100, 108)
        Me.okbut.Name = "okbut"
        Me.okbut.Size = New System.Drawing.Size(90, 30)
        Me.okbut.TabIndex = 4
        Me.okbut.Text = "OK"
        Me.okbut.UseVisualStyleBackColor = True
        '
        'canbut
        '
        Me.canbut.Location = New System.Drawing.Point(210, 108)
        Me.canbut.Name = "canbut"
        Me.canbut.Size = New System.Drawing.Size(90, 30)
        Me.canbut.TabIndex = 5
        Me.canbut.Text = "Cancel"
        Me.canbut.UseVisualStyleBackColor = True
        '
        'cci_selector
        '
        Me.AcceptButton = Me.okbut
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.canbut
        Me.ClientSize = New System.Drawing.Size(330, 156)
        Me.Controls.Add(Me.canbut)
        Me.Controls.Add(Me.okbut)
        Me.Controls.Add(Me.dsc_lab)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cci_tb)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "cci_selector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CAD Colour Index"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cci_tb As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dsc_lab As System.Windows.Forms.Label
    Friend WithEvents okbut As System.Windows.Forms.Button
    Friend WithEvents canbut As System.Windows.Forms.Button
End Class
End Namespace
