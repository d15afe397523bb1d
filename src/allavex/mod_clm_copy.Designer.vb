Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mod_clm_copy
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
        Me.Button7 = New System.Windows.Forms.Button()
        Me.fc_cb = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.desc_lab = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(430, 175)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(120, 43)
        Me.Button7.TabIndex = 22
        Me.Button7.Text = "Copy"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'fc_cb
        '
        Me.fc_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.fc_cb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fc_cb.FormattingEnabled = True
        Me.fc_cb.Location = New System.Drawing.Point(308, 94)
        Me.fc_cb.Name = "fc_cb"
        Me.fc_cb.Size = New System.Drawing.Size(165, 26)
        Me.fc_cb.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(93, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(209, 18)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Select Column Field to Modify:"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(32, 175)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 43)
        Me.Button1.TabIndex = 23
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'desc_lab
        '
        Me.desc_lab.BackColor = System.Drawing.Color.Transparent
        Me.desc_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.desc_lab.Location = New System.Drawing.Point(1, 9)
        Me.desc_lab.Name = "desc_lab"
        Me.desc_lab.Size = New System.Drawing.Size(586, 40)
        Me.desc_lab.TabIndex = 24
        Me.desc_lab.Text = "The selected column data will be copied to the selected column below"
        Me.desc_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mod_clm_copy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(588, 230)
        Me.ControlBox = False
        Me.Controls.Add(Me.desc_lab)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.fc_cb)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "mod_clm_copy"
        Me.Text = "Copy Column to Column"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents fc_cb As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents desc_lab As System.Windows.Forms.Label
End Class
End Namespace
