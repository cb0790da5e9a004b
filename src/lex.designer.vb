Partial Class lex
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim sep_expand_all_under_3 As System.Windows.Forms.ToolStripSeparator
        Dim sep_tools As System.Windows.Forms.ToolStripSeparator
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(lex))
        Me.mnu_edit_edit = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_rootdse = New System.Windows.Forms.ToolStripMenuItem
        Me.clm_object = New System.Windows.Forms.ColumnHeader
        Me.trv = New System.Windows.Forms.TreeView
        Me.ctx_trv = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctx_trv_explore = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_fav = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_search = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_cmp_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_cmp_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_pipe = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_expand = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_collapse = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_perm = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.ctx_trv_rootdse = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_schema = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_import = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.ctx_trv_create = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_delete = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_move = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_rename = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_trv_attribs = New System.Windows.Forms.ToolStripMenuItem
        Me.img_lst = New System.Windows.Forms.ImageList(Me.components)
        Me.lbl_trv = New System.Windows.Forms.Label
        Me.mnu_trv = New System.Windows.Forms.ToolStrip
        Me.btn_trv_explode_l = New System.Windows.Forms.ToolStripButton
        Me.btn_trv_reload = New System.Windows.Forms.ToolStripButton
        Me.btn_trv_recache = New System.Windows.Forms.ToolStripButton
        Me.btn_trv_search = New System.Windows.Forms.ToolStripButton
        Me.lbl_lst = New System.Windows.Forms.Label
        Me.mnu_lst_l = New System.Windows.Forms.ToolStrip
        Me.btn_trv_explode_r = New System.Windows.Forms.ToolStripButton
        Me.btn_lst_explode = New System.Windows.Forms.ToolStripButton
        Me.btn_lst_reload = New System.Windows.Forms.ToolStripButton
        Me.btn_lst_up = New System.Windows.Forms.ToolStripButton
        Me.btn_lst_deeptree = New System.Windows.Forms.ToolStripButton
        Me.btn_lst_create = New System.Windows.Forms.ToolStripButton
        Me.btn_lst_delete = New System.Windows.Forms.ToolStripButton
        Me.btn_lst_friendly = New System.Windows.Forms.ToolStripButton
        Me.btn_lst_novdns = New System.Windows.Forms.ToolStripButton
        Me.btn_lst_hex = New System.Windows.Forms.ToolStripButton
        Me.btn_lst_filter = New System.Windows.Forms.ToolStripDropDownButton
        Me.btn_lst_filter_empty = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_lst_filter_options = New System.Windows.Forms.ToolStripMenuItem
        Me.sep_lst_filter = New System.Windows.Forms.ToolStripSeparator
        Me.btn_lst_fav = New System.Windows.Forms.ToolStripDropDownButton
        Me.lst = New System.Windows.Forms.ListView
        Me.ctx_lst = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctx_lst_explore = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_fav = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_search = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_cmp_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_cmp_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_pipe = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.ctx_lst_export = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_password = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_undelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_perm = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.ctx_lst_schema = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_sep3 = New System.Windows.Forms.ToolStripSeparator
        Me.ctx_lst_create = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_delete = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_move = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_rename = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_attribs = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_objecttype = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_datemodified = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_modifiersname = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_datecreated = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_creatorsname = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_sep4 = New System.Windows.Forms.ToolStripSeparator
        Me.ctx_lst_more = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_sep5 = New System.Windows.Forms.ToolStripSeparator
        Me.ctx_lst_clmload = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_lst_clmsave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_top = New System.Windows.Forms.MenuStrip
        Me.mnu_con = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_con_connect = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_con_save = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_con_new = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_con_disconnect = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_con_info = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_con_sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_con_attributes = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_con_sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_con_rootdse = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_con_schema = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_con_sep3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_con_exit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_copy_attname = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_copy_attvalue = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_paste = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_edit_search = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_undelete = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_password = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_perm = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_edit_create = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_delete = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_move = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_rename = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_sep3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_edit_addattribute = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_addmember = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_removeatt = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_empty_value = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_edit_quick = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_attlstcolm = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_fieldchooser = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_field_objecttype = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_field_datemodified = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_field_modifiersname = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_field_datecreated = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_field_creatorsname = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_field_sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_view_field_more = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_field_sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_view_clmload = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_clmsave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_attfilterdisplay = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_jump = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_view_bars = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_adr = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_buttons = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_status = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_trv = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_att = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_lstview_dd = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_lst_deeptree = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_lst_friendly = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_lst_shownovdns = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_lst_hexout = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_attview_dd = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_att_hexout = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_att_filled = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_att_multi = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_sep3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_view_reload = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_view_reload_entiretree = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_fav = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_fav_add = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_fav_org = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_fav_sort = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_fav_sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_tools = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_usefilterfac = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_cmp_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_cmp_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_tools_export_lst = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_export_att = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_import = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_tools_report_fac = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_openfilterfac = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_pipefac = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_sep3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_addons = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_currentsidresolve = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_convert_int = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_convert_hex = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_convert_guids = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_convert_sids = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tools_options = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_help = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_help_index = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_help_search = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_help_sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_help_onlinesupport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_help_updates = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_help_license = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_help_about = New System.Windows.Forms.ToolStripMenuItem
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel
        Me.mnu_adr = New System.Windows.Forms.ToolStrip
        Me.btn_back = New System.Windows.Forms.ToolStripButton
        Me.btn_back_disabled = New System.Windows.Forms.ToolStripLabel
        Me.btn_fwd_disabled = New System.Windows.Forms.ToolStripLabel
        Me.btn_fwd = New System.Windows.Forms.ToolStripButton
        Me.lbl_adr_left = New System.Windows.Forms.ToolStripLabel
        Me.cmb_adr = New System.Windows.Forms.ToolStripComboBox
        Me.btn_goto = New System.Windows.Forms.ToolStripButton
        Me.pnl_horizontal = New System.Windows.Forms.SplitContainer
        Me.pnl_left = New System.Windows.Forms.SplitContainer
        Me.pnl_trv = New System.Windows.Forms.TableLayoutPanel
        Me.pnl_right = New System.Windows.Forms.SplitContainer
        Me.pnl_lst = New System.Windows.Forms.TableLayoutPanel
        Me.pnl_lst_buttons = New System.Windows.Forms.TableLayoutPanel
        Me.mnu_lst_r = New System.Windows.Forms.ToolStrip
        Me.btn_att_explode_d = New System.Windows.Forms.ToolStripButton
        Me.btn_att_reload_d = New System.Windows.Forms.ToolStripButton
        Me.btn_att_addatt_d = New System.Windows.Forms.ToolStripButton
        Me.btn_att_add_d = New System.Windows.Forms.ToolStripButton
        Me.btn_att_remove_d = New System.Windows.Forms.ToolStripButton
        Me.btn_att_filled_d = New System.Windows.Forms.ToolStripButton
        Me.btn_att_multi_d = New System.Windows.Forms.ToolStripButton
        Me.btn_att_filter_d = New System.Windows.Forms.ToolStripButton
        Me.pnl_att = New System.Windows.Forms.TableLayoutPanel
        Me.lbl_att = New System.Windows.Forms.Label
        Me.att = New System.Windows.Forms.ListView
        Me.column_attr = New System.Windows.Forms.ColumnHeader
        Me.column_value = New System.Windows.Forms.ColumnHeader
        Me.column_type = New System.Windows.Forms.ColumnHeader
        Me.column_size = New System.Windows.Forms.ColumnHeader
        Me.column_single = New System.Windows.Forms.ColumnHeader
        Me.column_must = New System.Windows.Forms.ColumnHeader
        Me.column_ro = New System.Windows.Forms.ColumnHeader
        Me.column_op_idx = New System.Windows.Forms.ColumnHeader
        Me.ctx_att = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctx_att_edit = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_quick = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_filter = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_addcolm = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_filterdisplay = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_jump = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.ctx_att_export = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.ctx_att_addattribute = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_addmember = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_removeatt = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_empty_value = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_sep3 = New System.Windows.Forms.ToolStripSeparator
        Me.ctx_att_cpy_name = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_copy_value = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_sep4 = New System.Windows.Forms.ToolStripSeparator
        Me.ctx_att_sidresolve = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_hex = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_multi = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_att_filled = New System.Windows.Forms.ToolStripMenuItem
        Me.img_att = New System.Windows.Forms.ImageList(Me.components)
        Me.mnu_att = New System.Windows.Forms.ToolStrip
        Me.btn_att_explode_r = New System.Windows.Forms.ToolStripButton
        Me.btn_att_reload_r = New System.Windows.Forms.ToolStripButton
        Me.btn_att_addatt_r = New System.Windows.Forms.ToolStripButton
        Me.btn_att_add_r = New System.Windows.Forms.ToolStripButton
        Me.btn_att_remove_r = New System.Windows.Forms.ToolStripButton
        Me.btn_att_filled_r = New System.Windows.Forms.ToolStripButton
        Me.btn_att_multi_r = New System.Windows.Forms.ToolStripButton
        Me.btn_att_filter_r = New System.Windows.Forms.ToolStripButton
        Me.pic_ssl = New System.Windows.Forms.PictureBox
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.btn_ok = New System.Windows.Forms.Button
        Me.pnl_bottom = New System.Windows.Forms.TableLayoutPanel
        Me.pgb_status2 = New System.Windows.Forms.ProgressBar
        Me.lbl_status3 = New System.Windows.Forms.Label
        Me.pgb_status1 = New System.Windows.Forms.ProgressBar
        Me.btn_abort = New System.Windows.Forms.Button
        Me.lbl_status1 = New System.Windows.Forms.Label
        Me.lbl_status2 = New System.Windows.Forms.Label
        Me.lbl_ro_status = New System.Windows.Forms.Label
        Me.timer_trv_focus = New System.Windows.Forms.Timer(Me.components)
        Me.timer_lst_empty_click = New System.Windows.Forms.Timer(Me.components)
        Me.timer_lst_focus = New System.Windows.Forms.Timer(Me.components)
        Me.txt_edit = New System.Windows.Forms.TextBox
        Me.timer_ro_buttons = New System.Windows.Forms.Timer(Me.components)
        Me.timer_lst_keyjump = New System.Windows.Forms.Timer(Me.components)
        Me.timer_button = New System.Windows.Forms.Timer(Me.components)
        Me.btn_down = New System.Windows.Forms.Button
        Me.btn_left = New System.Windows.Forms.Button
        Me.btn_right = New System.Windows.Forms.Button
        Me.tt_ssl = New System.Windows.Forms.ToolTip(Me.components)
        Me.img_pipe = New System.Windows.Forms.ImageList(Me.components)
        sep_expand_all_under_3 = New System.Windows.Forms.ToolStripSeparator
        sep_tools = New System.Windows.Forms.ToolStripSeparator
        Me.ctx_trv.SuspendLayout()
        Me.mnu_trv.SuspendLayout()
        Me.mnu_lst_l.SuspendLayout()
        Me.ctx_lst.SuspendLayout()
        Me.mnu_top.SuspendLayout()
        Me.pnl_main.SuspendLayout()
        Me.mnu_adr.SuspendLayout()
        Me.pnl_horizontal.Panel1.SuspendLayout()
        Me.pnl_horizontal.Panel2.SuspendLayout()
        Me.pnl_horizontal.SuspendLayout()
        Me.pnl_left.Panel1.SuspendLayout()
        Me.pnl_left.Panel2.SuspendLayout()
        Me.pnl_left.SuspendLayout()
        Me.pnl_trv.SuspendLayout()
        Me.pnl_right.Panel1.SuspendLayout()
        Me.pnl_right.Panel2.SuspendLayout()
        Me.pnl_right.SuspendLayout()
        Me.pnl_lst.SuspendLayout()
        Me.pnl_lst_buttons.SuspendLayout()
        Me.mnu_lst_r.SuspendLayout()
        Me.pnl_att.SuspendLayout()
        Me.ctx_att.SuspendLayout()
        Me.mnu_att.SuspendLayout()
        CType(Me.pic_ssl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_bottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'sep_expand_all_under_3
        '
        sep_expand_all_under_3.Name = "mnu_view_sep2"
        sep_expand_all_under_3.Size = New System.Drawing.Size(228, 6)
        '
        'sep_tools
        '
        sep_tools.Name = "sep_tools"
        sep_tools.Size = New System.Drawing.Size(305, 6)
        '
        'mnu_edit_edit
        '
        Me.mnu_edit_edit.Name = "mnu_edit_edit"
        Me.mnu_edit_edit.RightToLeftAutoMirrorImage = True
        Me.mnu_edit_edit.ShortcutKeyDisplayString = "Enter"
        Me.mnu_edit_edit.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_edit.Text = "&Edit Attribute Value"
        '
        'ctx_lst_rootdse
        '
        Me.ctx_lst_rootdse.Name = "ctx_lst_rootdse"
        Me.ctx_lst_rootdse.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_rootdse.Text = "RootDSE"
        '
        'clm_object
        '
        Me.clm_object.Tag = "Object name"
        Me.clm_object.Text = "Object name"
        Me.clm_object.Width = 123
        '
        'trv
        '
        Me.trv.ContextMenuStrip = Me.ctx_trv
        Me.trv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trv.HideSelection = False
        Me.trv.ImageIndex = 11
        Me.trv.ImageList = Me.img_lst
        Me.trv.Location = New System.Drawing.Point(0, 47)
        Me.trv.Margin = New System.Windows.Forms.Padding(0, 4, 1, 2)
        Me.trv.MinimumSize = New System.Drawing.Size(120, 4)
        Me.trv.Name = "trv"
        Me.trv.SelectedImageIndex = 8
        Me.trv.Size = New System.Drawing.Size(195, 311)
        Me.trv.TabIndex = 0
        '
        'ctx_trv
        '
        Me.ctx_trv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctx_trv_explore, Me.ctx_trv_fav, Me.ctx_trv_search, Me.ctx_trv_cmp_1, Me.ctx_trv_cmp_2, Me.ctx_trv_pipe, Me.ctx_trv_expand, Me.ctx_trv_collapse, Me.ctx_trv_perm, Me.ctx_trv_sep1, Me.ctx_trv_rootdse, Me.ctx_trv_schema, Me.ctx_trv_import, Me.ctx_trv_sep2, Me.ctx_trv_create, Me.ctx_trv_delete, Me.ctx_trv_move, Me.ctx_trv_rename, Me.ctx_trv_attribs})
        Me.ctx_trv.Name = "ctx_trv"
        Me.ctx_trv.ShowImageMargin = False
        Me.ctx_trv.Size = New System.Drawing.Size(207, 390)
        '
        'ctx_trv_explore
        '
        Me.ctx_trv_explore.Name = "ctx_trv_explore"
        Me.ctx_trv_explore.ShortcutKeyDisplayString = "Ctrl+E"
        Me.ctx_trv_explore.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_explore.Text = "Explore"
        '
        'ctx_trv_fav
        '
        Me.ctx_trv_fav.Name = "ctx_trv_fav"
        Me.ctx_trv_fav.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_fav.Text = "Add to Favorites"
        '
        'ctx_trv_search
        '
        Me.ctx_trv_search.Name = "ctx_trv_search"
        Me.ctx_trv_search.ShortcutKeyDisplayString = "Ctrl+F"
        Me.ctx_trv_search.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_search.Text = "Search"
        '
        'ctx_trv_cmp_1
        '
        Me.ctx_trv_cmp_1.Name = "ctx_trv_cmp_1"
        Me.ctx_trv_cmp_1.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_cmp_1.Text = "Select for Compare (Left Side)"
        '
        'ctx_trv_cmp_2
        '
        Me.ctx_trv_cmp_2.Name = "ctx_trv_cmp_2"
        Me.ctx_trv_cmp_2.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_cmp_2.Text = "Compare with..."
        '
        'ctx_trv_pipe
        '
        Me.ctx_trv_pipe.Name = "ctx_trv_pipe"
        Me.ctx_trv_pipe.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_pipe.Text = "Pipe to..."
        '
        'ctx_trv_expand
        '
        Me.ctx_trv_expand.Name = "ctx_trv_expand"
        Me.ctx_trv_expand.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_expand.Text = "Expand all Subnodes"
        '
        'ctx_trv_collapse
        '
        Me.ctx_trv_collapse.Name = "ctx_trv_collapse"
        Me.ctx_trv_collapse.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_collapse.Text = "Collapse all Subnodes"
        '
        'ctx_trv_perm
        '
        Me.ctx_trv_perm.Name = "ctx_trv_perm"
        Me.ctx_trv_perm.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_perm.Text = "Permissions"
        '
        'ctx_trv_sep1
        '
        Me.ctx_trv_sep1.Name = "ctx_trv_sep1"
        Me.ctx_trv_sep1.Size = New System.Drawing.Size(203, 6)
        '
        'ctx_trv_rootdse
        '
        Me.ctx_trv_rootdse.Name = "ctx_trv_rootdse"
        Me.ctx_trv_rootdse.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_rootdse.Text = "RootDSE"
        '
        'ctx_trv_schema
        '
        Me.ctx_trv_schema.Enabled = False
        Me.ctx_trv_schema.Name = "ctx_trv_schema"
        Me.ctx_trv_schema.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_schema.Text = "Schema"
        Me.ctx_trv_schema.Visible = False
        '
        'ctx_trv_import
        '
        Me.ctx_trv_import.Name = "ctx_trv_import"
        Me.ctx_trv_import.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_import.Text = "Directory Import - LDIF"
        '
        'ctx_trv_sep2
        '
        Me.ctx_trv_sep2.Name = "ctx_trv_sep2"
        Me.ctx_trv_sep2.Size = New System.Drawing.Size(203, 6)
        '
        'ctx_trv_create
        '
        Me.ctx_trv_create.Name = "ctx_trv_create"
        Me.ctx_trv_create.ShortcutKeyDisplayString = "Ins"
        Me.ctx_trv_create.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_create.Text = "New Object..."
        '
        'ctx_trv_delete
        '
        Me.ctx_trv_delete.Name = "ctx_trv_delete"
        Me.ctx_trv_delete.ShortcutKeyDisplayString = "Del"
        Me.ctx_trv_delete.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_delete.Text = "Delete Container"
        '
        'ctx_trv_move
        '
        Me.ctx_trv_move.Name = "ctx_trv_move"
        Me.ctx_trv_move.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_move.Text = "Move Container"
        '
        'ctx_trv_rename
        '
        Me.ctx_trv_rename.Name = "ctx_trv_rename"
        Me.ctx_trv_rename.ShortcutKeyDisplayString = " F2"
        Me.ctx_trv_rename.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_rename.Text = "Rename Container"
        '
        'ctx_trv_attribs
        '
        Me.ctx_trv_attribs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctx_trv_attribs.Name = "ctx_trv_attribs"
        Me.ctx_trv_attribs.ShortcutKeyDisplayString = "Alt+Enter"
        Me.ctx_trv_attribs.Size = New System.Drawing.Size(206, 22)
        Me.ctx_trv_attribs.Text = "Attributes"
        '
        'img_lst
        '
        Me.img_lst.ImageStream = CType(resources.GetObject("img_lst.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img_lst.TransparentColor = System.Drawing.Color.Transparent
        Me.img_lst.Images.SetKeyName(0, "Icon_Generic.png")
        Me.img_lst.Images.SetKeyName(1, "Icon_OpenLDAP.png")
        Me.img_lst.Images.SetKeyName(2, "Icon_ADS.png")
        Me.img_lst.Images.SetKeyName(3, "Icon_Novell.png")
        Me.img_lst.Images.SetKeyName(4, "Icon_55.png")
        Me.img_lst.Images.SetKeyName(5, "Icon_DirX.png")
        Me.img_lst.Images.SetKeyName(6, "Icon_iPlanet.png")
        Me.img_lst.Images.SetKeyName(7, "Icon_Generic.png")
        Me.img_lst.Images.SetKeyName(8, "Folder01_open.png")
        Me.img_lst.Images.SetKeyName(9, "Folder03_closed.png")
        Me.img_lst.Images.SetKeyName(10, "Obj_Unkown.png")
        Me.img_lst.Images.SetKeyName(11, "Folder02_closed.png")
        Me.img_lst.Images.SetKeyName(12, "Obj_User.png")
        Me.img_lst.Images.SetKeyName(13, "Obj_Group.gif")
        Me.img_lst.Images.SetKeyName(14, "Obj_Contact.png")
        Me.img_lst.Images.SetKeyName(15, "Obj_Comp.png")
        Me.img_lst.Images.SetKeyName(16, "Obj_Printer.png")
        Me.img_lst.Images.SetKeyName(17, "Obj_Cert.png")
        Me.img_lst.Images.SetKeyName(18, "Obj_Policy.png")
        Me.img_lst.Images.SetKeyName(19, "Obj_Config.png")
        Me.img_lst.Images.SetKeyName(20, "Obj_Trash.png")
        Me.img_lst.Images.SetKeyName(21, "Obj_User_W2K8.png")
        Me.img_lst.Images.SetKeyName(22, "Obj_Group_W2K8.png")
        Me.img_lst.Images.SetKeyName(23, "Attr_Lock.png")
        Me.img_lst.Images.SetKeyName(24, "Obj_ADS_Site.png")
        Me.img_lst.Images.SetKeyName(25, "Obj_ADS_nTDSDSA.png")
        Me.img_lst.Images.SetKeyName(26, "Obj_ADS_siteLink.png")
        Me.img_lst.Images.SetKeyName(27, "Obj_ADS_subnet.png")
        Me.img_lst.Images.SetKeyName(28, "Obj_ADS_msExchSchemaMapPolicy.png")
        Me.img_lst.Images.SetKeyName(29, "Obj_ADS_msExchConnectionAgreement.png")
        Me.img_lst.Images.SetKeyName(30, "Obj_ADS_FRS.png")
        Me.img_lst.Images.SetKeyName(31, "Obj_ADS_DNS.png")
        Me.img_lst.Images.SetKeyName(32, "Obj_ADS_DNS_Record.png")
        Me.img_lst.Images.SetKeyName(33, "Obj_ADS_msDFS-Linkv2.png")
        Me.img_lst.Images.SetKeyName(34, "Obj_ADS_msDFS-Namespacev2.png")
        Me.img_lst.Images.SetKeyName(35, "Obj_ADS_msDFS-NamespaceAnchor.png")
        Me.img_lst.Images.SetKeyName(36, "Obj_ADS_msDFSR-Member.png")
        Me.img_lst.Images.SetKeyName(37, "Obj_SCCM_mSSMSSite.png")
        Me.img_lst.Images.SetKeyName(38, "Obj_SCCM_mSSMSManagementPoint.png")
        Me.img_lst.Images.SetKeyName(39, "Obj_Ex_Org.png")
        Me.img_lst.Images.SetKeyName(40, "Obj_Ex_PublicFolder.png")
        Me.img_lst.Images.SetKeyName(41, "Obj_Ex_AdminGroup.png")
        Me.img_lst.Images.SetKeyName(42, "Obj_Ex_RoutingGroup.png")
        Me.img_lst.Images.SetKeyName(43, "Obj_Ex_Connector.png")
        Me.img_lst.Images.SetKeyName(44, "Obj_Ex_Server.png")
        Me.img_lst.Images.SetKeyName(45, "Obj_Ex_StorageGroup.png")
        Me.img_lst.Images.SetKeyName(46, "Obj_Ex_DBPriv.png")
        Me.img_lst.Images.SetKeyName(47, "Obj_Ex_DBPub.png")
        Me.img_lst.Images.SetKeyName(48, "Obj_Ex_msExchRecipientPolicy.png")
        Me.img_lst.Images.SetKeyName(49, "Obj_Ex_msExchAddressListService.png")
        Me.img_lst.Images.SetKeyName(50, "Obj_Ex_addressBookContainer.png")
        Me.img_lst.Images.SetKeyName(51, "Obj_Ex_displayTemplate.png")
        Me.img_lst.Images.SetKeyName(52, "Obj_Ex_Protocol.png")
        Me.img_lst.Images.SetKeyName(53, "Obj_EDir_ncpserver.png")
        Me.img_lst.Images.SetKeyName(54, "Obj_EDir_ZenApp.gif")
        Me.img_lst.Images.SetKeyName(55, "Obj_EDir_Volume.png")
        Me.img_lst.Images.SetKeyName(56, "Obj_EDir_Ldap.png")
        Me.img_lst.Images.SetKeyName(57, "Obj_EDir_Queue.png")
        Me.img_lst.Images.SetKeyName(58, "Obj_EDir_nLSLicenseServer.png")
        Me.img_lst.Images.SetKeyName(59, "Obj_EDir_nssfspool.png")
        Me.img_lst.Images.SetKeyName(60, "Obj_EDir_sASService.png")
        Me.img_lst.Images.SetKeyName(61, "Obj_Edir_nlsProductContainer.png")
        Me.img_lst.Images.SetKeyName(62, "Obj_Edir_nDSPKIKeyMaterial.png")
        Me.img_lst.Images.SetKeyName(63, "Obj_Edir_ndsPredicateStats.png")
        Me.img_lst.Images.SetKeyName(64, "Obj_Edir_zenWorkstationPackage.png")
        Me.img_lst.Images.SetKeyName(65, "Obj_Edir_zenContainerPackage.png")
        Me.img_lst.Images.SetKeyName(66, "Obj_Edir_zenUserPackage.png")
        Me.img_lst.Images.SetKeyName(67, "Obj_Edir_zenimgWorkstationImage.png")
        Me.img_lst.Images.SetKeyName(68, "Obj_Edir_nCSNetWareCluster.png")
        Me.img_lst.Images.SetKeyName(69, "Obj_Edir_nDPSBroker.png")
        Me.img_lst.Images.SetKeyName(70, "Obj_Edir_nDPSManager.png")
        Me.img_lst.Images.SetKeyName(71, "Obj_EDir_dynamicLocalUserPolicy.png")
        Me.img_lst.Images.SetKeyName(72, "Obj_EDir_zenwmWorkstationImport.png")
        Me.img_lst.Images.SetKeyName(73, "Obj_EDir_workstationInventory.png")
        Me.img_lst.Images.SetKeyName(74, "Obj_EDir_zenimgServerPolicy.png")
        Me.img_lst.Images.SetKeyName(75, "Obj_EDir_zenwmWorkstationRemoval.png")
        Me.img_lst.Images.SetKeyName(76, "Obj_EDir_zeninvDictionaryUpdatePolicy.png")
        Me.img_lst.Images.SetKeyName(77, "Obj_EDir_nTUserPrinter.png")
        Me.img_lst.Images.SetKeyName(78, "Obj_EDir_zeninvRollUpPolicy.png")
        Me.img_lst.Images.SetKeyName(79, "Obj_EDir_remoteControlPolicy.png")
        Me.img_lst.Images.SetKeyName(80, "Obj_EDir_zenlocDatabaseLocationPolicy.png")
        Me.img_lst.Images.SetKeyName(81, "Obj_EDir_zenServerPackage.png")
        Me.img_lst.Images.SetKeyName(82, "Obj_EDir_zenwmGroupPolicy.png")
        Me.img_lst.Images.SetKeyName(83, "Obj_EDir_nTDesktopPreferences.png")
        Me.img_lst.Images.SetKeyName(84, "Obj_EDir_profile.png")
        Me.img_lst.Images.SetKeyName(85, "Obj_EDir_sLPScopeUnit.png")
        Me.img_lst.Images.SetKeyName(86, "Obj_Edir_orgainzationalRole.png")
        Me.img_lst.Images.SetKeyName(87, "Obj_Edir_advansysFvConfig.png")
        Me.img_lst.Images.SetKeyName(88, "Obj_EDir_advansysFvScriptLib.png")
        Me.img_lst.Images.SetKeyName(89, "Obj_EDir_nDPSPrinter.png")
        Me.img_lst.Images.SetKeyName(90, "Obj_Edir_zenWorkstationGroup.png")
        Me.img_lst.Images.SetKeyName(91, "Obj_EDir_groupWisePostOffice.png")
        Me.img_lst.Images.SetKeyName(92, "Obj_EDir_groupWiseDomain.png")
        Me.img_lst.Images.SetKeyName(93, "Obj_EDir_aliasObject.png")
        Me.img_lst.Images.SetKeyName(94, "Obj_EDir_groupWiseDistributionList.png")
        Me.img_lst.Images.SetKeyName(95, "Obj_EDir_groupWiseResource.png")
        Me.img_lst.Images.SetKeyName(96, "Obj_EDir_groupWiseExternalEntity.png")
        Me.img_lst.Images.SetKeyName(97, "Obj_EDir_Template.png")
        Me.img_lst.Images.SetKeyName(98, "Obj_EDir_zendmWolService.png")
        Me.img_lst.Images.SetKeyName(99, "Obj_Edir_nisServer.png")
        Me.img_lst.Images.SetKeyName(100, "Obj_EDir_nisDomain.png")
        Me.img_lst.Images.SetKeyName(101, "Obj_EDir_nisNetgroup.png")
        Me.img_lst.Images.SetKeyName(102, "Obj_Edir_nisObject.png")
        Me.img_lst.Images.SetKeyName(103, "Obj_EDir_Device.png")
        Me.img_lst.Images.SetKeyName(104, "Obj_EDir_Printer.png")
        Me.img_lst.Images.SetKeyName(105, "Obj_EDir_printServer.png")
        Me.img_lst.Images.SetKeyName(106, "Obj_E55_Mailbox.png")
        Me.img_lst.Images.SetKeyName(107, "Obj_E55_Remote.png")
        Me.img_lst.Images.SetKeyName(108, "Obj_E55_DL.png")
        Me.img_lst.Images.SetKeyName(109, "Obj_E55_Folder.png")
        Me.img_lst.Images.SetKeyName(110, "Obj_E55_Server.png")
        Me.img_lst.Images.SetKeyName(111, "Obj_E55_ISPriv.png")
        Me.img_lst.Images.SetKeyName(112, "Obj_E55_ISPub.png")
        Me.img_lst.Images.SetKeyName(113, "Obj_E55_SiteDSA.png")
        Me.img_lst.Images.SetKeyName(114, "Obj_E55_SiteIS.png")
        Me.img_lst.Images.SetKeyName(115, "Obj_E55_SiteMTA.png")
        Me.img_lst.Images.SetKeyName(116, "Obj_E55_SiteAdr.png")
        Me.img_lst.Images.SetKeyName(117, "Obj_E55_SiteCrypt.png")
        Me.img_lst.Images.SetKeyName(118, "Obj_E55_DSA.png")
        Me.img_lst.Images.SetKeyName(119, "Obj_E55_MTA.png")
        Me.img_lst.Images.SetKeyName(120, "Obj_E55_SA.png")
        Me.img_lst.Images.SetKeyName(121, "Obj_E55_Proto.png")
        Me.img_lst.Images.SetKeyName(122, "Obj_E55_Stack.png")
        '
        'lbl_trv
        '
        Me.lbl_trv.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_trv.Location = New System.Drawing.Point(3, 25)
        Me.lbl_trv.MinimumSize = New System.Drawing.Size(57, 0)
        Me.lbl_trv.Name = "lbl_trv"
        Me.lbl_trv.Size = New System.Drawing.Size(146, 18)
        Me.lbl_trv.TabIndex = 0
        Me.lbl_trv.Text = "Directory Tree"
        Me.lbl_trv.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnu_trv
        '
        Me.mnu_trv.AutoSize = False
        Me.mnu_trv.BackColor = System.Drawing.SystemColors.Control
        Me.mnu_trv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mnu_trv.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.mnu_trv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_trv_explode_l, Me.btn_trv_reload, Me.btn_trv_recache, Me.btn_trv_search})
        Me.mnu_trv.Location = New System.Drawing.Point(4, 0)
        Me.mnu_trv.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mnu_trv.Name = "mnu_trv"
        Me.mnu_trv.Padding = New System.Windows.Forms.Padding(0)
        Me.mnu_trv.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.mnu_trv.Size = New System.Drawing.Size(192, 25)
        Me.mnu_trv.TabIndex = 0
        '
        'btn_trv_explode_l
        '
        Me.btn_trv_explode_l.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_trv_explode_l.Image = CType(resources.GetObject("btn_trv_explode_l.Image"), System.Drawing.Image)
        Me.btn_trv_explode_l.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_trv_explode_l.Name = "btn_trv_explode_l"
        Me.btn_trv_explode_l.Size = New System.Drawing.Size(23, 22)
        Me.btn_trv_explode_l.Text = "Expand / Collapse the direcory tree panel"
        '
        'btn_trv_reload
        '
        Me.btn_trv_reload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_trv_reload.Image = CType(resources.GetObject("btn_trv_reload.Image"), System.Drawing.Image)
        Me.btn_trv_reload.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_trv_reload.Name = "btn_trv_reload"
        Me.btn_trv_reload.Size = New System.Drawing.Size(23, 22)
        Me.btn_trv_reload.Text = "Reload directory info"
        '
        'btn_trv_recache
        '
        Me.btn_trv_recache.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_trv_recache.Image = CType(resources.GetObject("btn_trv_recache.Image"), System.Drawing.Image)
        Me.btn_trv_recache.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_trv_recache.Name = "btn_trv_recache"
        Me.btn_trv_recache.Size = New System.Drawing.Size(23, 22)
        Me.btn_trv_recache.Text = "Reload entire directory tree"
        '
        'btn_trv_search
        '
        Me.btn_trv_search.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_trv_search.Image = CType(resources.GetObject("btn_trv_search.Image"), System.Drawing.Image)
        Me.btn_trv_search.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_trv_search.Name = "btn_trv_search"
        Me.btn_trv_search.Size = New System.Drawing.Size(23, 22)
        Me.btn_trv_search.Text = "Perform an LDAP search"
        '
        'lbl_lst
        '
        Me.lbl_lst.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_lst.Location = New System.Drawing.Point(5, 25)
        Me.lbl_lst.Margin = New System.Windows.Forms.Padding(5, 0, 3, 0)
        Me.lbl_lst.MinimumSize = New System.Drawing.Size(43, 0)
        Me.lbl_lst.Name = "lbl_lst"
        Me.lbl_lst.Size = New System.Drawing.Size(148, 18)
        Me.lbl_lst.TabIndex = 0
        Me.lbl_lst.Text = "Objects"
        Me.lbl_lst.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnu_lst_l
        '
        Me.mnu_lst_l.BackColor = System.Drawing.SystemColors.Control
        Me.mnu_lst_l.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mnu_lst_l.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.mnu_lst_l.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_trv_explode_r, Me.btn_lst_explode, Me.btn_lst_reload, Me.btn_lst_up, Me.btn_lst_deeptree, Me.btn_lst_create, Me.btn_lst_delete, Me.btn_lst_friendly, Me.btn_lst_novdns, Me.btn_lst_hex, Me.btn_lst_filter, Me.btn_lst_fav})
        Me.mnu_lst_l.Location = New System.Drawing.Point(2, 0)
        Me.mnu_lst_l.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.mnu_lst_l.Name = "mnu_lst_l"
        Me.mnu_lst_l.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.mnu_lst_l.Size = New System.Drawing.Size(379, 25)
        Me.mnu_lst_l.TabIndex = 0
        '
        'btn_trv_explode_r
        '
        Me.btn_trv_explode_r.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_trv_explode_r.Image = CType(resources.GetObject("btn_trv_explode_r.Image"), System.Drawing.Image)
        Me.btn_trv_explode_r.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_trv_explode_r.Name = "btn_trv_explode_r"
        Me.btn_trv_explode_r.Size = New System.Drawing.Size(23, 22)
        Me.btn_trv_explode_r.Text = "Expand / Collapse the direcory tree panel"
        '
        'btn_lst_explode
        '
        Me.btn_lst_explode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_lst_explode.Image = CType(resources.GetObject("btn_lst_explode.Image"), System.Drawing.Image)
        Me.btn_lst_explode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_lst_explode.Name = "btn_lst_explode"
        Me.btn_lst_explode.Size = New System.Drawing.Size(23, 22)
        Me.btn_lst_explode.Text = "Expand / Collapse the attribute list for the selected object"
        '
        'btn_lst_reload
        '
        Me.btn_lst_reload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_lst_reload.Image = CType(resources.GetObject("btn_lst_reload.Image"), System.Drawing.Image)
        Me.btn_lst_reload.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_lst_reload.Name = "btn_lst_reload"
        Me.btn_lst_reload.Size = New System.Drawing.Size(23, 22)
        Me.btn_lst_reload.Text = "Reload object list"
        '
        'btn_lst_up
        '
        Me.btn_lst_up.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_lst_up.Image = CType(resources.GetObject("btn_lst_up.Image"), System.Drawing.Image)
        Me.btn_lst_up.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_lst_up.Name = "btn_lst_up"
        Me.btn_lst_up.Size = New System.Drawing.Size(23, 22)
        Me.btn_lst_up.Text = "Go up one level"
        '
        'btn_lst_deeptree
        '
        Me.btn_lst_deeptree.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_lst_deeptree.Image = CType(resources.GetObject("btn_lst_deeptree.Image"), System.Drawing.Image)
        Me.btn_lst_deeptree.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_lst_deeptree.Name = "btn_lst_deeptree"
        Me.btn_lst_deeptree.Size = New System.Drawing.Size(23, 22)
        Me.btn_lst_deeptree.Text = "Show objects in all subcontainers"
        '
        'btn_lst_create
        '
        Me.btn_lst_create.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_lst_create.Image = CType(resources.GetObject("btn_lst_create.Image"), System.Drawing.Image)
        Me.btn_lst_create.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_lst_create.Name = "btn_lst_create"
        Me.btn_lst_create.Size = New System.Drawing.Size(23, 22)
        Me.btn_lst_create.Text = "Create new object"
        '
        'btn_lst_delete
        '
        Me.btn_lst_delete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_lst_delete.Image = CType(resources.GetObject("btn_lst_delete.Image"), System.Drawing.Image)
        Me.btn_lst_delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_lst_delete.Name = "btn_lst_delete"
        Me.btn_lst_delete.Size = New System.Drawing.Size(23, 22)
        Me.btn_lst_delete.Text = "Delete object"
        '
        'btn_lst_friendly
        '
        Me.btn_lst_friendly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_lst_friendly.Image = CType(resources.GetObject("btn_lst_friendly.Image"), System.Drawing.Image)
        Me.btn_lst_friendly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_lst_friendly.Name = "btn_lst_friendly"
        Me.btn_lst_friendly.Size = New System.Drawing.Size(23, 22)
        Me.btn_lst_friendly.Text = "Show friendly object names"
        '
        'btn_lst_novdns
        '
        Me.btn_lst_novdns.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_lst_novdns.Image = CType(resources.GetObject("btn_lst_novdns.Image"), System.Drawing.Image)
        Me.btn_lst_novdns.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_lst_novdns.Name = "btn_lst_novdns"
        Me.btn_lst_novdns.Size = New System.Drawing.Size(23, 22)
        Me.btn_lst_novdns.Text = "Show distinguished names in Novell notation"
        '
        'btn_lst_hex
        '
        Me.btn_lst_hex.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_lst_hex.Image = CType(resources.GetObject("btn_lst_hex.Image"), System.Drawing.Image)
        Me.btn_lst_hex.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_lst_hex.Name = "btn_lst_hex"
        Me.btn_lst_hex.Size = New System.Drawing.Size(23, 22)
        Me.btn_lst_hex.Text = "Show hex output for attributes with hex values"
        '
        'btn_lst_filter
        '
        Me.btn_lst_filter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_lst_filter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_lst_filter_empty, Me.btn_lst_filter_options, Me.sep_lst_filter})
        Me.btn_lst_filter.Image = My.Resources.Resources.Cmd_Filter
        Me.btn_lst_filter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_lst_filter.Name = "btn_lst_filter"
        Me.btn_lst_filter.Size = New System.Drawing.Size(29, 22)
        Me.btn_lst_filter.Text = "Set object list filter"
        '
        'btn_lst_filter_empty
        '
        Me.btn_lst_filter_empty.Image = My.Resources.Resources.Cmd_FilterGreen
        Me.btn_lst_filter_empty.Name = "btn_lst_filter_empty"
        Me.btn_lst_filter_empty.Size = New System.Drawing.Size(209, 22)
        Me.btn_lst_filter_empty.Text = "Empty Filter"
        '
        'btn_lst_filter_options
        '
        Me.btn_lst_filter_options.Image = My.Resources.Resources.Cmd_Config
        Me.btn_lst_filter_options.Name = "btn_lst_filter_options"
        Me.btn_lst_filter_options.Size = New System.Drawing.Size(209, 22)
        Me.btn_lst_filter_options.Text = "Show filter options dialog"
        '
        'sep_lst_filter
        '
        Me.sep_lst_filter.Name = "sep_lst_filter"
        Me.sep_lst_filter.Size = New System.Drawing.Size(206, 6)
        '
        'btn_lst_fav
        '
        Me.btn_lst_fav.Image = CType(resources.GetObject("btn_lst_fav.Image"), System.Drawing.Image)
        Me.btn_lst_fav.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_lst_fav.Name = "btn_lst_fav"
        Me.btn_lst_fav.Size = New System.Drawing.Size(83, 22)
        Me.btn_lst_fav.Text = "Favorites"
        Me.btn_lst_fav.Visible = False
        '
        'lst
        '
        Me.lst.AllowColumnReorder = True
        Me.lst.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_object})
        Me.lst.ContextMenuStrip = Me.ctx_lst
        Me.lst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst.FullRowSelect = True
        Me.lst.HideSelection = False
        Me.lst.Location = New System.Drawing.Point(1, 45)
        Me.lst.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.lst.Name = "lst"
        Me.lst.Size = New System.Drawing.Size(585, 314)
        Me.lst.SmallImageList = Me.img_lst
        Me.lst.TabIndex = 0
        Me.lst.UseCompatibleStateImageBehavior = False
        Me.lst.View = System.Windows.Forms.View.Details
        '
        'ctx_lst
        '
        Me.ctx_lst.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctx_lst_explore, Me.ctx_lst_fav, Me.ctx_lst_search, Me.ctx_lst_cmp_1, Me.ctx_lst_cmp_2, Me.ctx_lst_pipe, Me.ctx_lst_sep1, Me.ctx_lst_export, Me.ctx_lst_password, Me.ctx_lst_undelete, Me.ctx_lst_perm, Me.ctx_lst_sep2, Me.ctx_lst_rootdse, Me.ctx_lst_schema, Me.ctx_lst_sep3, Me.ctx_lst_create, Me.ctx_lst_delete, Me.ctx_lst_move, Me.ctx_lst_rename, Me.ctx_lst_attribs, Me.ctx_lst_objecttype, Me.ctx_lst_datemodified, Me.ctx_lst_modifiersname, Me.ctx_lst_datecreated, Me.ctx_lst_creatorsname, Me.ctx_lst_sep4, Me.ctx_lst_more, Me.ctx_lst_sep5, Me.ctx_lst_clmload, Me.ctx_lst_clmsave})
        Me.ctx_lst.Name = "ctx_trv"
        Me.ctx_lst.ShowImageMargin = False
        Me.ctx_lst.Size = New System.Drawing.Size(203, 584)
        '
        'ctx_lst_explore
        '
        Me.ctx_lst_explore.Name = "ctx_lst_explore"
        Me.ctx_lst_explore.ShortcutKeyDisplayString = "Ctrl+E"
        Me.ctx_lst_explore.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_explore.Text = "Explore"
        '
        'ctx_lst_fav
        '
        Me.ctx_lst_fav.Name = "ctx_lst_fav"
        Me.ctx_lst_fav.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_fav.Text = "Add to Favorites"
        '
        'ctx_lst_search
        '
        Me.ctx_lst_search.Name = "ctx_lst_search"
        Me.ctx_lst_search.ShortcutKeyDisplayString = "Ctrl+F"
        Me.ctx_lst_search.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_search.Text = "Search"
        '
        'ctx_lst_cmp_1
        '
        Me.ctx_lst_cmp_1.Name = "ctx_lst_cmp_1"
        Me.ctx_lst_cmp_1.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_cmp_1.Text = "Select for Compare (left side)"
        '
        'ctx_lst_cmp_2
        '
        Me.ctx_lst_cmp_2.Name = "ctx_lst_cmp_2"
        Me.ctx_lst_cmp_2.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_cmp_2.Text = "Compare With..."
        '
        'ctx_lst_pipe
        '
        Me.ctx_lst_pipe.Name = "ctx_lst_pipe"
        Me.ctx_lst_pipe.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_pipe.Text = "Pipe to..."
        '
        'ctx_lst_sep1
        '
        Me.ctx_lst_sep1.Name = "ctx_lst_sep1"
        Me.ctx_lst_sep1.Size = New System.Drawing.Size(199, 6)
        '
        'ctx_lst_export
        '
        Me.ctx_lst_export.Name = "ctx_lst_export"
        Me.ctx_lst_export.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_export.Text = "Export Object List"
        '
        'ctx_lst_password
        '
        Me.ctx_lst_password.Name = "ctx_lst_password"
        Me.ctx_lst_password.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_password.Text = "Set Password"
        '
        'ctx_lst_undelete
        '
        Me.ctx_lst_undelete.Name = "ctx_lst_undelete"
        Me.ctx_lst_undelete.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_undelete.Text = "Undelete"
        '
        'ctx_lst_perm
        '
        Me.ctx_lst_perm.Name = "ctx_lst_perm"
        Me.ctx_lst_perm.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_perm.Text = "Permissions"
        '
        'ctx_lst_sep2
        '
        Me.ctx_lst_sep2.Name = "ctx_lst_sep2"
        Me.ctx_lst_sep2.Size = New System.Drawing.Size(199, 6)
        '
        'ctx_lst_schema
        '
        Me.ctx_lst_schema.Enabled = False
        Me.ctx_lst_schema.Name = "ctx_lst_schema"
        Me.ctx_lst_schema.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_schema.Text = "Schema"
        '
        'ctx_lst_sep3
        '
        Me.ctx_lst_sep3.Name = "ctx_lst_sep3"
        Me.ctx_lst_sep3.Size = New System.Drawing.Size(199, 6)
        '
        'ctx_lst_create
        '
        Me.ctx_lst_create.Name = "ctx_lst_create"
        Me.ctx_lst_create.ShortcutKeyDisplayString = "Ins"
        Me.ctx_lst_create.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_create.Text = "New Object..."
        '
        'ctx_lst_delete
        '
        Me.ctx_lst_delete.Name = "ctx_lst_delete"
        Me.ctx_lst_delete.ShortcutKeyDisplayString = "Del"
        Me.ctx_lst_delete.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_delete.Text = "Delete Object"
        '
        'ctx_lst_move
        '
        Me.ctx_lst_move.Name = "ctx_lst_move"
        Me.ctx_lst_move.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_move.Text = "Move Object"
        '
        'ctx_lst_rename
        '
        Me.ctx_lst_rename.Name = "ctx_lst_rename"
        Me.ctx_lst_rename.ShortcutKeyDisplayString = "F2"
        Me.ctx_lst_rename.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_rename.Text = "Rename Object"
        '
        'ctx_lst_attribs
        '
        Me.ctx_lst_attribs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctx_lst_attribs.Name = "ctx_lst_attribs"
        Me.ctx_lst_attribs.ShortcutKeyDisplayString = "Alt+Enter"
        Me.ctx_lst_attribs.ShowShortcutKeys = False
        Me.ctx_lst_attribs.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_attribs.Text = "Attributes"
        '
        'ctx_lst_objecttype
        '
        Me.ctx_lst_objecttype.Name = "ctx_lst_objecttype"
        Me.ctx_lst_objecttype.ShowShortcutKeys = False
        Me.ctx_lst_objecttype.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_objecttype.Text = "Object type"
        Me.ctx_lst_objecttype.ToolTipText = "~~objectType~~"
        '
        'ctx_lst_datemodified
        '
        Me.ctx_lst_datemodified.Name = "ctx_lst_datemodified"
        Me.ctx_lst_datemodified.ShowShortcutKeys = False
        Me.ctx_lst_datemodified.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_datemodified.Text = "Date modified"
        Me.ctx_lst_datemodified.ToolTipText = "modifyTimestamp"
        '
        'ctx_lst_modifiersname
        '
        Me.ctx_lst_modifiersname.Name = "ctx_lst_modifiersname"
        Me.ctx_lst_modifiersname.ShowShortcutKeys = False
        Me.ctx_lst_modifiersname.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_modifiersname.Text = "Modifiers name"
        Me.ctx_lst_modifiersname.ToolTipText = "modifiersName"
        '
        'ctx_lst_datecreated
        '
        Me.ctx_lst_datecreated.Name = "ctx_lst_datecreated"
        Me.ctx_lst_datecreated.ShowShortcutKeys = False
        Me.ctx_lst_datecreated.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_datecreated.Text = "Date created"
        Me.ctx_lst_datecreated.ToolTipText = "createTimestamp"
        '
        'ctx_lst_creatorsname
        '
        Me.ctx_lst_creatorsname.Name = "ctx_lst_creatorsname"
        Me.ctx_lst_creatorsname.ShowShortcutKeys = False
        Me.ctx_lst_creatorsname.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_creatorsname.Text = "Creators name"
        Me.ctx_lst_creatorsname.ToolTipText = "creatorsName"
        '
        'ctx_lst_sep4
        '
        Me.ctx_lst_sep4.Name = "ctx_lst_sep4"
        Me.ctx_lst_sep4.Size = New System.Drawing.Size(199, 6)
        '
        'ctx_lst_more
        '
        Me.ctx_lst_more.Name = "ctx_lst_more"
        Me.ctx_lst_more.ShowShortcutKeys = False
        Me.ctx_lst_more.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_more.Text = "More..."
        '
        'ctx_lst_sep5
        '
        Me.ctx_lst_sep5.Name = "ctx_lst_sep5"
        Me.ctx_lst_sep5.Size = New System.Drawing.Size(199, 6)
        '
        'ctx_lst_clmload
        '
        Me.ctx_lst_clmload.Name = "ctx_lst_clmload"
        Me.ctx_lst_clmload.ShowShortcutKeys = False
        Me.ctx_lst_clmload.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_clmload.Text = "Load Column Set"
        '
        'ctx_lst_clmsave
        '
        Me.ctx_lst_clmsave.Name = "ctx_lst_clmsave"
        Me.ctx_lst_clmsave.ShowShortcutKeys = False
        Me.ctx_lst_clmsave.Size = New System.Drawing.Size(202, 22)
        Me.ctx_lst_clmsave.Text = "Save Column Set"
        '
        'mnu_top
        '
        Me.mnu_top.AllowDrop = True
        Me.mnu_top.AutoSize = False
        Me.mnu_top.BackColor = System.Drawing.SystemColors.Control
        Me.mnu_top.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_con, Me.mnu_edit, Me.mnu_view, Me.mnu_fav, Me.mnu_tools, Me.mnu_help})
        Me.mnu_top.Location = New System.Drawing.Point(0, 0)
        Me.mnu_top.Name = "mnu_top"
        Me.mnu_top.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.mnu_top.Size = New System.Drawing.Size(1076, 24)
        Me.mnu_top.TabIndex = 0
        '
        'mnu_con
        '
        Me.mnu_con.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_con_connect, Me.mnu_con_save, Me.mnu_con_new, Me.mnu_con_disconnect, Me.mnu_con_info, Me.mnu_con_sep1, Me.mnu_con_attributes, Me.menu_con_sep2, Me.mnu_con_rootdse, Me.mnu_con_schema, Me.menu_con_sep3, Me.mnu_con_exit})
        Me.mnu_con.Name = "mnu_con"
        Me.mnu_con.Size = New System.Drawing.Size(81, 20)
        Me.mnu_con.Text = "&Connection"
        '
        'mnu_con_connect
        '
        Me.mnu_con_connect.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnu_con_connect.Name = "mnu_con_connect"
        Me.mnu_con_connect.ShortcutKeyDisplayString = "Ctrl+O"
        Me.mnu_con_connect.Size = New System.Drawing.Size(183, 22)
        Me.mnu_con_connect.Text = "C&onnect"
        '
        'mnu_con_save
        '
        Me.mnu_con_save.Image = CType(resources.GetObject("mnu_con_save.Image"), System.Drawing.Image)
        Me.mnu_con_save.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnu_con_save.Name = "mnu_con_save"
        Me.mnu_con_save.ShortcutKeyDisplayString = "Ctrl+S"
        Me.mnu_con_save.Size = New System.Drawing.Size(183, 22)
        Me.mnu_con_save.Text = "&Save"
        '
        'mnu_con_new
        '
        Me.mnu_con_new.Image = CType(resources.GetObject("mnu_con_new.Image"), System.Drawing.Image)
        Me.mnu_con_new.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnu_con_new.Name = "mnu_con_new"
        Me.mnu_con_new.ShortcutKeyDisplayString = "Ctrl+N"
        Me.mnu_con_new.Size = New System.Drawing.Size(183, 22)
        Me.mnu_con_new.Text = "&New LEX"
        '
        'mnu_con_disconnect
        '
        Me.mnu_con_disconnect.Name = "mnu_con_disconnect"
        Me.mnu_con_disconnect.Size = New System.Drawing.Size(183, 22)
        Me.mnu_con_disconnect.Text = "Disconnect"
        Me.mnu_con_disconnect.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mnu_con_info
        '
        Me.mnu_con_info.Name = "mnu_con_info"
        Me.mnu_con_info.Size = New System.Drawing.Size(183, 22)
        Me.mnu_con_info.Text = "Connection I&nfo"
        '
        'mnu_con_sep1
        '
        Me.mnu_con_sep1.Name = "mnu_con_sep1"
        Me.mnu_con_sep1.Size = New System.Drawing.Size(180, 6)
        '
        'mnu_con_attributes
        '
        Me.mnu_con_attributes.Name = "mnu_con_attributes"
        Me.mnu_con_attributes.ShortcutKeyDisplayString = "Alt+Enter"
        Me.mnu_con_attributes.Size = New System.Drawing.Size(183, 22)
        Me.mnu_con_attributes.Text = "&Attributes"
        '
        'menu_con_sep2
        '
        Me.menu_con_sep2.Name = "menu_con_sep2"
        Me.menu_con_sep2.Size = New System.Drawing.Size(180, 6)
        '
        'mnu_con_rootdse
        '
        Me.mnu_con_rootdse.Name = "mnu_con_rootdse"
        Me.mnu_con_rootdse.Size = New System.Drawing.Size(183, 22)
        Me.mnu_con_rootdse.Text = "&RootDSE"
        '
        'mnu_con_schema
        '
        Me.mnu_con_schema.Enabled = False
        Me.mnu_con_schema.Name = "mnu_con_schema"
        Me.mnu_con_schema.ShowShortcutKeys = False
        Me.mnu_con_schema.Size = New System.Drawing.Size(183, 22)
        Me.mnu_con_schema.Text = "Sch&ema"
        Me.mnu_con_schema.Visible = False
        '
        'menu_con_sep3
        '
        Me.menu_con_sep3.Name = "menu_con_sep3"
        Me.menu_con_sep3.Size = New System.Drawing.Size(180, 6)
        '
        'mnu_con_exit
        '
        Me.mnu_con_exit.Name = "mnu_con_exit"
        Me.mnu_con_exit.Size = New System.Drawing.Size(183, 22)
        Me.mnu_con_exit.Text = "E&xit"
        '
        'mnu_edit
        '
        Me.mnu_edit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_edit_copy_attname, Me.mnu_edit_copy_attvalue, Me.mnu_edit_paste, Me.mnu_edit_sep1, Me.mnu_edit_search, Me.mnu_edit_undelete, Me.mnu_edit_password, Me.mnu_edit_perm, Me.mnu_edit_sep2, Me.mnu_edit_create, Me.mnu_edit_delete, Me.mnu_edit_move, Me.mnu_edit_rename, Me.mnu_edit_sep3, Me.mnu_edit_addattribute, Me.mnu_edit_addmember, Me.mnu_edit_removeatt, Me.mnu_edit_empty_value, Me.mnu_edit_quick, Me.mnu_edit_edit})
        Me.mnu_edit.Name = "mnu_edit"
        Me.mnu_edit.Size = New System.Drawing.Size(39, 20)
        Me.mnu_edit.Text = "&Edit"
        '
        'mnu_edit_copy_attname
        '
        Me.mnu_edit_copy_attname.Image = CType(resources.GetObject("mnu_edit_copy_attname.Image"), System.Drawing.Image)
        Me.mnu_edit_copy_attname.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnu_edit_copy_attname.Name = "mnu_edit_copy_attname"
        Me.mnu_edit_copy_attname.ShortcutKeyDisplayString = "Ctrl+D"
        Me.mnu_edit_copy_attname.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_copy_attname.Text = "Copy Attribute Name"
        Me.mnu_edit_copy_attname.Visible = False
        '
        'mnu_edit_copy_attvalue
        '
        Me.mnu_edit_copy_attvalue.Image = CType(resources.GetObject("mnu_edit_copy_attvalue.Image"), System.Drawing.Image)
        Me.mnu_edit_copy_attvalue.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnu_edit_copy_attvalue.Name = "mnu_edit_copy_attvalue"
        Me.mnu_edit_copy_attvalue.ShortcutKeyDisplayString = "Ctrl+C"
        Me.mnu_edit_copy_attvalue.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_copy_attvalue.Text = "Copy Attribute Value"
        Me.mnu_edit_copy_attvalue.Visible = False
        '
        'mnu_edit_paste
        '
        Me.mnu_edit_paste.Image = CType(resources.GetObject("mnu_edit_paste.Image"), System.Drawing.Image)
        Me.mnu_edit_paste.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnu_edit_paste.Name = "mnu_edit_paste"
        Me.mnu_edit_paste.ShortcutKeyDisplayString = "Ctrl+V"
        Me.mnu_edit_paste.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_paste.Text = "&Paste Attribute"
        Me.mnu_edit_paste.Visible = False
        '
        'mnu_edit_sep1
        '
        Me.mnu_edit_sep1.Name = "mnu_edit_sep1"
        Me.mnu_edit_sep1.Size = New System.Drawing.Size(226, 6)
        Me.mnu_edit_sep1.Visible = False
        '
        'mnu_edit_search
        '
        Me.mnu_edit_search.Image = CType(resources.GetObject("mnu_edit_search.Image"), System.Drawing.Image)
        Me.mnu_edit_search.Name = "mnu_edit_search"
        Me.mnu_edit_search.ShortcutKeyDisplayString = "Ctrl+F"
        Me.mnu_edit_search.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_search.Text = "&Search"
        '
        'mnu_edit_undelete
        '
        Me.mnu_edit_undelete.Name = "mnu_edit_undelete"
        Me.mnu_edit_undelete.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_undelete.Text = "Undelete"
        '
        'mnu_edit_password
        '
        Me.mnu_edit_password.Name = "mnu_edit_password"
        Me.mnu_edit_password.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_password.Text = "Set Password"
        '
        'mnu_edit_perm
        '
        Me.mnu_edit_perm.Image = My.Resources.Resources.Attr_ACL
        Me.mnu_edit_perm.Name = "mnu_edit_perm"
        Me.mnu_edit_perm.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_perm.Text = "Permissions..."
        '
        'mnu_edit_sep2
        '
        Me.mnu_edit_sep2.Name = "mnu_edit_sep2"
        Me.mnu_edit_sep2.Size = New System.Drawing.Size(226, 6)
        '
        'mnu_edit_create
        '
        Me.mnu_edit_create.Image = CType(resources.GetObject("mnu_edit_create.Image"), System.Drawing.Image)
        Me.mnu_edit_create.Name = "mnu_edit_create"
        Me.mnu_edit_create.ShortcutKeyDisplayString = "Ins"
        Me.mnu_edit_create.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_create.Text = "New Object..."
        '
        'mnu_edit_delete
        '
        Me.mnu_edit_delete.Image = CType(resources.GetObject("mnu_edit_delete.Image"), System.Drawing.Image)
        Me.mnu_edit_delete.Name = "mnu_edit_delete"
        Me.mnu_edit_delete.ShortcutKeyDisplayString = "Del"
        Me.mnu_edit_delete.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_delete.Text = "Delete Object"
        '
        'mnu_edit_move
        '
        Me.mnu_edit_move.Name = "mnu_edit_move"
        Me.mnu_edit_move.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_move.Text = "Move Object"
        '
        'mnu_edit_rename
        '
        Me.mnu_edit_rename.Name = "mnu_edit_rename"
        Me.mnu_edit_rename.ShortcutKeyDisplayString = "F2"
        Me.mnu_edit_rename.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_rename.Text = "Rename Object"
        '
        'mnu_edit_sep3
        '
        Me.mnu_edit_sep3.Name = "mnu_edit_sep3"
        Me.mnu_edit_sep3.Size = New System.Drawing.Size(226, 6)
        '
        'mnu_edit_addattribute
        '
        Me.mnu_edit_addattribute.Image = CType(resources.GetObject("mnu_edit_addattribute.Image"), System.Drawing.Image)
        Me.mnu_edit_addattribute.Name = "mnu_edit_addattribute"
        Me.mnu_edit_addattribute.ShortcutKeyDisplayString = "Ins"
        Me.mnu_edit_addattribute.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_addattribute.Text = "Add New Attribute"
        '
        'mnu_edit_addmember
        '
        Me.mnu_edit_addmember.Image = CType(resources.GetObject("mnu_edit_addmember.Image"), System.Drawing.Image)
        Me.mnu_edit_addmember.Name = "mnu_edit_addmember"
        Me.mnu_edit_addmember.ShortcutKeyDisplayString = "+"
        Me.mnu_edit_addmember.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_addmember.Text = "Add Array Element"
        '
        'mnu_edit_removeatt
        '
        Me.mnu_edit_removeatt.Image = CType(resources.GetObject("mnu_edit_removeatt.Image"), System.Drawing.Image)
        Me.mnu_edit_removeatt.Name = "mnu_edit_removeatt"
        Me.mnu_edit_removeatt.ShortcutKeyDisplayString = "Del"
        Me.mnu_edit_removeatt.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_removeatt.Text = "Remove Attribute"
        '
        'mnu_edit_empty_value
        '
        Me.mnu_edit_empty_value.Name = "mnu_edit_empty_value"
        Me.mnu_edit_empty_value.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_empty_value.Text = "Set Empty Value"
        '
        'mnu_edit_quick
        '
        Me.mnu_edit_quick.Name = "mnu_edit_quick"
        Me.mnu_edit_quick.ShortcutKeyDisplayString = "F2"
        Me.mnu_edit_quick.Size = New System.Drawing.Size(229, 22)
        Me.mnu_edit_quick.Text = "&Quick Edit Value"
        '
        'mnu_view
        '
        Me.mnu_view.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnu_view.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_view_attlstcolm, Me.mnu_view_fieldchooser, Me.mnu_view_attfilterdisplay, Me.mnu_view_jump, Me.mnu_view_sep1, Me.mnu_view_bars, Me.mnu_view_trv, Me.mnu_view_att, sep_expand_all_under_3, Me.mnu_view_lstview_dd, Me.mnu_view_attview_dd, Me.mnu_view_sep3, Me.mnu_view_reload, Me.mnu_view_reload_entiretree})
        Me.mnu_view.Name = "mnu_view"
        Me.mnu_view.Size = New System.Drawing.Size(44, 20)
        Me.mnu_view.Text = "&View"
        '
        'mnu_view_attlstcolm
        '
        Me.mnu_view_attlstcolm.Name = "mnu_view_attlstcolm"
        Me.mnu_view_attlstcolm.Size = New System.Drawing.Size(231, 22)
        Me.mnu_view_attlstcolm.Text = "Use Attribute as List Column"
        '
        'mnu_view_fieldchooser
        '
        Me.mnu_view_fieldchooser.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_view_field_objecttype, Me.mnu_view_field_datemodified, Me.mnu_view_field_modifiersname, Me.mnu_view_field_datecreated, Me.mnu_view_field_creatorsname, Me.mnu_view_field_sep1, Me.mnu_view_field_more, Me.mnu_view_field_sep2, Me.mnu_view_clmload, Me.mnu_view_clmsave})
        Me.mnu_view_fieldchooser.Name = "mnu_view_fieldchooser"
        Me.mnu_view_fieldchooser.Size = New System.Drawing.Size(231, 22)
        Me.mnu_view_fieldchooser.Text = "Column Field &Chooser"
        '
        'mnu_view_field_objecttype
        '
        Me.mnu_view_field_objecttype.Name = "mnu_view_field_objecttype"
        Me.mnu_view_field_objecttype.ShowShortcutKeys = False
        Me.mnu_view_field_objecttype.Size = New System.Drawing.Size(165, 22)
        Me.mnu_view_field_objecttype.Text = "Object type"
        Me.mnu_view_field_objecttype.ToolTipText = "~~objectType~~"
        '
        'mnu_view_field_datemodified
        '
        Me.mnu_view_field_datemodified.Name = "mnu_view_field_datemodified"
        Me.mnu_view_field_datemodified.ShowShortcutKeys = False
        Me.mnu_view_field_datemodified.Size = New System.Drawing.Size(165, 22)
        Me.mnu_view_field_datemodified.Text = "Date modified"
        Me.mnu_view_field_datemodified.ToolTipText = "modifyTimestamp"
        '
        'mnu_view_field_modifiersname
        '
        Me.mnu_view_field_modifiersname.Name = "mnu_view_field_modifiersname"
        Me.mnu_view_field_modifiersname.ShowShortcutKeys = False
        Me.mnu_view_field_modifiersname.Size = New System.Drawing.Size(165, 22)
        Me.mnu_view_field_modifiersname.Text = "Modifiers name"
        Me.mnu_view_field_modifiersname.ToolTipText = "modifiersName"
        '
        'mnu_view_field_datecreated
        '
        Me.mnu_view_field_datecreated.Name = "mnu_view_field_datecreated"
        Me.mnu_view_field_datecreated.ShowShortcutKeys = False
        Me.mnu_view_field_datecreated.Size = New System.Drawing.Size(165, 22)
        Me.mnu_view_field_datecreated.Text = "Date created"
        Me.mnu_view_field_datecreated.ToolTipText = "createTimestamp"
        '
        'mnu_view_field_creatorsname
        '
        Me.mnu_view_field_creatorsname.Name = "mnu_view_field_creatorsname"
        Me.mnu_view_field_creatorsname.ShowShortcutKeys = False
        Me.mnu_view_field_creatorsname.Size = New System.Drawing.Size(165, 22)
        Me.mnu_view_field_creatorsname.Text = "Creators name"
        Me.mnu_view_field_creatorsname.ToolTipText = "creatorsName"
        '
        'mnu_view_field_sep1
        '
        Me.mnu_view_field_sep1.Name = "mnu_view_field_sep1"
        Me.mnu_view_field_sep1.Size = New System.Drawing.Size(162, 6)
        '
        'mnu_view_field_more
        '
        Me.mnu_view_field_more.Name = "mnu_view_field_more"
        Me.mnu_view_field_more.Size = New System.Drawing.Size(165, 22)
        Me.mnu_view_field_more.Text = "More..."
        '
        'mnu_view_field_sep2
        '
        Me.mnu_view_field_sep2.Name = "mnu_view_field_sep2"
        Me.mnu_view_field_sep2.Size = New System.Drawing.Size(162, 6)
        '
        'mnu_view_clmload
        '
        Me.mnu_view_clmload.Name = "mnu_view_clmload"
        Me.mnu_view_clmload.Size = New System.Drawing.Size(165, 22)
        Me.mnu_view_clmload.Text = "Load Column Set"
        '
        'mnu_view_clmsave
        '
        Me.mnu_view_clmsave.Name = "mnu_view_clmsave"
        Me.mnu_view_clmsave.Size = New System.Drawing.Size(165, 22)
        Me.mnu_view_clmsave.Text = "Save Column Set"
        '
        'mnu_view_attfilterdisplay
        '
        Me.mnu_view_attfilterdisplay.Name = "mnu_view_attfilterdisplay"
        Me.mnu_view_attfilterdisplay.Size = New System.Drawing.Size(231, 22)
        Me.mnu_view_attfilterdisplay.Text = "Filter Display for this Attribute"
        '
        'mnu_view_jump
        '
        Me.mnu_view_jump.Name = "mnu_view_jump"
        Me.mnu_view_jump.Size = New System.Drawing.Size(231, 22)
        Me.mnu_view_jump.Text = "&Jump to Object"
        '
        'mnu_view_sep1
        '
        Me.mnu_view_sep1.Name = "mnu_view_sep1"
        Me.mnu_view_sep1.Size = New System.Drawing.Size(228, 6)
        '
        'mnu_view_bars
        '
        Me.mnu_view_bars.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_view_adr, Me.mnu_view_buttons, Me.mnu_view_status})
        Me.mnu_view_bars.Name = "mnu_view_bars"
        Me.mnu_view_bars.Size = New System.Drawing.Size(231, 22)
        Me.mnu_view_bars.Text = "ToolBars"
        '
        'mnu_view_adr
        '
        Me.mnu_view_adr.AutoToolTip = True
        Me.mnu_view_adr.Checked = True
        Me.mnu_view_adr.CheckOnClick = True
        Me.mnu_view_adr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnu_view_adr.Name = "mnu_view_adr"
        Me.mnu_view_adr.Size = New System.Drawing.Size(136, 22)
        Me.mnu_view_adr.Text = "&Address Bar"
        Me.mnu_view_adr.ToolTipText = "Show the address bar at the top of the application window"
        '
        'mnu_view_buttons
        '
        Me.mnu_view_buttons.AutoToolTip = True
        Me.mnu_view_buttons.Checked = True
        Me.mnu_view_buttons.CheckOnClick = True
        Me.mnu_view_buttons.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnu_view_buttons.Name = "mnu_view_buttons"
        Me.mnu_view_buttons.Size = New System.Drawing.Size(136, 22)
        Me.mnu_view_buttons.Text = "&Button Bar"
        Me.mnu_view_buttons.ToolTipText = "Show the toolbars with the button icons"
        '
        'mnu_view_status
        '
        Me.mnu_view_status.AutoToolTip = True
        Me.mnu_view_status.Checked = True
        Me.mnu_view_status.CheckOnClick = True
        Me.mnu_view_status.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnu_view_status.Name = "mnu_view_status"
        Me.mnu_view_status.Size = New System.Drawing.Size(136, 22)
        Me.mnu_view_status.Text = "&Status Bar"
        Me.mnu_view_status.ToolTipText = "Show the status bar at the bottom of the application window"
        '
        'mnu_view_trv
        '
        Me.mnu_view_trv.AutoToolTip = True
        Me.mnu_view_trv.Checked = True
        Me.mnu_view_trv.CheckOnClick = True
        Me.mnu_view_trv.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnu_view_trv.Name = "mnu_view_trv"
        Me.mnu_view_trv.Size = New System.Drawing.Size(231, 22)
        Me.mnu_view_trv.Text = "&Directory Tree"
        Me.mnu_view_trv.ToolTipText = "Show the directory tree structure on the left side."
        '
        'mnu_view_att
        '
        Me.mnu_view_att.AutoToolTip = True
        Me.mnu_view_att.Checked = True
        Me.mnu_view_att.CheckOnClick = True
        Me.mnu_view_att.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnu_view_att.Name = "mnu_view_att"
        Me.mnu_view_att.Size = New System.Drawing.Size(231, 22)
        Me.mnu_view_att.Text = "&Attribute List"
        Me.mnu_view_att.ToolTipText = "Show the attribute list of the selected object."
        '
        'mnu_view_lstview_dd
        '
        Me.mnu_view_lstview_dd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_view_lst_deeptree, Me.mnu_view_lst_friendly, Me.mnu_view_lst_shownovdns, Me.mnu_view_lst_hexout})
        Me.mnu_view_lstview_dd.Image = CType(resources.GetObject("mnu_view_lstview_dd.Image"), System.Drawing.Image)
        Me.mnu_view_lstview_dd.Name = "mnu_view_lstview_dd"
        Me.mnu_view_lstview_dd.Size = New System.Drawing.Size(231, 22)
        Me.mnu_view_lstview_dd.Text = "List Output Settings"
        '
        'mnu_view_lst_deeptree
        '
        Me.mnu_view_lst_deeptree.Name = "mnu_view_lst_deeptree"
        Me.mnu_view_lst_deeptree.Size = New System.Drawing.Size(326, 22)
        Me.mnu_view_lst_deeptree.Text = "Show Objects in all Subcontainers"
        '
        'mnu_view_lst_friendly
        '
        Me.mnu_view_lst_friendly.Name = "mnu_view_lst_friendly"
        Me.mnu_view_lst_friendly.Size = New System.Drawing.Size(326, 22)
        Me.mnu_view_lst_friendly.Text = "Show Friendly Object Names"
        '
        'mnu_view_lst_shownovdns
        '
        Me.mnu_view_lst_shownovdns.Name = "mnu_view_lst_shownovdns"
        Me.mnu_view_lst_shownovdns.Size = New System.Drawing.Size(326, 22)
        Me.mnu_view_lst_shownovdns.Text = "Show DNs in Novell notation"
        '
        'mnu_view_lst_hexout
        '
        Me.mnu_view_lst_hexout.Name = "mnu_view_lst_hexout"
        Me.mnu_view_lst_hexout.Size = New System.Drawing.Size(326, 22)
        Me.mnu_view_lst_hexout.Text = "Show Hex Output for Attributes with Hex Values"
        '
        'mnu_view_attview_dd
        '
        Me.mnu_view_attview_dd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_view_att_hexout, Me.mnu_view_att_filled, Me.mnu_view_att_multi})
        Me.mnu_view_attview_dd.Image = CType(resources.GetObject("mnu_view_attview_dd.Image"), System.Drawing.Image)
        Me.mnu_view_attview_dd.Name = "mnu_view_attview_dd"
        Me.mnu_view_attview_dd.Size = New System.Drawing.Size(231, 22)
        Me.mnu_view_attview_dd.Text = "Attribute Ouput Settings"
        '
        'mnu_view_att_hexout
        '
        Me.mnu_view_att_hexout.Name = "mnu_view_att_hexout"
        Me.mnu_view_att_hexout.Size = New System.Drawing.Size(326, 22)
        Me.mnu_view_att_hexout.Text = "Show Hex Output for Attributes with Hex Values"
        '
        'mnu_view_att_filled
        '
        Me.mnu_view_att_filled.Name = "mnu_view_att_filled"
        Me.mnu_view_att_filled.Size = New System.Drawing.Size(326, 22)
        Me.mnu_view_att_filled.Text = "Show only Attributes that have Values"
        '
        'mnu_view_att_multi
        '
        Me.mnu_view_att_multi.Name = "mnu_view_att_multi"
        Me.mnu_view_att_multi.Size = New System.Drawing.Size(326, 22)
        Me.mnu_view_att_multi.Text = "Show Multivalued Attributes"
        '
        'mnu_view_sep3
        '
        Me.mnu_view_sep3.Name = "mnu_view_sep3"
        Me.mnu_view_sep3.Size = New System.Drawing.Size(228, 6)
        '
        'mnu_view_reload
        '
        Me.mnu_view_reload.Image = CType(resources.GetObject("mnu_view_reload.Image"), System.Drawing.Image)
        Me.mnu_view_reload.Name = "mnu_view_reload"
        Me.mnu_view_reload.ShortcutKeyDisplayString = "F5"
        Me.mnu_view_reload.Size = New System.Drawing.Size(231, 22)
        Me.mnu_view_reload.Text = "Refresh"
        '
        'mnu_view_reload_entiretree
        '
        Me.mnu_view_reload_entiretree.Image = CType(resources.GetObject("mnu_view_reload_entiretree.Image"), System.Drawing.Image)
        Me.mnu_view_reload_entiretree.Name = "mnu_view_reload_entiretree"
        Me.mnu_view_reload_entiretree.ShortcutKeyDisplayString = ""
        Me.mnu_view_reload_entiretree.Size = New System.Drawing.Size(231, 22)
        Me.mnu_view_reload_entiretree.Text = "Reload Entire Tree"
        '
        'mnu_fav
        '
        Me.mnu_fav.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_fav_add, Me.mnu_fav_org, Me.mnu_fav_sort, Me.mnu_fav_sep1})
        Me.mnu_fav.Name = "mnu_fav"
        Me.mnu_fav.Size = New System.Drawing.Size(66, 20)
        Me.mnu_fav.Text = "&Favorites"
        '
        'mnu_fav_add
        '
        Me.mnu_fav_add.Name = "mnu_fav_add"
        Me.mnu_fav_add.Size = New System.Drawing.Size(171, 22)
        Me.mnu_fav_add.Tag = " "
        Me.mnu_fav_add.Text = "&Add to Favorites"
        '
        'mnu_fav_org
        '
        Me.mnu_fav_org.Name = "mnu_fav_org"
        Me.mnu_fav_org.Size = New System.Drawing.Size(171, 22)
        Me.mnu_fav_org.Tag = " "
        Me.mnu_fav_org.Text = "&Organize Favorites"
        '
        'mnu_fav_sort
        '
        Me.mnu_fav_sort.Name = "mnu_fav_sort"
        Me.mnu_fav_sort.Size = New System.Drawing.Size(171, 22)
        Me.mnu_fav_sort.Tag = " "
        Me.mnu_fav_sort.Text = "Sort by Name"
        '
        'mnu_fav_sep1
        '
        Me.mnu_fav_sep1.Name = "mnu_fav_sep1"
        Me.mnu_fav_sep1.Size = New System.Drawing.Size(168, 6)
        '
        'mnu_tools
        '
        Me.mnu_tools.Checked = True
        Me.mnu_tools.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnu_tools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_tools_usefilterfac, Me.mnu_tools_cmp_1, Me.mnu_tools_cmp_2, Me.mnu_tools_sep1, Me.mnu_tools_export_lst, Me.mnu_tools_export_att, Me.mnu_tools_import, Me.mnu_tools_sep2, Me.mnu_tools_report_fac, Me.mnu_tools_openfilterfac, Me.mnu_tools_pipefac, Me.mnu_tools_sep3, Me.mnu_addons, Me.mnu_tools_options})
        Me.mnu_tools.Name = "mnu_tools"
        Me.mnu_tools.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnu_tools.Size = New System.Drawing.Size(48, 20)
        Me.mnu_tools.Text = "&Tools"
        '
        'mnu_tools_usefilterfac
        '
        Me.mnu_tools_usefilterfac.Name = "mnu_tools_usefilterfac"
        Me.mnu_tools_usefilterfac.Size = New System.Drawing.Size(237, 22)
        Me.mnu_tools_usefilterfac.Text = "Use Attribute in FilterFactory"
        '
        'mnu_tools_cmp_1
        '
        Me.mnu_tools_cmp_1.Name = "mnu_tools_cmp_1"
        Me.mnu_tools_cmp_1.Size = New System.Drawing.Size(237, 22)
        Me.mnu_tools_cmp_1.Text = "Select for Compare (Left Side)"
        '
        'mnu_tools_cmp_2
        '
        Me.mnu_tools_cmp_2.Name = "mnu_tools_cmp_2"
        Me.mnu_tools_cmp_2.Size = New System.Drawing.Size(237, 22)
        Me.mnu_tools_cmp_2.Text = "Compare with..."
        '
        'mnu_tools_sep1
        '
        Me.mnu_tools_sep1.Name = "mnu_tools_sep1"
        Me.mnu_tools_sep1.Size = New System.Drawing.Size(234, 6)
        '
        'mnu_tools_export_lst
        '
        Me.mnu_tools_export_lst.Name = "mnu_tools_export_lst"
        Me.mnu_tools_export_lst.Size = New System.Drawing.Size(237, 22)
        Me.mnu_tools_export_lst.Text = "Directory Export - Object List"
        '
        'mnu_tools_export_att
        '
        Me.mnu_tools_export_att.Name = "mnu_tools_export_att"
        Me.mnu_tools_export_att.RightToLeftAutoMirrorImage = True
        Me.mnu_tools_export_att.Size = New System.Drawing.Size(237, 22)
        Me.mnu_tools_export_att.Text = "Directory Export - Attribute List"
        '
        'mnu_tools_import
        '
        Me.mnu_tools_import.Name = "mnu_tools_import"
        Me.mnu_tools_import.Size = New System.Drawing.Size(237, 22)
        Me.mnu_tools_import.Text = "Directory &Import - LDIF"
        '
        'mnu_tools_sep2
        '
        Me.mnu_tools_sep2.Name = "mnu_tools_sep2"
        Me.mnu_tools_sep2.Size = New System.Drawing.Size(234, 6)
        '
        'mnu_tools_report_fac
        '
        Me.mnu_tools_report_fac.Enabled = False
        Me.mnu_tools_report_fac.Name = "mnu_tools_report_fac"
        Me.mnu_tools_report_fac.ShortcutKeyDisplayString = "Ctrl+R"
        Me.mnu_tools_report_fac.Size = New System.Drawing.Size(237, 22)
        Me.mnu_tools_report_fac.Text = "&Report Factory"
        Me.mnu_tools_report_fac.Visible = False
        '
        'mnu_tools_openfilterfac
        '
        Me.mnu_tools_openfilterfac.Name = "mnu_tools_openfilterfac"
        Me.mnu_tools_openfilterfac.ShortcutKeyDisplayString = "Ctrl+I"
        Me.mnu_tools_openfilterfac.Size = New System.Drawing.Size(237, 22)
        Me.mnu_tools_openfilterfac.Text = "&Filter Factory"
        '
        'mnu_tools_pipefac
        '
        Me.mnu_tools_pipefac.Name = "mnu_tools_pipefac"
        Me.mnu_tools_pipefac.ShortcutKeyDisplayString = "Ctrl+P"
        Me.mnu_tools_pipefac.Size = New System.Drawing.Size(237, 22)
        Me.mnu_tools_pipefac.Text = "&Pipe Factory"
        '
        'mnu_tools_sep3
        '
        Me.mnu_tools_sep3.Name = "mnu_tools_sep3"
        Me.mnu_tools_sep3.Size = New System.Drawing.Size(234, 6)
        '
        'mnu_addons
        '
        Me.mnu_addons.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_tools_currentsidresolve, sep_tools, Me.mnu_tools_convert_int, Me.mnu_tools_convert_hex, Me.mnu_tools_convert_guids, Me.mnu_tools_convert_sids})
        Me.mnu_addons.Name = "mnu_addons"
        Me.mnu_addons.Size = New System.Drawing.Size(237, 22)
        Me.mnu_addons.Text = "Additional Infos/Tools"
        '
        'mnu_tools_currentsidresolve
        '
        Me.mnu_tools_currentsidresolve.Name = "mnu_tools_currentsidresolve"
        Me.mnu_tools_currentsidresolve.Size = New System.Drawing.Size(308, 22)
        Me.mnu_tools_currentsidresolve.Text = "Resolve SID Attributes to Objects"
        '
        'mnu_tools_convert_int
        '
        Me.mnu_tools_convert_int.Name = "mnu_tools_convert_int"
        Me.mnu_tools_convert_int.Size = New System.Drawing.Size(308, 22)
        Me.mnu_tools_convert_int.Text = "Converter for Numeric Values (Dec/Hex/Bin)"
        '
        'mnu_tools_convert_hex
        '
        Me.mnu_tools_convert_hex.Name = "mnu_tools_convert_hex"
        Me.mnu_tools_convert_hex.Size = New System.Drawing.Size(308, 22)
        Me.mnu_tools_convert_hex.Text = "Converter/Editor for Hex <-> TEXT"
        '
        'mnu_tools_convert_guids
        '
        Me.mnu_tools_convert_guids.Name = "mnu_tools_convert_guids"
        Me.mnu_tools_convert_guids.Size = New System.Drawing.Size(308, 22)
        Me.mnu_tools_convert_guids.Text = "Converter for GUIDs"
        '
        'mnu_tools_convert_sids
        '
        Me.mnu_tools_convert_sids.Name = "mnu_tools_convert_sids"
        Me.mnu_tools_convert_sids.Size = New System.Drawing.Size(308, 22)
        Me.mnu_tools_convert_sids.Text = "Converter for SIDs"
        '
        'mnu_tools_options
        '
        Me.mnu_tools_options.Name = "mnu_tools_options"
        Me.mnu_tools_options.Size = New System.Drawing.Size(237, 22)
        Me.mnu_tools_options.Text = "&Options"
        '
        'mnu_help
        '
        Me.mnu_help.CheckOnClick = True
        Me.mnu_help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_help_index, Me.mnu_help_search, Me.mnu_help_sep1, Me.mnu_help_onlinesupport, Me.mnu_help_updates, Me.mnu_help_license, Me.mnu_help_about})
        Me.mnu_help.Name = "mnu_help"
        Me.mnu_help.Size = New System.Drawing.Size(44, 20)
        Me.mnu_help.Text = "&Help"
        '
        'mnu_help_index
        '
        Me.mnu_help_index.Image = CType(resources.GetObject("mnu_help_index.Image"), System.Drawing.Image)
        Me.mnu_help_index.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnu_help_index.Name = "mnu_help_index"
        Me.mnu_help_index.Size = New System.Drawing.Size(202, 22)
        Me.mnu_help_index.Text = "&Index"
        '
        'mnu_help_search
        '
        Me.mnu_help_search.Image = CType(resources.GetObject("mnu_help_search.Image"), System.Drawing.Image)
        Me.mnu_help_search.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnu_help_search.Name = "mnu_help_search"
        Me.mnu_help_search.Size = New System.Drawing.Size(202, 22)
        Me.mnu_help_search.Text = "&Search"
        '
        'mnu_help_sep1
        '
        Me.mnu_help_sep1.Name = "mnu_help_sep1"
        Me.mnu_help_sep1.Size = New System.Drawing.Size(199, 6)
        '
        'mnu_help_onlinesupport
        '
        Me.mnu_help_onlinesupport.Name = "mnu_help_onlinesupport"
        Me.mnu_help_onlinesupport.Size = New System.Drawing.Size(202, 22)
        Me.mnu_help_onlinesupport.Text = "Online Support"
        '
        'mnu_help_updates
        '
        Me.mnu_help_updates.Name = "mnu_help_updates"
        Me.mnu_help_updates.Size = New System.Drawing.Size(202, 22)
        Me.mnu_help_updates.Text = "Check for Updates"
        '
        'mnu_help_license
        '
        Me.mnu_help_license.Name = "mnu_help_license"
        Me.mnu_help_license.Size = New System.Drawing.Size(202, 22)
        Me.mnu_help_license.Text = "Activate existing License"
        '
        'mnu_help_about
        '
        Me.mnu_help_about.Image = CType(resources.GetObject("mnu_help_about.Image"), System.Drawing.Image)
        Me.mnu_help_about.Name = "mnu_help_about"
        Me.mnu_help_about.Size = New System.Drawing.Size(202, 22)
        Me.mnu_help_about.Text = "&About..."
        '
        'pnl_main
        '
        Me.pnl_main.ColumnCount = 1
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.Controls.Add(Me.mnu_top, 0, 0)
        Me.pnl_main.Controls.Add(Me.mnu_adr, 0, 1)
        Me.pnl_main.Controls.Add(Me.pnl_horizontal, 0, 2)
        Me.pnl_main.Controls.Add(Me.pnl_bottom, 0, 3)
        Me.pnl_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.RowCount = 4
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnl_main.Size = New System.Drawing.Size(1076, 706)
        Me.pnl_main.TabIndex = 0
        '
        'mnu_adr
        '
        Me.mnu_adr.AllowMerge = False
        Me.mnu_adr.AutoSize = False
        Me.mnu_adr.BackColor = System.Drawing.SystemColors.Control
        Me.mnu_adr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mnu_adr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.mnu_adr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_back, Me.btn_back_disabled, Me.btn_fwd_disabled, Me.btn_fwd, Me.lbl_adr_left, Me.cmb_adr, Me.btn_goto})
        Me.mnu_adr.Location = New System.Drawing.Point(0, 24)
        Me.mnu_adr.Name = "mnu_adr"
        Me.mnu_adr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.mnu_adr.Size = New System.Drawing.Size(1076, 26)
        Me.mnu_adr.TabIndex = 1
        Me.mnu_adr.TabStop = True
        '
        'btn_back
        '
        Me.btn_back.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_back.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_back.Image = CType(resources.GetObject("btn_back.Image"), System.Drawing.Image)
        Me.btn_back.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btn_back.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_back.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_back.Name = "btn_back"
        Me.btn_back.Size = New System.Drawing.Size(24, 26)
        Me.btn_back.Text = "Go to the last object"
        Me.btn_back.Visible = False
        '
        'btn_back_disabled
        '
        Me.btn_back_disabled.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_back_disabled.Image = CType(resources.GetObject("btn_back_disabled.Image"), System.Drawing.Image)
        Me.btn_back_disabled.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btn_back_disabled.Margin = New System.Windows.Forms.Padding(2, 2, 2, 1)
        Me.btn_back_disabled.Name = "btn_back_disabled"
        Me.btn_back_disabled.Size = New System.Drawing.Size(20, 23)
        Me.btn_back_disabled.Text = "Go to the last object"
        '
        'btn_fwd_disabled
        '
        Me.btn_fwd_disabled.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_fwd_disabled.Image = CType(resources.GetObject("btn_fwd_disabled.Image"), System.Drawing.Image)
        Me.btn_fwd_disabled.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btn_fwd_disabled.Margin = New System.Windows.Forms.Padding(2, 2, 2, 1)
        Me.btn_fwd_disabled.Name = "btn_fwd_disabled"
        Me.btn_fwd_disabled.Size = New System.Drawing.Size(20, 23)
        Me.btn_fwd_disabled.Text = "Go to the next object"
        '
        'btn_fwd
        '
        Me.btn_fwd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_fwd.Image = CType(resources.GetObject("btn_fwd.Image"), System.Drawing.Image)
        Me.btn_fwd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btn_fwd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_fwd.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_fwd.Name = "btn_fwd"
        Me.btn_fwd.Size = New System.Drawing.Size(24, 26)
        Me.btn_fwd.Text = "Go to the next object"
        Me.btn_fwd.Visible = False
        '
        'lbl_adr_left
        '
        Me.lbl_adr_left.Margin = New System.Windows.Forms.Padding(5)
        Me.lbl_adr_left.Name = "lbl_adr_left"
        Me.lbl_adr_left.Size = New System.Drawing.Size(42, 16)
        Me.lbl_adr_left.Text = "Object"
        '
        'cmb_adr
        '
        Me.cmb_adr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_adr.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmb_adr.AutoSize = False
        Me.cmb_adr.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmb_adr.Name = "cmb_adr"
        Me.cmb_adr.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.cmb_adr.Size = New System.Drawing.Size(600, 23)
        Me.cmb_adr.Sorted = True
        '
        'btn_goto
        '
        Me.btn_goto.Image = CType(resources.GetObject("btn_goto.Image"), System.Drawing.Image)
        Me.btn_goto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_goto.Name = "btn_goto"
        Me.btn_goto.Size = New System.Drawing.Size(56, 23)
        Me.btn_goto.Text = "Go to"
        '
        'pnl_horizontal
        '
        Me.pnl_horizontal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_horizontal.Location = New System.Drawing.Point(0, 50)
        Me.pnl_horizontal.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_horizontal.Name = "pnl_horizontal"
        Me.pnl_horizontal.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'pnl_horizontal.Panel1
        '
        Me.pnl_horizontal.Panel1.Controls.Add(Me.pnl_left)
        '
        'pnl_horizontal.Panel2
        '
        Me.pnl_horizontal.Panel2.Controls.Add(Me.pic_ssl)
        Me.pnl_horizontal.Panel2.Controls.Add(Me.btn_cancel)
        Me.pnl_horizontal.Panel2.Controls.Add(Me.btn_ok)
        Me.pnl_horizontal.Size = New System.Drawing.Size(1076, 636)
        Me.pnl_horizontal.SplitterDistance = 360
        Me.pnl_horizontal.TabIndex = 2
        Me.pnl_horizontal.TabStop = False
        '
        'pnl_left
        '
        Me.pnl_left.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_left.Location = New System.Drawing.Point(0, 0)
        Me.pnl_left.Name = "pnl_left"
        '
        'pnl_left.Panel1
        '
        Me.pnl_left.Panel1.Controls.Add(Me.pnl_trv)
        Me.pnl_left.Panel1MinSize = 120
        '
        'pnl_left.Panel2
        '
        Me.pnl_left.Panel2.Controls.Add(Me.pnl_right)
        Me.pnl_left.Panel2MinSize = 100
        Me.pnl_left.Size = New System.Drawing.Size(1076, 360)
        Me.pnl_left.SplitterDistance = 196
        Me.pnl_left.TabIndex = 0
        Me.pnl_left.TabStop = False
        '
        'pnl_trv
        '
        Me.pnl_trv.ColumnCount = 1
        Me.pnl_trv.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_trv.Controls.Add(Me.mnu_trv, 0, 0)
        Me.pnl_trv.Controls.Add(Me.lbl_trv, 0, 1)
        Me.pnl_trv.Controls.Add(Me.trv, 0, 2)
        Me.pnl_trv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_trv.Location = New System.Drawing.Point(0, 0)
        Me.pnl_trv.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_trv.MinimumSize = New System.Drawing.Size(120, 0)
        Me.pnl_trv.Name = "pnl_trv"
        Me.pnl_trv.RowCount = 3
        Me.pnl_trv.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.pnl_trv.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.pnl_trv.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_trv.Size = New System.Drawing.Size(196, 360)
        Me.pnl_trv.TabIndex = 0
        '
        'pnl_right
        '
        Me.pnl_right.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_right.Location = New System.Drawing.Point(0, 0)
        Me.pnl_right.Name = "pnl_right"
        '
        'pnl_right.Panel1
        '
        Me.pnl_right.Panel1.Controls.Add(Me.pnl_lst)
        Me.pnl_right.Panel1MinSize = 135
        '
        'pnl_right.Panel2
        '
        Me.pnl_right.Panel2.Controls.Add(Me.pnl_att)
        Me.pnl_right.Panel2MinSize = 130
        Me.pnl_right.Size = New System.Drawing.Size(876, 360)
        Me.pnl_right.SplitterDistance = 587
        Me.pnl_right.TabIndex = 0
        Me.pnl_right.TabStop = False
        '
        'pnl_lst
        '
        Me.pnl_lst.ColumnCount = 1
        Me.pnl_lst.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_lst.Controls.Add(Me.lst, 0, 2)
        Me.pnl_lst.Controls.Add(Me.lbl_lst, 0, 1)
        Me.pnl_lst.Controls.Add(Me.pnl_lst_buttons, 0, 0)
        Me.pnl_lst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_lst.Location = New System.Drawing.Point(0, 0)
        Me.pnl_lst.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_lst.Name = "pnl_lst"
        Me.pnl_lst.RowCount = 3
        Me.pnl_lst.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.pnl_lst.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.pnl_lst.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_lst.Size = New System.Drawing.Size(587, 360)
        Me.pnl_lst.TabIndex = 1
        '
        'pnl_lst_buttons
        '
        Me.pnl_lst_buttons.ColumnCount = 2
        Me.pnl_lst_buttons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.pnl_lst_buttons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.pnl_lst_buttons.Controls.Add(Me.mnu_lst_l, 0, 0)
        Me.pnl_lst_buttons.Controls.Add(Me.mnu_lst_r, 1, 0)
        Me.pnl_lst_buttons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_lst_buttons.Location = New System.Drawing.Point(0, 0)
        Me.pnl_lst_buttons.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_lst_buttons.Name = "pnl_lst_buttons"
        Me.pnl_lst_buttons.RowCount = 1
        Me.pnl_lst_buttons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_lst_buttons.Size = New System.Drawing.Size(587, 25)
        Me.pnl_lst_buttons.TabIndex = 2
        '
        'mnu_lst_r
        '
        Me.mnu_lst_r.BackColor = System.Drawing.SystemColors.Control
        Me.mnu_lst_r.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mnu_lst_r.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.mnu_lst_r.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_att_explode_d, Me.btn_att_reload_d, Me.btn_att_addatt_d, Me.btn_att_add_d, Me.btn_att_remove_d, Me.btn_att_filled_d, Me.btn_att_multi_d, Me.btn_att_filter_d})
        Me.mnu_lst_r.Location = New System.Drawing.Point(381, 0)
        Me.mnu_lst_r.Name = "mnu_lst_r"
        Me.mnu_lst_r.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.mnu_lst_r.Size = New System.Drawing.Size(206, 25)
        Me.mnu_lst_r.TabIndex = 2
        '
        'btn_att_explode_d
        '
        Me.btn_att_explode_d.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_explode_d.Image = CType(resources.GetObject("btn_att_explode_d.Image"), System.Drawing.Image)
        Me.btn_att_explode_d.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_explode_d.Name = "btn_att_explode_d"
        Me.btn_att_explode_d.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_explode_d.Text = "Toggle attribute list position (right side / bottom)"
        '
        'btn_att_reload_d
        '
        Me.btn_att_reload_d.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_reload_d.Image = CType(resources.GetObject("btn_att_reload_d.Image"), System.Drawing.Image)
        Me.btn_att_reload_d.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_reload_d.Name = "btn_att_reload_d"
        Me.btn_att_reload_d.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_reload_d.Text = "Reload attribute info"
        '
        'btn_att_addatt_d
        '
        Me.btn_att_addatt_d.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_addatt_d.Image = CType(resources.GetObject("btn_att_addatt_d.Image"), System.Drawing.Image)
        Me.btn_att_addatt_d.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_addatt_d.Name = "btn_att_addatt_d"
        Me.btn_att_addatt_d.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_addatt_d.Text = "Add new attribute"
        '
        'btn_att_add_d
        '
        Me.btn_att_add_d.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_add_d.Image = CType(resources.GetObject("btn_att_add_d.Image"), System.Drawing.Image)
        Me.btn_att_add_d.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_add_d.Name = "btn_att_add_d"
        Me.btn_att_add_d.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_add_d.Text = "Add attribute element to array"
        '
        'btn_att_remove_d
        '
        Me.btn_att_remove_d.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_remove_d.Image = CType(resources.GetObject("btn_att_remove_d.Image"), System.Drawing.Image)
        Me.btn_att_remove_d.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_remove_d.Name = "btn_att_remove_d"
        Me.btn_att_remove_d.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_remove_d.Text = "Remove attribute"
        '
        'btn_att_filled_d
        '
        Me.btn_att_filled_d.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_filled_d.Image = CType(resources.GetObject("btn_att_filled_d.Image"), System.Drawing.Image)
        Me.btn_att_filled_d.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_filled_d.Name = "btn_att_filled_d"
        Me.btn_att_filled_d.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_filled_d.Text = "Show only attributes that have values"
        '
        'btn_att_multi_d
        '
        Me.btn_att_multi_d.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_multi_d.Image = CType(resources.GetObject("btn_att_multi_d.Image"), System.Drawing.Image)
        Me.btn_att_multi_d.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_multi_d.Name = "btn_att_multi_d"
        Me.btn_att_multi_d.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_multi_d.Text = "Show multivalued attributes"
        '
        'btn_att_filter_d
        '
        Me.btn_att_filter_d.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_filter_d.Image = CType(resources.GetObject("btn_att_filter_d.Image"), System.Drawing.Image)
        Me.btn_att_filter_d.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_filter_d.Name = "btn_att_filter_d"
        Me.btn_att_filter_d.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_filter_d.Text = "Set attribute list filter"
        '
        'pnl_att
        '
        Me.pnl_att.ColumnCount = 1
        Me.pnl_att.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_att.Controls.Add(Me.lbl_att, 0, 1)
        Me.pnl_att.Controls.Add(Me.att, 0, 2)
        Me.pnl_att.Controls.Add(Me.mnu_att, 0, 0)
        Me.pnl_att.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_att.Location = New System.Drawing.Point(0, 0)
        Me.pnl_att.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_att.Name = "pnl_att"
        Me.pnl_att.RowCount = 3
        Me.pnl_att.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.pnl_att.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.pnl_att.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_att.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnl_att.Size = New System.Drawing.Size(285, 360)
        Me.pnl_att.TabIndex = 2
        '
        'lbl_att
        '
        Me.lbl_att.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_att.Location = New System.Drawing.Point(5, 25)
        Me.lbl_att.Margin = New System.Windows.Forms.Padding(5, 0, 3, 0)
        Me.lbl_att.MinimumSize = New System.Drawing.Size(43, 0)
        Me.lbl_att.Name = "lbl_att"
        Me.lbl_att.Size = New System.Drawing.Size(130, 18)
        Me.lbl_att.TabIndex = 3
        Me.lbl_att.Text = "Attributes"
        Me.lbl_att.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'att
        '
        Me.att.AllowColumnReorder = True
        Me.att.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.column_attr, Me.column_value, Me.column_type, Me.column_size, Me.column_single, Me.column_must, Me.column_ro, Me.column_op_idx})
        Me.att.ContextMenuStrip = Me.ctx_att
        Me.att.Dock = System.Windows.Forms.DockStyle.Fill
        Me.att.FullRowSelect = True
        Me.att.HideSelection = False
        Me.att.Location = New System.Drawing.Point(1, 45)
        Me.att.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.att.Name = "att"
        Me.att.ShowItemToolTips = True
        Me.att.Size = New System.Drawing.Size(283, 314)
        Me.att.SmallImageList = Me.img_att
        Me.att.TabIndex = 0
        Me.att.UseCompatibleStateImageBehavior = False
        Me.att.View = System.Windows.Forms.View.Details
        '
        'column_attr
        '
        Me.column_attr.Tag = ""
        Me.column_attr.Text = "Attribute"
        Me.column_attr.Width = 57
        '
        'column_value
        '
        Me.column_value.Text = "Value"
        Me.column_value.Width = 39
        '
        'column_type
        '
        Me.column_type.Text = "Type"
        Me.column_type.Width = 51
        '
        'column_size
        '
        Me.column_size.Text = "Size"
        Me.column_size.Width = 43
        '
        'column_single
        '
        Me.column_single.Text = "Single"
        Me.column_single.Width = 43
        '
        'column_must
        '
        Me.column_must.Text = "Must"
        Me.column_must.Width = 43
        '
        'column_ro
        '
        Me.column_ro.Text = "R/O"
        Me.column_ro.Width = 43
        '
        'column_op_idx
        '
        Me.column_op_idx.Text = "Op"
        Me.column_op_idx.Width = 43
        '
        'ctx_att
        '
        Me.ctx_att.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctx_att_edit, Me.ctx_att_quick, Me.ctx_att_filter, Me.ctx_att_addcolm, Me.ctx_att_filterdisplay, Me.ctx_att_jump, Me.ctx_att_sep1, Me.ctx_att_export, Me.ctx_att_sep2, Me.ctx_att_addattribute, Me.ctx_att_addmember, Me.ctx_att_removeatt, Me.ctx_att_empty_value, Me.ctx_att_sep3, Me.ctx_att_cpy_name, Me.ctx_att_copy_value, Me.ctx_att_sep4, Me.ctx_att_sidresolve, Me.ctx_att_hex, Me.ctx_att_multi, Me.ctx_att_filled})
        Me.ctx_att.Name = "ctx_trv"
        Me.ctx_att.ShowImageMargin = False
        Me.ctx_att.Size = New System.Drawing.Size(207, 402)
        '
        'ctx_att_edit
        '
        Me.ctx_att_edit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctx_att_edit.Name = "ctx_att_edit"
        Me.ctx_att_edit.ShortcutKeyDisplayString = "Enter"
        Me.ctx_att_edit.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_edit.Text = "Edit Value"
        '
        'ctx_att_quick
        '
        Me.ctx_att_quick.Name = "ctx_att_quick"
        Me.ctx_att_quick.ShortcutKeyDisplayString = "F2"
        Me.ctx_att_quick.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_quick.Text = "Quick Edit Value"
        '
        'ctx_att_filter
        '
        Me.ctx_att_filter.Name = "ctx_att_filter"
        Me.ctx_att_filter.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_filter.Text = "Use in FilterFactory"
        '
        'ctx_att_addcolm
        '
        Me.ctx_att_addcolm.Name = "ctx_att_addcolm"
        Me.ctx_att_addcolm.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_addcolm.Text = "Use Attribute as List Column"
        '
        'ctx_att_filterdisplay
        '
        Me.ctx_att_filterdisplay.Name = "ctx_att_filterdisplay"
        Me.ctx_att_filterdisplay.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_filterdisplay.Text = "Filter Display for this Attribute"
        '
        'ctx_att_jump
        '
        Me.ctx_att_jump.Name = "ctx_att_jump"
        Me.ctx_att_jump.ShortcutKeyDisplayString = "Ctrl+J"
        Me.ctx_att_jump.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_jump.Text = "Jump to Object"
        '
        'ctx_att_sep1
        '
        Me.ctx_att_sep1.Name = "ctx_att_sep1"
        Me.ctx_att_sep1.Size = New System.Drawing.Size(203, 6)
        '
        'ctx_att_export
        '
        Me.ctx_att_export.Name = "ctx_att_export"
        Me.ctx_att_export.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_export.Text = "Export attributes"
        '
        'ctx_att_sep2
        '
        Me.ctx_att_sep2.Name = "ctx_att_sep2"
        Me.ctx_att_sep2.Size = New System.Drawing.Size(203, 6)
        '
        'ctx_att_addattribute
        '
        Me.ctx_att_addattribute.Name = "ctx_att_addattribute"
        Me.ctx_att_addattribute.ShortcutKeyDisplayString = "Ins"
        Me.ctx_att_addattribute.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_addattribute.Text = "Add New Attribute"
        '
        'ctx_att_addmember
        '
        Me.ctx_att_addmember.Name = "ctx_att_addmember"
        Me.ctx_att_addmember.ShortcutKeyDisplayString = "+"
        Me.ctx_att_addmember.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_addmember.Text = "Add Array Element"
        '
        'ctx_att_removeatt
        '
        Me.ctx_att_removeatt.Name = "ctx_att_removeatt"
        Me.ctx_att_removeatt.ShortcutKeyDisplayString = "Del"
        Me.ctx_att_removeatt.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_removeatt.Text = "Remove Attribute"
        '
        'ctx_att_empty_value
        '
        Me.ctx_att_empty_value.Name = "ctx_att_empty_value"
        Me.ctx_att_empty_value.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_empty_value.Text = "Set empty value"
        '
        'ctx_att_sep3
        '
        Me.ctx_att_sep3.Name = "ctx_att_sep3"
        Me.ctx_att_sep3.Size = New System.Drawing.Size(203, 6)
        '
        'ctx_att_cpy_name
        '
        Me.ctx_att_cpy_name.Name = "ctx_att_cpy_name"
        Me.ctx_att_cpy_name.ShortcutKeyDisplayString = "Ctrl+D"
        Me.ctx_att_cpy_name.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_cpy_name.Text = "Copy Attribute Name"
        '
        'ctx_att_copy_value
        '
        Me.ctx_att_copy_value.Name = "ctx_att_copy_value"
        Me.ctx_att_copy_value.ShortcutKeyDisplayString = "Ctrl+C"
        Me.ctx_att_copy_value.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_copy_value.Text = "Copy Attribute Value"
        '
        'ctx_att_sep4
        '
        Me.ctx_att_sep4.Name = "ctx_att_sep4"
        Me.ctx_att_sep4.Size = New System.Drawing.Size(203, 6)
        '
        'ctx_att_sidresolve
        '
        Me.ctx_att_sidresolve.Name = "ctx_att_sidresolve"
        Me.ctx_att_sidresolve.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_sidresolve.Text = "Resolve SIDs to Objects"
        '
        'ctx_att_hex
        '
        Me.ctx_att_hex.Name = "ctx_att_hex"
        Me.ctx_att_hex.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_hex.Text = "Toggle Hex / String Output"
        '
        'ctx_att_multi
        '
        Me.ctx_att_multi.Name = "ctx_att_multi"
        Me.ctx_att_multi.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_multi.Text = "Toggle Single / Multi Line"
        '
        'ctx_att_filled
        '
        Me.ctx_att_filled.Name = "ctx_att_filled"
        Me.ctx_att_filled.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_filled.Text = "Only Attributes with Values"
        '
        'img_att
        '
        Me.img_att.ImageStream = CType(resources.GetObject("img_att.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img_att.TransparentColor = System.Drawing.Color.Transparent
        Me.img_att.Images.SetKeyName(0, "Attr_Prov.png")
        Me.img_att.Images.SetKeyName(1, "Attr_Hex.png")
        Me.img_att.Images.SetKeyName(2, "Attr_Bool.png")
        Me.img_att.Images.SetKeyName(3, "Attr_Int.png")
        Me.img_att.Images.SetKeyName(4, "Attr_Text.png")
        Me.img_att.Images.SetKeyName(5, "Attr_DNString.png")
        Me.img_att.Images.SetKeyName(6, "Attr_Timer.png")
        Me.img_att.Images.SetKeyName(7, "Attr_ACL.png")
        Me.img_att.Images.SetKeyName(8, "Attr_Mail.png")
        Me.img_att.Images.SetKeyName(9, "Obj_Lock.png")
        Me.img_att.Images.SetKeyName(10, "Attr_Bitmap.png")
        '
        'mnu_att
        '
        Me.mnu_att.BackColor = System.Drawing.SystemColors.Control
        Me.mnu_att.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mnu_att.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.mnu_att.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_att_explode_r, Me.btn_att_reload_r, Me.btn_att_addatt_r, Me.btn_att_add_r, Me.btn_att_remove_r, Me.btn_att_filled_r, Me.btn_att_multi_r, Me.btn_att_filter_r})
        Me.mnu_att.Location = New System.Drawing.Point(0, 0)
        Me.mnu_att.Name = "mnu_att"
        Me.mnu_att.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.mnu_att.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.mnu_att.Size = New System.Drawing.Size(285, 25)
        Me.mnu_att.TabIndex = 0
        '
        'btn_att_explode_r
        '
        Me.btn_att_explode_r.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_explode_r.Image = CType(resources.GetObject("btn_att_explode_r.Image"), System.Drawing.Image)
        Me.btn_att_explode_r.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_explode_r.Name = "btn_att_explode_r"
        Me.btn_att_explode_r.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_explode_r.Text = "Toggle attribute list position (right side / bottom)"
        '
        'btn_att_reload_r
        '
        Me.btn_att_reload_r.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_reload_r.Image = CType(resources.GetObject("btn_att_reload_r.Image"), System.Drawing.Image)
        Me.btn_att_reload_r.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_reload_r.Name = "btn_att_reload_r"
        Me.btn_att_reload_r.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_reload_r.Text = "Reload attribute info"
        '
        'btn_att_addatt_r
        '
        Me.btn_att_addatt_r.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_addatt_r.Image = CType(resources.GetObject("btn_att_addatt_r.Image"), System.Drawing.Image)
        Me.btn_att_addatt_r.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_addatt_r.Name = "btn_att_addatt_r"
        Me.btn_att_addatt_r.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_addatt_r.Text = "Add new attribute"
        '
        'btn_att_add_r
        '
        Me.btn_att_add_r.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_add_r.Image = CType(resources.GetObject("btn_att_add_r.Image"), System.Drawing.Image)
        Me.btn_att_add_r.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_add_r.Name = "btn_att_add_r"
        Me.btn_att_add_r.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_add_r.Text = "Add attribute element to array"
        '
        'btn_att_remove_r
        '
        Me.btn_att_remove_r.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_remove_r.Image = CType(resources.GetObject("btn_att_remove_r.Image"), System.Drawing.Image)
        Me.btn_att_remove_r.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_remove_r.Name = "btn_att_remove_r"
        Me.btn_att_remove_r.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_remove_r.Text = "Remove attribute"
        '
        'btn_att_filled_r
        '
        Me.btn_att_filled_r.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_filled_r.Image = CType(resources.GetObject("btn_att_filled_r.Image"), System.Drawing.Image)
        Me.btn_att_filled_r.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_filled_r.Name = "btn_att_filled_r"
        Me.btn_att_filled_r.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_filled_r.Tag = ""
        Me.btn_att_filled_r.Text = "Show only attributes that have values"
        '
        'btn_att_multi_r
        '
        Me.btn_att_multi_r.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_multi_r.Image = CType(resources.GetObject("btn_att_multi_r.Image"), System.Drawing.Image)
        Me.btn_att_multi_r.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_multi_r.Name = "btn_att_multi_r"
        Me.btn_att_multi_r.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_multi_r.Text = "Show multivalued attributes"
        '
        'btn_att_filter_r
        '
        Me.btn_att_filter_r.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_filter_r.Image = CType(resources.GetObject("btn_att_filter_r.Image"), System.Drawing.Image)
        Me.btn_att_filter_r.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_filter_r.Name = "btn_att_filter_r"
        Me.btn_att_filter_r.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_filter_r.Text = "Set attribute list filter"
        '
        'pic_ssl
        '
        Me.pic_ssl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pic_ssl.Image = My.Resources.Resources.SSL
        Me.pic_ssl.Location = New System.Drawing.Point(717, 11)
        Me.pic_ssl.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_ssl.Name = "pic_ssl"
        Me.pic_ssl.Size = New System.Drawing.Size(26, 18)
        Me.pic_ssl.TabIndex = 2
        Me.pic_ssl.TabStop = False
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btn_cancel.Location = New System.Drawing.Point(851, 6)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 1
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btn_ok.Location = New System.Drawing.Point(770, 6)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.TabIndex = 0
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'pnl_bottom
        '
        Me.pnl_bottom.AutoSize = True
        Me.pnl_bottom.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.pnl_bottom.ColumnCount = 9
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 81.0!))
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 81.0!))
        Me.pnl_bottom.Controls.Add(Me.pgb_status2, 4, 0)
        Me.pnl_bottom.Controls.Add(Me.lbl_status3, 5, 0)
        Me.pnl_bottom.Controls.Add(Me.pgb_status1, 1, 0)
        Me.pnl_bottom.Controls.Add(Me.btn_abort, 2, 0)
        Me.pnl_bottom.Controls.Add(Me.lbl_status1, 0, 0)
        Me.pnl_bottom.Controls.Add(Me.lbl_status2, 3, 0)
        Me.pnl_bottom.Controls.Add(Me.lbl_ro_status, 6, 0)
        Me.pnl_bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_bottom.Location = New System.Drawing.Point(0, 686)
        Me.pnl_bottom.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_bottom.Name = "pnl_bottom"
        Me.pnl_bottom.RowCount = 1
        Me.pnl_bottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_bottom.Size = New System.Drawing.Size(1076, 20)
        Me.pnl_bottom.TabIndex = 2
        '
        'pgb_status2
        '
        Me.pgb_status2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pgb_status2.Location = New System.Drawing.Point(264, 4)
        Me.pgb_status2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 4)
        Me.pgb_status2.Name = "pgb_status2"
        Me.pgb_status2.Size = New System.Drawing.Size(120, 12)
        Me.pgb_status2.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pgb_status2.TabIndex = 5
        Me.pgb_status2.Visible = False
        '
        'lbl_status3
        '
        Me.lbl_status3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_status3.AutoSize = True
        Me.lbl_status3.Location = New System.Drawing.Point(397, 4)
        Me.lbl_status3.Margin = New System.Windows.Forms.Padding(10, 0, 3, 3)
        Me.lbl_status3.Name = "lbl_status3"
        Me.lbl_status3.Size = New System.Drawing.Size(43, 13)
        Me.lbl_status3.TabIndex = 5
        Me.lbl_status3.Text = "Status3"
        '
        'pgb_status1
        '
        Me.pgb_status1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pgb_status1.Location = New System.Drawing.Point(59, 4)
        Me.pgb_status1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 4)
        Me.pgb_status1.Name = "pgb_status1"
        Me.pgb_status1.Size = New System.Drawing.Size(120, 12)
        Me.pgb_status1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pgb_status1.TabIndex = 2
        Me.pgb_status1.Visible = False
        '
        'btn_abort
        '
        Me.btn_abort.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_abort.FlatAppearance.BorderSize = 0
        Me.btn_abort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_abort.Image = CType(resources.GetObject("btn_abort.Image"), System.Drawing.Image)
        Me.btn_abort.Location = New System.Drawing.Point(182, 0)
        Me.btn_abort.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.btn_abort.Name = "btn_abort"
        Me.btn_abort.Size = New System.Drawing.Size(20, 18)
        Me.btn_abort.TabIndex = 0
        Me.btn_abort.UseVisualStyleBackColor = True
        Me.btn_abort.Visible = False
        '
        'lbl_status1
        '
        Me.lbl_status1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_status1.AutoSize = True
        Me.lbl_status1.Location = New System.Drawing.Point(10, 4)
        Me.lbl_status1.Margin = New System.Windows.Forms.Padding(10, 0, 3, 3)
        Me.lbl_status1.Name = "lbl_status1"
        Me.lbl_status1.Size = New System.Drawing.Size(43, 13)
        Me.lbl_status1.TabIndex = 1
        Me.lbl_status1.Text = "Status1"
        '
        'lbl_status2
        '
        Me.lbl_status2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_status2.AutoSize = True
        Me.lbl_status2.Location = New System.Drawing.Point(212, 4)
        Me.lbl_status2.Margin = New System.Windows.Forms.Padding(10, 0, 3, 3)
        Me.lbl_status2.Name = "lbl_status2"
        Me.lbl_status2.Size = New System.Drawing.Size(46, 13)
        Me.lbl_status2.TabIndex = 3
        Me.lbl_status2.Text = "Status2 "
        '
        'lbl_ro_status
        '
        Me.lbl_ro_status.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl_ro_status.AutoSize = True
        Me.lbl_ro_status.BackColor = System.Drawing.Color.Red
        Me.lbl_ro_status.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ro_status.ForeColor = System.Drawing.Color.White
        Me.lbl_ro_status.Location = New System.Drawing.Point(839, 3)
        Me.lbl_ro_status.Name = "lbl_ro_status"
        Me.lbl_ro_status.Size = New System.Drawing.Size(72, 13)
        Me.lbl_ro_status.TabIndex = 6
        Me.lbl_ro_status.Text = "Write Mode"
        Me.lbl_ro_status.Visible = False
        '
        'timer_trv_focus
        '
        '
        'timer_lst_empty_click
        '
        '
        'timer_lst_focus
        '
        '
        'txt_edit
        '
        Me.txt_edit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_edit.Location = New System.Drawing.Point(831, 66)
        Me.txt_edit.Name = "txt_edit"
        Me.txt_edit.Size = New System.Drawing.Size(50, 20)
        Me.txt_edit.TabIndex = 4
        Me.txt_edit.Text = "Edit Box"
        Me.txt_edit.Visible = False
        '
        'timer_ro_buttons
        '
        Me.timer_ro_buttons.Interval = 1000
        '
        'timer_lst_keyjump
        '
        Me.timer_lst_keyjump.Interval = 1500
        '
        'timer_button
        '
        Me.timer_button.Interval = 500
        '
        'btn_down
        '
        Me.btn_down.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_down.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.btn_down.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_down.Image = CType(resources.GetObject("btn_down.Image"), System.Drawing.Image)
        Me.btn_down.Location = New System.Drawing.Point(556, 758)
        Me.btn_down.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_down.Name = "btn_down"
        Me.btn_down.Size = New System.Drawing.Size(100, 9)
        Me.btn_down.TabIndex = 3
        Me.btn_down.TabStop = False
        Me.btn_down.UseVisualStyleBackColor = False
        '
        'btn_left
        '
        Me.btn_left.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_left.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.btn_left.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_left.Image = CType(resources.GetObject("btn_left.Image"), System.Drawing.Image)
        Me.btn_left.Location = New System.Drawing.Point(143, 581)
        Me.btn_left.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_left.Name = "btn_left"
        Me.btn_left.Size = New System.Drawing.Size(9, 100)
        Me.btn_left.TabIndex = 1
        Me.btn_left.UseVisualStyleBackColor = False
        '
        'btn_right
        '
        Me.btn_right.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_right.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.btn_right.CausesValidation = False
        Me.btn_right.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_right.Image = CType(resources.GetObject("btn_right.Image"), System.Drawing.Image)
        Me.btn_right.Location = New System.Drawing.Point(1071, 581)
        Me.btn_right.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_right.Name = "btn_right"
        Me.btn_right.Size = New System.Drawing.Size(9, 100)
        Me.btn_right.TabIndex = 2
        Me.btn_right.TabStop = False
        Me.btn_right.UseMnemonic = False
        Me.btn_right.UseVisualStyleBackColor = False
        '
        'img_pipe
        '
        Me.img_pipe.ImageStream = CType(resources.GetObject("img_pipe.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img_pipe.TransparentColor = System.Drawing.Color.Transparent
        Me.img_pipe.Images.SetKeyName(0, "Cmd_Favorites.png")
        '
        'lex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1076, 706)
        Me.Controls.Add(Me.txt_edit)
        Me.Controls.Add(Me.btn_down)
        Me.Controls.Add(Me.btn_left)
        Me.Controls.Add(Me.btn_right)
        Me.Controls.Add(Me.pnl_main)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnu_top
        Me.MinimumSize = New System.Drawing.Size(470, 349)
        Me.Name = "lex"
        Me.Text = "LEX - The LDAP Explorer"
        Me.ctx_trv.ResumeLayout(False)
        Me.mnu_trv.ResumeLayout(False)
        Me.mnu_trv.PerformLayout()
        Me.mnu_lst_l.ResumeLayout(False)
        Me.mnu_lst_l.PerformLayout()
        Me.ctx_lst.ResumeLayout(False)
        Me.mnu_top.ResumeLayout(False)
        Me.mnu_top.PerformLayout()
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_main.PerformLayout()
        Me.mnu_adr.ResumeLayout(False)
        Me.mnu_adr.PerformLayout()
        Me.pnl_horizontal.Panel1.ResumeLayout(False)
        Me.pnl_horizontal.Panel2.ResumeLayout(False)
        Me.pnl_horizontal.ResumeLayout(False)
        Me.pnl_left.Panel1.ResumeLayout(False)
        Me.pnl_left.Panel2.ResumeLayout(False)
        Me.pnl_left.ResumeLayout(False)
        Me.pnl_trv.ResumeLayout(False)
        Me.pnl_right.Panel1.ResumeLayout(False)
        Me.pnl_right.Panel2.ResumeLayout(False)
        Me.pnl_right.ResumeLayout(False)
        Me.pnl_lst.ResumeLayout(False)
        Me.pnl_lst_buttons.ResumeLayout(False)
        Me.pnl_lst_buttons.PerformLayout()
        Me.mnu_lst_r.ResumeLayout(False)
        Me.mnu_lst_r.PerformLayout()
        Me.pnl_att.ResumeLayout(False)
        Me.pnl_att.PerformLayout()
        Me.ctx_att.ResumeLayout(False)
        Me.mnu_att.ResumeLayout(False)
        Me.mnu_att.PerformLayout()
        CType(Me.pic_ssl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_bottom.ResumeLayout(False)
        Me.pnl_bottom.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
