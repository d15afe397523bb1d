Namespace allavex
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents list_pana As System.Windows.Forms.Panel
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents map_pana As System.Windows.Forms.Panel
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents map_ml_fin_but As System.Windows.Forms.Button
    Friend WithEvents cb_mode As System.Windows.Forms.ComboBox
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents map_ml_canc_but As System.Windows.Forms.Button
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents main_3_pana As System.Windows.Forms.Panel
    Friend WithEvents main_2_pana As System.Windows.Forms.Panel
    Friend WithEvents header_pana As System.Windows.Forms.Panel
    Friend WithEvents main_pana As System.Windows.Forms.Panel
    Friend WithEvents mp2_split As System.Windows.Forms.Splitter
    Friend WithEvents io_but As System.Windows.Forms.Button
    Friend WithEvents ms_but As System.Windows.Forms.Button
    Friend WithEvents in_out_pana As System.Windows.Forms.Panel
    Friend WithEvents menu_pana As System.Windows.Forms.Panel
    Friend WithEvents mbar_select As System.Windows.Forms.Panel
    Friend WithEvents mbar_multi1 As System.Windows.Forms.Panel
    Friend WithEvents mbar_multi2 As System.Windows.Forms.Panel
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents tally_lab As System.Windows.Forms.Label
    Friend WithEvents scr_mult_but As System.Windows.Forms.Button
    Friend WithEvents scr_map_but As System.Windows.Forms.Button
    Friend WithEvents scr_list_but As System.Windows.Forms.Button
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents mbar_circs As System.Windows.Forms.Panel
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents c1_pik_but As System.Windows.Forms.Button
    Friend WithEvents c1_val_but As System.Windows.Forms.Button
    Friend WithEvents c2_pik_but As System.Windows.Forms.Button
    Friend WithEvents c2_val_but As System.Windows.Forms.Button
    Friend WithEvents lockzoom_but As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents map_info_lab As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tbox_but As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cms_list As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
