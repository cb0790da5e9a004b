Partial Class lex
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_tools_cmp_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_cmp_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_openfilterfac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_pipefac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_export_lst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_report_fac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_export_att As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_currentsidresolve As System.Windows.Forms.ToolStripMenuItem
End Class
