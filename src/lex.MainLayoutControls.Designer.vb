Partial Class lex
    Inherits System.Windows.Forms.Form

    Friend WithEvents tab_buttons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_trv As System.Windows.Forms.Label
    Friend WithEvents lbl_lst As System.Windows.Forms.Label
    Friend WithEvents trv As System.Windows.Forms.TreeView
    Friend WithEvents mnu_lst_l As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_lst_deeptree As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_lst_friendly As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_trv As System.Windows.Forms.ToolStrip
    Friend WithEvents lst As System.Windows.Forms.ListView
    Friend WithEvents btn_trv_recache As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_lst_reload As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_top As System.Windows.Forms.MenuStrip
    Friend WithEvents mnu_con As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_con_new As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_con_connect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_con_sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_con_save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edit_sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_edit_search As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_options As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_help_index As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_help_search As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_help_sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_help_about As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_left As System.Windows.Forms.Button
    Friend WithEvents btn_right As System.Windows.Forms.Button
    Private WithEvents mnu_con_exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_trv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_att As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnl_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents mnu_adr As System.Windows.Forms.ToolStrip
    Friend WithEvents lbl_adr_left As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmb_adr As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents btn_goto As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_trv As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_lst As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_att As System.Windows.Forms.TableLayoutPanel

End Class
