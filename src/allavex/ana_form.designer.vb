Namespace allavex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ana_form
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
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.func_but = New System.Windows.Forms.Label()
        Me.close_but = New System.Windows.Forms.Button()
        Me.setts_but = New System.Windows.Forms.Button()
        Me.scan_but = New System.Windows.Forms.Button()
        Me.disp_pana = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.disp_free_rb = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.disp_overlap_rb = New System.Windows.Forms.RadioButton()
        Me.ana_pb = New System.Windows.Forms.PictureBox()
        Me.aux_pana = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dump_lab = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.scan_lb = New System.Windows.Forms.CheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.cms_func = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteAreaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportOverlapFor21stMonthToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1.SuspendLayout()
        Me.disp_pana.SuspendLayout()
        CType(Me.ana_pb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.aux_pana.SuspendLayout()
        Me.cms_func.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Snow
        Me.Panel1.Controls.Add(Me.func_but)
        Me.Panel1.Controls.Add(Me.close_but)
        Me.Panel1.Controls.Add(Me.setts_but)
        Me.Panel1.Controls.Add(Me.scan_but)
        Me.Panel1.Controls.Add(Me.disp_pana)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1064, 39)
        Me.Panel1.TabIndex = 2
        '
        'func_but
        '
        Me.func_but.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.func_but.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.func_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.func_but.Location = New System.Drawing.Point(482, 6)
        Me.func_but.Name = "func_but"
        Me.func_but.Size = New System.Drawing.Size(94, 27)
        Me.func_but.TabIndex = 81
        Me.func_but.Text = "Functions ..."
        Me.func_but.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'close_but
        '
        Me.close_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.close_but.Location = New System.Drawing.Point(964, 5)
        Me.close_but.Name = "close_but"
        Me.close_but.Size = New System.Drawing.Size(94, 28)
        Me.close_but.TabIndex = 7
        Me.close_but.Text = "Close"
        Me.close_but.UseVisualStyleBackColor = True
        '
        'setts_but
        '
        Me.setts_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.setts_but.Location = New System.Drawing.Point(582, 5)
        Me.setts_but.Name = "setts_but"
        Me.setts_but.Size = New System.Drawing.Size(92, 29)
        Me.setts_but.TabIndex = 6
        Me.setts_but.Text = "Settings"
        Me.setts_but.UseVisualStyleBackColor = True
        '
        'scan_but
        '
        Me.scan_but.BackColor = System.Drawing.Color.Khaki
        Me.scan_but.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.scan_but.Location = New System.Drawing.Point(797, 3)
        Me.scan_but.Name = "scan_but"
        Me.scan_but.Size = New System.Drawing.Size(145, 33)
        Me.scan_but.TabIndex = 3
        Me.scan_but.Text = "New Scan"
        Me.scan_but.UseVisualStyleBackColor = False
        '
        'disp_pana
        '
        Me.disp_pana.BackColor = System.Drawing.Color.LemonChiffon
        Me.disp_pana.Controls.Add(Me.Label4)
        Me.disp_pana.Controls.Add(Me.disp_free_rb)
        Me.disp_pana.Controls.Add(Me.Label1)
        Me.disp_pana.Controls.Add(Me.disp_overlap_rb)
        Me.disp_pana.Location = New System.Drawing.Point(3, 3)
        Me.disp_pana.Name = "disp_pana"
        Me.disp_pana.Size = New System.Drawing.Size(419, 31)
        Me.disp_pana.TabIndex = 25
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(398, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(18, 22)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "?"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'disp_free_rb
        '
        Me.disp_free_rb.AutoSize = True
        Me.disp_free_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.disp_free_rb.Location = New System.Drawing.Point(223, 6)
        Me.disp_free_rb.Name = "disp_free_rb"
        Me.disp_free_rb.Size = New System.Drawing.Size(160, 20)
        Me.disp_free_rb.TabIndex = 24
        Me.disp_free_rb.Text = "Area free from shadow"
        Me.disp_free_rb.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 21)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Display"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'disp_overlap_rb
        '
        Me.disp_overlap_rb.AutoSize = True
        Me.disp_overlap_rb.Checked = True
        Me.disp_overlap_rb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.disp_overlap_rb.Location = New System.Drawing.Point(87, 6)
        Me.disp_overlap_rb.Name = "disp_overlap_rb"
        Me.disp_overlap_rb.Size = New System.Drawing.Size(126, 20)
        Me.disp_overlap_rb.TabIndex = 0
        Me.disp_overlap_rb.TabStop = True
        Me.disp_overlap_rb.Text = "Shadow Overlap"
        Me.disp_overlap_rb.UseVisualStyleBackColor = True
        '
        'ana_pb
        '
        Me.ana_pb.BackColor = System.Drawing.Color.White
        Me.ana_pb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ana_pb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ana_pb.Location = New System.Drawing.Point(0, 39)
        Me.ana_pb.Name = "ana_pb"
        Me.ana_pb.Size = New System.Drawing.Size(705, 455)
        Me.ana_pb.TabIndex = 1
        Me.ana_pb.TabStop = False
        '
        'aux_pana
        '
        Me.aux_pana.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.aux_pana.Controls.Add(Me.Label3)
        Me.aux_pana.Controls.Add(Me.dump_lab)
        Me.aux_pana.Controls.Add(Me.Button1)
        Me.aux_pana.Controls.Add(Me.Button6)
        Me.aux_pana.Controls.Add(Me.Button2)
        Me.aux_pana.Controls.Add(Me.Button3)
        Me.aux_pana.Controls.Add(Me.scan_lb)
        Me.aux_pana.Controls.Add(Me.Label2)
        Me.aux_pana.Dock = System.Windows.Forms.DockStyle.Right
        Me.aux_pana.Location = New System.Drawing.Point(705, 39)
        Me.aux_pana.Name = "aux_pana"
        Me.aux_pana.Size = New System.Drawing.Size(359, 455)
        Me.aux_pana.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(332, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(18, 22)
        Me.Label3.TabIndex = 89
        Me.Label3.Text = "?"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dump_lab
        '
        Me.dump_lab.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dump_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dump_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dump_lab.Location = New System.Drawing.Point(5, 27)
        Me.dump_lab.Name = "dump_lab"
        Me.dump_lab.Size = New System.Drawing.Size(345, 23)
        Me.dump_lab.TabIndex = 35
        Me.dump_lab.Text = "File Name:"
        Me.dump_lab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(232, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(94, 20)
        Me.Button1.TabIndex = 34
        Me.Button1.Text = "Set Folder"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(7, 424)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(159, 20)
        Me.Button6.TabIndex = 32
        Me.Button6.Text = "Erase Checked Scan Files"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(287, 424)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(63, 20)
        Me.Button2.TabIndex = 31
        Me.Button2.Text = "Clear All"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(218, 424)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(63, 20)
        Me.Button3.TabIndex = 30
        Me.Button3.Text = "Set All"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'scan_lb
        '
        Me.scan_lb.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.scan_lb.FormattingEnabled = True
        Me.scan_lb.HorizontalScrollbar = True
        Me.scan_lb.Location = New System.Drawing.Point(6, 56)
        Me.scan_lb.Name = "scan_lb"
        Me.scan_lb.Size = New System.Drawing.Size(345, 361)
        Me.scan_lb.TabIndex = 29
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(156, 23)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Scan Folder"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cms_func
        '
        Me.cms_func.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms_func.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem12, Me.ToolStripSeparator13, Me.ToolStripMenuItem14, Me.ToolStripSeparator29, Me.DeleteAreaToolStripMenuItem, Me.ToolStripSeparator33, Me.ToolStripMenuItem22, Me.ToolStripSeparator1, Me.ExportOverlapFor21stMonthToClipboardToolStripMenuItem})
        Me.cms_func.Name = "cms_list"
        Me.cms_func.ShowImageMargin = False
        Me.cms_func.Size = New System.Drawing.Size(445, 178)
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(444, 30)
        Me.ToolStripMenuItem12.Text = "Save Image to clipboard"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(441, 6)
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(444, 30)
        Me.ToolStripMenuItem14.Text = "Save Image as File..."
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(441, 6)
        '
        'DeleteAreaToolStripMenuItem
        '
        Me.DeleteAreaToolStripMenuItem.Name = "DeleteAreaToolStripMenuItem"
        Me.DeleteAreaToolStripMenuItem.Size = New System.Drawing.Size(444, 30)
        Me.DeleteAreaToolStripMenuItem.Text = "Save Selected Scan File as ..."
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(441, 6)
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(444, 30)
        Me.ToolStripMenuItem22.Text = "Open Scan File ..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(441, 6)
        '
        'ExportOverlapFor21stMonthToClipboardToolStripMenuItem
        '
        Me.ExportOverlapFor21stMonthToClipboardToolStripMenuItem.Name = "ExportOverlapFor21stMonthToClipboardToolStripMenuItem"
        Me.ExportOverlapFor21stMonthToClipboardToolStripMenuItem.Size = New System.Drawing.Size(444, 30)
        Me.ExportOverlapFor21stMonthToClipboardToolStripMenuItem.Text = "Export Overlap % for 21st Month to Clipboard"
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'ana_form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1064, 494)
        Me.Controls.Add(Me.ana_pb)
        Me.Controls.Add(Me.aux_pana)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(3333, 3333)
        Me.MinimumSize = New System.Drawing.Size(80, 80)
        Me.Name = "ana_form"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Target Analyser"
        Me.Panel1.ResumeLayout(False)
        Me.disp_pana.ResumeLayout(False)
        Me.disp_pana.PerformLayout()
        CType(Me.ana_pb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.aux_pana.ResumeLayout(False)
        Me.cms_func.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ana_pb As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents scan_but As System.Windows.Forms.Button
    Friend WithEvents setts_but As System.Windows.Forms.Button
    Friend WithEvents aux_pana As System.Windows.Forms.Panel
    Friend WithEvents disp_pana As System.Windows.Forms.Panel
    Friend WithEvents disp_free_rb As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents disp_overlap_rb As System.Windows.Forms.RadioButton
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents close_but As System.Windows.Forms.Button
    Friend WithEvents scan_lb As System.Windows.Forms.CheckedListBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents dump_lab As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents func_but As System.Windows.Forms.Label
    Friend WithEvents cms_func As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteAreaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportOverlapFor21stMonthToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
