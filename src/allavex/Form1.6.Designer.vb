Namespace allavex
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents October21stNoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents November21stNoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents December21stNoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Pcb_mode As System.Windows.Forms.ComboBox
    Friend WithEvents Button46 As System.Windows.Forms.Button
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents Ptally_lab As System.Windows.Forms.Label
    Friend WithEvents Button47 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cms_poly As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents uC_but As System.Windows.Forms.Button
    Friend WithEvents uH_but As System.Windows.Forms.Button
    Friend WithEvents cms_tree_Rclick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteTreeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteAreaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sidebar_pana As System.Windows.Forms.Panel
    Friend WithEvents mbar_tima As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents opu_tb As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents RePlotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents vert_lab As System.Windows.Forms.Label
    Friend WithEvents cms_polyadd_Rclicka As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_treeplot_Rclicka As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents sb_lab As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cms_list_func As System.Windows.Forms.ContextMenuStrip
End Class
End Namespace
