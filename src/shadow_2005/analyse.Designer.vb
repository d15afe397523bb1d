Namespace shadow_2005
Partial Class analyse
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ana_mm As System.Windows.Forms.MainMenu
    Friend WithEvents setm As System.Windows.Forms.MenuItem
    Friend WithEvents acc_5 As System.Windows.Forms.MenuItem
    Friend WithEvents acc_30 As System.Windows.Forms.MenuItem
    Friend WithEvents acc_60 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents filem As System.Windows.Forms.MenuItem
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents pdoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents pdia As System.Windows.Forms.PrintDialog
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents v_sy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents slg_h As System.Windows.Forms.MenuItem
    Friend WithEvents slg_d As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents acto As System.Windows.Forms.MenuItem
    Friend WithEvents ana_pb As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents mn_ss As System.Windows.Forms.MenuItem
    Friend WithEvents mn_st As System.Windows.Forms.MenuItem
    Friend WithEvents vgs As System.Windows.Forms.MenuItem
    Friend WithEvents ogl As System.Windows.Forms.MenuItem
    Friend WithEvents vcb As System.Windows.Forms.MenuItem
    Friend WithEvents vbwb As System.Windows.Forms.MenuItem
    Friend WithEvents ai22_lab As System.Windows.Forms.Label
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents hpg As System.Windows.Forms.MenuItem
    Friend WithEvents atb As System.Windows.Forms.TextBox
    Friend WithEvents spl As System.Windows.Forms.Splitter
    Friend WithEvents dfdg As System.Windows.Forms.MenuItem
    Friend WithEvents dfyg As System.Windows.Forms.MenuItem
    Friend WithEvents dftg As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents tsb As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents vmen2 As System.Windows.Forms.MenuItem
    Friend WithEvents tmen As System.Windows.Forms.MenuItem
    Friend WithEvents myp As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(analyse))
        Me.ana_mm = New System.Windows.Forms.MainMenu
        Me.filem = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mn_ss = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mn_st = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.setm = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.acto = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.acc_5 = New System.Windows.Forms.MenuItem
        Me.acc_30 = New System.Windows.Forms.MenuItem
        Me.acc_60 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.vmen2 = New System.Windows.Forms.MenuItem
        Me.v_sy = New System.Windows.Forms.MenuItem
        Me.vgs = New System.Windows.Forms.MenuItem
        Me.vcb = New System.Windows.Forms.MenuItem
        Me.vbwb = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.ogl = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.hpg = New System.Windows.Forms.MenuItem
        Me.myp = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.slg_h = New System.Windows.Forms.MenuItem
        Me.slg_d = New System.Windows.Forms.MenuItem
        Me.tmen = New System.Windows.Forms.MenuItem
        Me.dfdg = New System.Windows.Forms.MenuItem
        Me.dfyg = New System.Windows.Forms.MenuItem
        Me.dftg = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.tsb = New System.Windows.Forms.MenuItem
        Me.sfd = New System.Windows.Forms.SaveFileDialog
        Me.pdoc = New System.Drawing.Printing.PrintDocument
        Me.pdia = New System.Windows.Forms.PrintDialog
        Me.ana_pb = New System.Windows.Forms.PictureBox
        Me.ofd = New System.Windows.Forms.OpenFileDialog
        Me.ai22_lab = New System.Windows.Forms.Label
        Me.atb = New System.Windows.Forms.TextBox
        Me.spl = New System.Windows.Forms.Splitter
        Me.SuspendLayout()
        '
        'ana_mm
        '
        Me.ana_mm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.filem, Me.setm, Me.vmen2, Me.tmen})
        '
        'filem
        '
        Me.filem.Index = 0
        Me.filem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem11, Me.MenuItem15, Me.mn_ss, Me.MenuItem10, Me.mn_st, Me.MenuItem17, Me.MenuItem13, Me.MenuItem7, Me.MenuItem2})
        Me.filem.Text = "File"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 0
        Me.MenuItem11.Text = "Load Scan File..."
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 1
        Me.MenuItem15.Text = "-"
        '
        'mn_ss
        '
        Me.mn_ss.Index = 2
        Me.mn_ss.Text = "Save Scan File..."
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 3
        Me.MenuItem10.Text = "-"
        '
        'mn_st
        '
        Me.mn_st.Index = 4
        Me.mn_st.Text = "Save Scan as Raw Text File..."
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 5
        Me.MenuItem17.Text = "Save Scan as Raw Text Data ..."
        Me.MenuItem17.Visible = False
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 6
        Me.MenuItem13.Text = "Copy Text to Clipboard"
        Me.MenuItem13.Visible = False
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 7
        Me.MenuItem7.Text = "-"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 8
        Me.MenuItem2.Text = "Close Analyse Window"
        '
        'setm
        '
        Me.setm.Index = 1
        Me.setm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem16, Me.MenuItem4, Me.acto, Me.MenuItem8, Me.acc_5, Me.acc_30, Me.acc_60, Me.MenuItem20, Me.MenuItem21})
        Me.setm.Text = "Scanner"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 0
        Me.MenuItem16.Text = "Start New Scan"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.Text = "-"
        '
        'acto
        '
        Me.acto.Index = 2
        Me.acto.Text = "Analyse Current Tree Only"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Text = "-"
        '
        'acc_5
        '
        Me.acc_5.Index = 4
        Me.acc_5.Text = "Accuracy - High (slow) 5 mins"
        '
        'acc_30
        '
        Me.acc_30.Index = 5
        Me.acc_30.Text = "Accuracy - Medium 30 min"
        '
        'acc_60
        '
        Me.acc_60.Index = 6
        Me.acc_60.Text = "Accuracy - Low (Fast) 60 mins"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 7
        Me.MenuItem20.Text = "-"
        Me.MenuItem20.Visible = False
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 8
        Me.MenuItem21.Text = "Edit Scan Note..."
        Me.MenuItem21.Visible = False
        '
        'vmen2
        '
        Me.vmen2.Index = 2
        Me.vmen2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.v_sy, Me.vgs, Me.vcb, Me.vbwb, Me.MenuItem3, Me.ogl, Me.MenuItem9, Me.hpg, Me.myp, Me.MenuItem24, Me.MenuItem1, Me.MenuItem6, Me.MenuItem5, Me.slg_h, Me.slg_d})
        Me.vmen2.Text = "Graphics"
        '
        'v_sy
        '
        Me.v_sy.Index = 0
        Me.v_sy.Text = "Scanner"
        Me.v_sy.Visible = False
        '
        'vgs
        '
        Me.vgs.Index = 1
        Me.vgs.Text = "View as Greyscale Gradient"
        '
        'vcb
        '
        Me.vcb.Checked = True
        Me.vcb.Index = 2
        Me.vcb.Text = "View as Colour Block"
        '
        'vbwb
        '
        Me.vbwb.Index = 3
        Me.vbwb.Text = "View as Greyscale Block"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 4
        Me.MenuItem3.Text = "-"
        '
        'ogl
        '
        Me.ogl.Checked = True
        Me.ogl.Index = 5
        Me.ogl.Text = "Overlay Grid Lines"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 6
        Me.MenuItem9.Text = "-"
        '
        'hpg
        '
        Me.hpg.Index = 7
        Me.hpg.Text = "Hide Percentage Graphs"
        '
        'myp
        '
        Me.myp.Index = 8
        Me.myp.Text = "Display Maximum Year Percentages"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 9
        Me.MenuItem24.Text = "-"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 10
        Me.MenuItem1.Text = "Save Image to File..."
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 11
        Me.MenuItem6.Text = "Print Image..."
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 12
        Me.MenuItem5.Text = "Copy Image to Clipboard"
        '
        'slg_h
        '
        Me.slg_h.Index = 13
        Me.slg_h.Text = "Graph (Shadow Length - hours)"
        Me.slg_h.Visible = False
        '
        'slg_d
        '
        Me.slg_d.Index = 14
        Me.slg_d.Text = "Graph (Shadow Length - days)"
        Me.slg_d.Visible = False
        '
        'tmen
        '
        Me.tmen.Index = 3
        Me.tmen.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.dfdg, Me.dfyg, Me.dftg, Me.MenuItem23, Me.tsb})
        Me.tmen.Text = "Textbox"
        '
        'dfdg
        '
        Me.dfdg.Checked = True
        Me.dfdg.Index = 0
        Me.dfdg.Text = "Display for Duration Graph"
        '
        'dfyg
        '
        Me.dfyg.Index = 1
        Me.dfyg.Text = "Display for Day % Graph"
        '
        'dftg
        '
        Me.dftg.Index = 2
        Me.dftg.Text = "Display for Time % Graph"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 3
        Me.MenuItem23.Text = "-"
        '
        'tsb
        '
        Me.tsb.Index = 4
        Me.tsb.Text = "Save Textbox to file ..."
        '
        'pdia
        '
        Me.pdia.Document = Me.pdoc
        '
        'ana_pb
        '
        Me.ana_pb.BackColor = System.Drawing.Color.White
        Me.ana_pb.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ana_pb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ana_pb.Location = New System.Drawing.Point(0, 0)
        Me.ana_pb.Name = "ana_pb"
        Me.ana_pb.Size = New System.Drawing.Size(794, 547)
        Me.ana_pb.TabIndex = 0
        Me.ana_pb.TabStop = False
        '
        'ai22_lab
        '
        Me.ai22_lab.BackColor = System.Drawing.Color.White
        Me.ai22_lab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ai22_lab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ai22_lab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ai22_lab.Location = New System.Drawing.Point(12, 4)
        Me.ai22_lab.Name = "ai22_lab"
        Me.ai22_lab.Size = New System.Drawing.Size(700, 16)
        Me.ai22_lab.TabIndex = 4
        Me.ai22_lab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'atb
        '
        Me.atb.BackColor = System.Drawing.Color.White
        Me.atb.Dock = System.Windows.Forms.DockStyle.Right
        Me.atb.Location = New System.Drawing.Point(726, 0)
        Me.atb.Multiline = True
        Me.atb.Name = "atb"
        Me.atb.ReadOnly = True
        Me.atb.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.atb.Size = New System.Drawing.Size(68, 547)
        Me.atb.TabIndex = 7
        Me.atb.Text = "TextBox1"
        Me.atb.WordWrap = False
        '
        'spl
        '
        Me.spl.BackColor = System.Drawing.Color.LightGray
        Me.spl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.spl.Dock = System.Windows.Forms.DockStyle.Right
        Me.spl.Location = New System.Drawing.Point(718, 0)
        Me.spl.Name = "spl"
        Me.spl.Size = New System.Drawing.Size(8, 547)
        Me.spl.TabIndex = 8
        Me.spl.TabStop = False
        '
        'analyse
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(794, 547)
        Me.Controls.Add(Me.spl)
        Me.Controls.Add(Me.atb)
        Me.Controls.Add(Me.ai22_lab)
        Me.Controls.Add(Me.ana_pb)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.ana_mm
        Me.Name = "analyse"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class

End Namespace
