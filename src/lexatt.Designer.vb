Option Compare Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class lexatt
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnl_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents box As System.Windows.Forms.TextBox
    Friend WithEvents attLi As System.Windows.Forms.ListView
    Friend WithEvents column_attr As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents column_value As System.Windows.Forms.ColumnHeader
    Friend WithEvents column_type As System.Windows.Forms.ColumnHeader
    Friend WithEvents tool_li As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_hex As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_left_buttons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_multi As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_reload_att As System.Windows.Forms.ToolStripButton
    Friend WithEvents column_size As System.Windows.Forms.ColumnHeader
    Friend WithEvents column_op_idx As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnl_bottom As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_filled As System.Windows.Forms.ToolStripButton
    Friend WithEvents column_must As System.Windows.Forms.ColumnHeader
    Friend WithEvents txt_edit As System.Windows.Forms.TextBox
    Friend WithEvents ctx_att As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctx_att_quick As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_jump As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_filter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctx_att_cpy_name As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_copy_value As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_sep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctx_att_hex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_multi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_filled As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents column_single As System.Windows.Forms.ColumnHeader
    Friend WithEvents column_ro As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_only_values As System.Windows.Forms.ToolStripButton
    Friend WithEvents stp_bottom As System.Windows.Forms.StatusStrip
    Friend WithEvents lbl_status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_text As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_width As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_width_auto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_width_8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_width_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_width_16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_width_20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_width_32 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_width_64 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents img_att As System.Windows.Forms.ImageList
    Friend WithEvents btn_compare As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_split As System.Windows.Forms.SplitContainer
    Friend WithEvents column_cmp_value As System.Windows.Forms.ColumnHeader
    Friend WithEvents column_cmp_size As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnl_left As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_choose_left As System.Windows.Forms.Button
    Friend WithEvents pnl_right As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_choose_right As System.Windows.Forms.Button
    Friend WithEvents pnl_left_header As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_left As System.Windows.Forms.Label
    Friend WithEvents pnl_right_header As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_right As System.Windows.Forms.Label
    Friend WithEvents pic_left As System.Windows.Forms.PictureBox
    Friend WithEvents pic_right As System.Windows.Forms.PictureBox
    Friend WithEvents column_cmp_attr As System.Windows.Forms.ColumnHeader
    Friend WithEvents ctx_att_export As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_novdns As System.Windows.Forms.ToolStripButton
    Friend WithEvents timer_redraw_ascii As System.Windows.Forms.Timer
    Friend WithEvents btn_att_remove_li As System.Windows.Forms.ToolStripButton
    Friend WithEvents ctx_att_sep4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctx_att_addmember As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_removeatt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_add_attribute_li As System.Windows.Forms.ToolStripButton
    Friend WithEvents ctx_att_addattribute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_friendly As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_add_member_li As System.Windows.Forms.ToolStripButton
    Friend WithEvents timer_ro_buttons As System.Windows.Forms.Timer
    Friend WithEvents txtatt As System.Windows.Forms.RichTextBox
    Friend WithEvents ctx_att_empty_value As ToolStripMenuItem
    Friend WithEvents attRe As ListView
    Friend WithEvents tool_re As ToolStrip
    Friend WithEvents btn_add_attribute_re As ToolStripButton
    Friend WithEvents btn_add_member_re As ToolStripButton
    Friend WithEvents btn_att_remove_re As ToolStripButton
    Friend WithEvents btn_filter_r As ToolStripButton
    Friend WithEvents btn_filter_l As ToolStripButton
    Friend WithEvents ctx_att_filterdisplay As ToolStripMenuItem
    Friend WithEvents ctx_att_sidresolve As ToolStripMenuItem
    Friend WithEvents img_lst As ImageList
End Class
