Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class edittree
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
        Me.pana = New System.Windows.Forms.Panel()
        Me.epb = New System.Windows.Forms.PictureBox()
        Me.okbut = New System.Windows.Forms.Button()
        Me.canbut = New System.Windows.Forms.Button()
        Me.pana.SuspendLayout()
        CType(Me.epb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pana
        '
        Me.pana.AutoScroll = True
        Me.pana.BackColor = System.Drawing.Color.White
        Me.pana.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pana.Controls.Add(Me.epb)
        Me.pana.Location = New System.Drawing.Point(12, 12)
        Me.pana.Name = "pana"
        Me.pana.Size = New System.Drawing.Size(520, 460)
        Me.pana.TabIndex = 0
        '
        'epb
        '
        Me.epb.Location = New System.Drawing.Point(0, 0)
        Me.epb.Name = "epb"
        Me.epb.Size = New System.Drawing.Size(500, 400)
        Me.epb.TabIndex = 0
        Me.epb.TabStop = False
        '
        'okbut
        '
        Me.okbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.okbut.Location = New System.Drawing.Point(306, 482)
        Me.okbut.Name = "okbut"
        Me.okbut.Size = New System.Drawing.Size(110, 32)
        Me.okbut.TabIndex = 1
        Me.okbut.Text = "OK"
        Me.okbut.UseVisualStyleBackColor = True
        '
        'canbut
        '
        Me.canbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.canbut.Location = New System.Drawing.Point(422, 482)
        Me.canbut.Name = "canbut"
        Me.canbut.Size = New System.Drawing.Size(110, 32)
        Me.canbut.TabIndex = 2
        Me.canbut.Text = "Cancel"
        Me.canbut.UseVisualStyleBackColor = True
        '
        'edittree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.canbut
        Me.ClientSize = New System.Drawing.Size(544, 526)
        Me.Controls.Add(Me.canbut)
        Me.Controls.Add(Me.okbut)
        Me.Controls.Add(Me.pana)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "edittree"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Record"
        Me.pana.ResumeLayout(False)
        CType(Me.epb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pana As System.Windows.Forms.Panel
    Friend WithEvents epb As System.Windows.Forms.PictureBox
    Friend WithEvents okbut As System.Windows.Forms.Button
    Friend WithEvents canbut As System.Windows.Forms.Button
End Class
End Namespace
