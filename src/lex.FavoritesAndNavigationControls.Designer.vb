Partial Class lex
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnl_lst_buttons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents mnu_lst_r As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_att_explode_d As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_lst_hex As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_att_multi_d As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_att_reload_d As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_fav As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_rootdse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_fav As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_trv_fav As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_fav_add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_fav_sort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_fav_sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents timer_lst_empty_click As System.Windows.Forms.Timer
    Friend WithEvents mnu_fav_org As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_trv_reload As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_back As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_fwd As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_fwd_disabled As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_back_disabled As System.Windows.Forms.ToolStripLabel
    Friend WithEvents timer_lst_focus As System.Windows.Forms.Timer
    Friend WithEvents ctx_att_jump As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_sep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctx_att_sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lbl_status2 As System.Windows.Forms.Label
    Friend WithEvents mnu_tools_sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents column_must As System.Windows.Forms.ColumnHeader
    Friend WithEvents ctx_trv_search As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_search As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_filter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_edit As System.Windows.Forms.TextBox
    Friend WithEvents btn_att_filled_d As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_att_filled_r As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_view_sep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctx_att_filled As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents ctx_att_quick As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edit_quick As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_usefilterfac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctx_trv_sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctx_lst_sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctx_att_edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents column_single As System.Windows.Forms.ColumnHeader
    Friend WithEvents column_ro As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_trv_search As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_lst_fav As System.Windows.Forms.ToolStripDropDownButton

End Class
