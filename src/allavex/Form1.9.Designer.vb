Namespace allavex
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem37 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator53 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem39 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplotToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator42 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Button58 As System.Windows.Forms.Button
    Friend WithEvents Button59 As System.Windows.Forms.Button
    Friend WithEvents cms_replot_s_vertice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator54 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cms_add_vertice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_delete_s_vertice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator55 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cms_add_area_vertex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_del_area_vertex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator56 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cms_del_house_vertex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_add_house_vertex As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
