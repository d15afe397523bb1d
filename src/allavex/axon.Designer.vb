Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class axon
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
        Me.numbox = New System.Windows.Forms.TextBox()
        Me.okbut = New System.Windows.Forms.Button()
        Me.canbut = New System.Windows.Forms.Button()
        Me.use_mn_cb = New System.Windows.Forms.CheckBox()
        Me.main_mult_numa_pana = New System.Windows.Forms.Panel()
        Me.mn_add_but = New System.Windows.Forms.Button()
        Me.mn_del_but = New System.Windows.Forms.Button()
        Me.mnum_lb = New System.Windows.Forms.ListBox()
        Me.main_mult_numa_pana.SuspendLayout()
        Me.SuspendLayout()
        '
        'numbox
        '
        Me.numbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numbox.Location = New System.Drawing.Point(20, 20)
        Me.numbox.MaxLength = 20
        Me.numbox.Name = "numbox"
        Me.numbox.Size = New System.Drawing.Size(200, 26)
        Me.numbox.TabIndex = 0
        '
        'okbut
        '
        Me.okbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.okbut.Location = New System.Drawing.Point(236, 18)
        Me.okbut.Name = "okbut"
        Me.okbut.Size = New System.Drawing.Size(90, 30)
        Me.okbut.TabIndex = 1
        Me.okbut.Text = "OK"
        Me.okbut.UseVisualStyleBackColor = True
        '
        'canbut
        '
        Me.canbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.canbut.Location = New System.Drawing.Point(236, 56)
        Me.canbut.Name = "canbut"
        Me.canbut.Size = New System.Drawing.Size(90, 30)
        Me.canbut.TabIndex = 2
        Me.canbut.Text = "Cancel"
        Me.canbut.UseVisualStyleBackColor = True
        '
        'use_mn_cb
        '
        Me.use_mn_cb.AutoSize = True
        Me.use_mn_cb.Location = New System.Drawing.Point(20, 62)
        Me.use_mn_cb.Name = "use_mn_cb"
        Me.use_mn_cb.Size = New System.Drawing.Size(105, 17)
        Me.use_mn_cb.TabIndex = 3
        Me.use_mn_cb.Text = "Multiple Numbers"
        Me.use_mn_cb.UseVisualStyleBackColor = True
        '
        'main_mult_numa_pana
        '
        Me.main_mult_numa_pana.Controls.Add(Me.mn_del_but)
        Me.main_mult_numa_pana.Controls.Add(Me.mn_add_but)
        Me.main_mult_numa_pana.Controls.Add(Me.mnum_lb)
        Me.main_mult_numa_pana.Enabled = False
        Me.main_mult_numa_pana.Location = New System.Drawing.Point(20, 88)
        Me.main_mult_numa_pana.Name = "main_mult_numa_pana"
        Me.main_mult_numa_pana.Size = New System.Drawing.Size(306, 110)
        Me.main_mult_numa_pana.TabIndex = 4
        '
        'mn_add_but
        '
        Me.mn_add_but.Location = New System.Drawing.Point(216, 0)
        Me.mn_add_but.Name = "mn_add_but"
        Me.mn_add_but.Size = New System.Drawing.Size(90, 30)
        Me.mn_add_but.TabIndex = 1
        Me.mn_add_but.Text = "Add"
        Me.mn_add_but.UseVisualStyleBackColor = True
        '
        'mn_del_but
        '
        Me.mn_del_but.Location = New System.Drawing.Point(216, 36)
        Me.mn_del_but.Name = "mn_del_but"
        Me.mn_del_but.Size = New System.Drawing.Size(90, 30)
        Me.mn_del_but.TabIndex = 2
        Me.mn_del_but.Text = "Remove"
        Me.mn_del_but.UseVisualStyleBackColor = True
        '
        'mnum_lb
        '
        Me.mnum_lb.FormattingEnabled = True
        Me.mnum_lb.Location = New System.Drawing.Point(0, 0)
        Me.mnum_lb.Name = "mnum_lb"
        Me.mnum_lb.Size = New System.Drawing.Size(200, 108)
        Me.mnum_lb.TabIndex = 0
        '
        'axon
        '
        Me.AcceptButton = Me.okbut
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.canbut
        Me.ClientSize = New System.Drawing.Size(346, 214)
        Me.Controls.Add(Me.main_mult_numa_pana)
        Me.Controls.Add(Me.use_mn_cb)
        Me.Controls.Add(Me.canbut)
        Me.Controls.Add(Me.okbut)
        Me.Controls.Add(Me.numbox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "axon"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enter Value"
        Me.main_mult_numa_pana.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents numbox As System.Windows.Forms.TextBox
    Friend WithEvents okbut As System.Windows.Forms.Button
    Friend WithEvents canbut As System.Windows.Forms.Button
    Friend WithEvents use_mn_cb As System.Windows.Forms.CheckBox
    Friend WithEvents main_mult_numa_pana As System.Windows.Forms.Panel
    Friend WithEvents mn_add_but As System.Windows.Forms.Button
    Friend WithEvents mn_del_but As System.Windows.Forms.Button
    Friend WithEvents mnum_lb As System.Windows.Forms.ListBox
End Class
End Namespace
