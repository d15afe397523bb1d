Namespace allavex
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents MultiplyAllValuesByNumberToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DivideAllValuesByNumberToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddAllValluesWithNumberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubtractAllValuesWithNumberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents err_stat_lab As System.Windows.Forms.Label
    Friend WithEvents TextFormattingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConvertToUpperCaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConvertToLowerCaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents tdate_lab As System.Windows.Forms.Label
    Friend WithEvents mbar_area As System.Windows.Forms.Panel
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents shad_strip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Button45 As System.Windows.Forms.Button
    Friend WithEvents Button44 As System.Windows.Forms.Button
    Friend WithEvents EditWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mpb As System.Windows.Forms.PictureBox
    Friend WithEvents scr_1_e_but As System.Windows.Forms.Button
    Friend WithEvents tdate2_lab As System.Windows.Forms.Label
    Friend WithEvents solar_lab As System.Windows.Forms.Label
    Friend WithEvents local_lab As System.Windows.Forms.Label
    Friend WithEvents January21stNoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents February21stNoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents March21stNoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents April21stNoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents May21stNoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents June21stNoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents July21stNoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents August21stNoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents September21stNoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
