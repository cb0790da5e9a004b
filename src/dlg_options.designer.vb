Partial Class dlg_options
    Inherits System.Windows.Forms.Form

    ''' <summary> 
    ''' Required method for Designer support - do not modify 
    ''' the contents of this method with the code editor. 
    ''' </summary> 
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim GroupBox4 As System.Windows.Forms.GroupBox
        Dim GroupBox5 As System.Windows.Forms.GroupBox
        Dim GroupBox6 As System.Windows.Forms.GroupBox
        Dim line_dialogs As System.Windows.Forms.GroupBox
        Dim line_ldap_1 As System.Windows.Forms.GroupBox
        Dim line_ldap_2 As System.Windows.Forms.GroupBox
        Dim line_attr As System.Windows.Forms.GroupBox
        Dim line_objs As System.Windows.Forms.GroupBox
        Dim line_filter_2 As System.Windows.Forms.GroupBox
        Dim line_general_1 As System.Windows.Forms.GroupBox
        Dim sep_linked_1 As System.Windows.Forms.GroupBox
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_options))
        Me.pnl_buttons = New System.Windows.Forms.TableLayoutPanel
        Me.btn_ok = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.ctx_prof = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctx_prof_new = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_prof_save = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_prof_rename = New System.Windows.Forms.ToolStripMenuItem
        Me.ctx_prof_delete = New System.Windows.Forms.ToolStripMenuItem
        Me.img_pof = New System.Windows.Forms.ImageList(Me.components)
        Me.dlg_folder_browser = New System.Windows.Forms.FolderBrowserDialog
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.dlg_filter_save = New System.Windows.Forms.SaveFileDialog
        Me.dlg_filter_open = New System.Windows.Forms.OpenFileDialog
        Me.dlg_colors = New System.Windows.Forms.ColorDialog
        Me.tab_colors = New System.Windows.Forms.TabPage
        Me.line_colors = New System.Windows.Forms.GroupBox
        Me.lbl_colors = New System.Windows.Forms.Label
        Me.btn_color_reset = New System.Windows.Forms.Button
        Me.btn_color_must = New System.Windows.Forms.Button
        Me.lbl_color_must = New System.Windows.Forms.Label
        Me.lbl_color_text = New System.Windows.Forms.Label
        Me.btn_color_txt = New System.Windows.Forms.Button
        Me.btn_color_same = New System.Windows.Forms.Button
        Me.lbl_color_novalue = New System.Windows.Forms.Label
        Me.btn_color_novalue = New System.Windows.Forms.Button
        Me.lbl_color_same = New System.Windows.Forms.Label
        Me.btn_color_diff = New System.Windows.Forms.Button
        Me.lbl_color_diff = New System.Windows.Forms.Label
        Me.lbl_color = New System.Windows.Forms.Label
        Me.btn_color_changed = New System.Windows.Forms.Button
        Me.lbl_color_changed = New System.Windows.Forms.Label
        Me.tab_dialogs = New System.Windows.Forms.TabPage
        Me.chk_dlg_passclear_warn = New System.Windows.Forms.CheckBox
        Me.btn_dlg_reset = New System.Windows.Forms.Button
        Me.chk_dlg_ro_indicate = New System.Windows.Forms.CheckBox
        Me.chk_dlg_attrsetempty_warn = New System.Windows.Forms.CheckBox
        Me.chk_dlg_asksubtreeclone = New System.Windows.Forms.CheckBox
        Me.chk_dlg_ro_inform = New System.Windows.Forms.CheckBox
        Me.chk_dlg_subtreedelete_warn = New System.Windows.Forms.CheckBox
        Me.chk_dlg_objdelete_warn = New System.Windows.Forms.CheckBox
        Me.chk_dlg_attrremove_warn = New System.Windows.Forms.CheckBox
        Me.chk_dlg_filters_warn = New System.Windows.Forms.CheckBox
        Me.chk_dlg_ascii_warn = New System.Windows.Forms.CheckBox
        Me.lbl_dialogs_header = New System.Windows.Forms.Label
        Me.tab_syntaxes = New System.Windows.Forms.TabPage
        Me.btn_attr_GUID = New System.Windows.Forms.Button
        Me.lbl_syntax_guid_2 = New System.Windows.Forms.Label
        Me.lbl_syntax_guid_1 = New System.Windows.Forms.Label
        Me.line_syntax_4 = New System.Windows.Forms.GroupBox
        Me.btn_bitmap_attr = New System.Windows.Forms.Button
        Me.lbl_syntax_bitmap_2 = New System.Windows.Forms.Label
        Me.lbl_syntax_bitmap_1 = New System.Windows.Forms.Label
        Me.line_syntax_3 = New System.Windows.Forms.GroupBox
        Me.btn_binary_attr = New System.Windows.Forms.Button
        Me.lbl_syntax_bin2 = New System.Windows.Forms.Label
        Me.lbl_syntax_bin1 = New System.Windows.Forms.Label
        Me.line_syntax_5 = New System.Windows.Forms.GroupBox
        Me.lbl_syntax_pw3 = New System.Windows.Forms.Label
        Me.txt_syntax_pw = New System.Windows.Forms.TextBox
        Me.lbl_syntax_pw2 = New System.Windows.Forms.Label
        Me.lbl_syntax_pw1 = New System.Windows.Forms.Label
        Me.line_syntax_2 = New System.Windows.Forms.GroupBox
        Me.btn_msinterval_attr = New System.Windows.Forms.Button
        Me.lbl_msintervals = New System.Windows.Forms.Label
        Me.btn_msdatetime_attr = New System.Windows.Forms.Button
        Me.lbl_msdatetimes = New System.Windows.Forms.Label
        Me.lbl_interval_1 = New System.Windows.Forms.Label
        Me.line_syntax_1 = New System.Windows.Forms.GroupBox
        Me.btn_shortDNs = New System.Windows.Forms.Button
        Me.lbl_syntax_rdn_2 = New System.Windows.Forms.Label
        Me.tab_containers = New System.Windows.Forms.TabPage
        Me.lbl_container_3 = New System.Windows.Forms.Label
        Me.btn_cont_generic = New System.Windows.Forms.Button
        Me.lbl_container_2 = New System.Windows.Forms.Label
        Me.lbl_container_1 = New System.Windows.Forms.Label
        Me.line_container_1 = New System.Windows.Forms.GroupBox
        Me.lbl_pseudos_3 = New System.Windows.Forms.Label
        Me.btn_pseudo_generic = New System.Windows.Forms.Button
        Me.lbl_pseudos_2 = New System.Windows.Forms.Label
        Me.lbl_pseudos_1 = New System.Windows.Forms.Label
        Me.line_container_2 = New System.Windows.Forms.GroupBox
        Me.btn_cont_dirx = New System.Windows.Forms.Button
        Me.btn_cont_e55 = New System.Windows.Forms.Button
        Me.btn_cont_iplanet = New System.Windows.Forms.Button
        Me.btn_cont_edir = New System.Windows.Forms.Button
        Me.btn_cont_ads = New System.Windows.Forms.Button
        Me.btn_cont_openldap = New System.Windows.Forms.Button
        Me.btn_pseudo_e55 = New System.Windows.Forms.Button
        Me.btn_pseudo_dirx = New System.Windows.Forms.Button
        Me.btn_pseudo_iplanet = New System.Windows.Forms.Button
        Me.btn_pseudo_openldap = New System.Windows.Forms.Button
        Me.btn_pseudo_edir = New System.Windows.Forms.Button
        Me.btn_pseudo_ads = New System.Windows.Forms.Button
        Me.tab_ldap_settings = New System.Windows.Forms.TabPage
        Me.chk_show_multi_list = New System.Windows.Forms.CheckBox
        Me.lbl_ldapcon_timeout1 = New System.Windows.Forms.Label
        Me.lbl_ldapcon_timeout2 = New System.Windows.Forms.Label
        Me.txt_ldapcon_timeout = New System.Windows.Forms.TextBox
        Me.txt_pagesize = New System.Windows.Forms.TextBox
        Me.chk_converttime = New System.Windows.Forms.CheckBox
        Me.lbl_max_page_size = New System.Windows.Forms.Label
        Me.lbl_ldap_header_2 = New System.Windows.Forms.Label
        Me.chk_dontSortAtts = New System.Windows.Forms.CheckBox
        Me.btn_adjust = New System.Windows.Forms.Button
        Me.chk_pagedresults = New System.Windows.Forms.CheckBox
        Me.chk_use_schema = New System.Windows.Forms.CheckBox
        Me.chk_show_syntax = New System.Windows.Forms.CheckBox
        Me.lbl_ldap_header_1 = New System.Windows.Forms.Label
        Me.tab_attributes = New System.Windows.Forms.TabPage
        Me.rdb_attr_exclude = New System.Windows.Forms.RadioButton
        Me.rdb_attr_include = New System.Windows.Forms.RadioButton
        Me.rdb_attr_off = New System.Windows.Forms.RadioButton
        Me.lbl_attr_2 = New System.Windows.Forms.Label
        Me.btn_attr_add = New System.Windows.Forms.Button
        Me.btn_attr_select = New System.Windows.Forms.Button
        Me.btn_attr_delete = New System.Windows.Forms.Button
        Me.lst_attr = New System.Windows.Forms.ListBox
        Me.cmb_attr = New System.Windows.Forms.ComboBox
        Me.btn_loadattr = New System.Windows.Forms.Button
        Me.btn_saveattr = New System.Windows.Forms.Button
        Me.lbl_attr_1 = New System.Windows.Forms.Label
        Me.btn_loadattr_list = New System.Windows.Forms.Button
        Me.tab_objects = New System.Windows.Forms.TabPage
        Me.btn_filter_load = New System.Windows.Forms.Button
        Me.btn_edit = New System.Windows.Forms.Button
        Me.btn_filter_factory = New System.Windows.Forms.Button
        Me.txt_filter_fa = New System.Windows.Forms.TextBox
        Me.txt_filter_br = New System.Windows.Forms.TextBox
        Me.btn_filter_empty = New System.Windows.Forms.Button
        Me.btn_filter_construct = New System.Windows.Forms.Button
        Me.btn_filter_save = New System.Windows.Forms.Button
        Me.btn_filter_transfer = New System.Windows.Forms.Button
        Me.lbl_objs_2 = New System.Windows.Forms.Label
        Me.lbl_objs_3 = New System.Windows.Forms.Label
        Me.lbl_objs_1 = New System.Windows.Forms.Label
        Me.btn_load_list = New System.Windows.Forms.Button
        Me.tab_general = New System.Windows.Forms.TabPage
        Me.cmb_update = New System.Windows.Forms.ComboBox
        Me.btn_update = New System.Windows.Forms.Button
        Me.chk_update = New System.Windows.Forms.CheckBox
        Me.chk_readonlymode = New System.Windows.Forms.CheckBox
        Me.txt_files_prof = New System.Windows.Forms.TextBox
        Me.txt_files_cache = New System.Windows.Forms.TextBox
        Me.chk_autolastlogon = New System.Windows.Forms.CheckBox
        Me.lbl_conection = New System.Windows.Forms.Label
        Me.btn_files_all = New System.Windows.Forms.Button
        Me.lbl_files_cache = New System.Windows.Forms.Label
        Me.btn_files_cache = New System.Windows.Forms.Button
        Me.lbl_files_prof = New System.Windows.Forms.Label
        Me.btn_files_prof = New System.Windows.Forms.Button
        Me.line_general_2 = New System.Windows.Forms.GroupBox
        Me.lbl_files_header = New System.Windows.Forms.Label
        Me.tbc = New System.Windows.Forms.TabControl
        Me.tab_linked = New System.Windows.Forms.TabPage
        Me.lbl_linkedCount_Generic = New System.Windows.Forms.Label
        Me.lbl_linkedCount_E55 = New System.Windows.Forms.Label
        Me.lbl_linkedCount_DirX = New System.Windows.Forms.Label
        Me.lbl_linkedCount_iPlanet = New System.Windows.Forms.Label
        Me.lbl_linkedCount_EDir = New System.Windows.Forms.Label
        Me.lbl_linkedCount_ADS = New System.Windows.Forms.Label
        Me.lbl_linkedCount_OpenLDAP = New System.Windows.Forms.Label
        Me.lst_linked_generic = New System.Windows.Forms.ListBox
        Me.lbl_linked_9 = New System.Windows.Forms.Label
        Me.lst_linked_E55 = New System.Windows.Forms.ListBox
        Me.lbl_linked_8 = New System.Windows.Forms.Label
        Me.lst_linked_DirX = New System.Windows.Forms.ListBox
        Me.lbl_linked_7 = New System.Windows.Forms.Label
        Me.lst_linked_iPlanet = New System.Windows.Forms.ListBox
        Me.lbl_linked_6 = New System.Windows.Forms.Label
        Me.lst_linked_eDir = New System.Windows.Forms.ListBox
        Me.lbl_linked_5 = New System.Windows.Forms.Label
        Me.lst_linked_ADS = New System.Windows.Forms.ListBox
        Me.lbl_linked_4 = New System.Windows.Forms.Label
        Me.lst_linked_OpenLDAP = New System.Windows.Forms.ListBox
        Me.chk_linked = New System.Windows.Forms.CheckBox
        Me.lbl_linked_3 = New System.Windows.Forms.Label
        Me.btn_linked_generic = New System.Windows.Forms.Button
        Me.btn_linked_DirX = New System.Windows.Forms.Button
        Me.btn_linked_E55 = New System.Windows.Forms.Button
        Me.btn_linked_iPlanet = New System.Windows.Forms.Button
        Me.btn_linked_eDir = New System.Windows.Forms.Button
        Me.btn_linked_ADS = New System.Windows.Forms.Button
        Me.btn_linked_OpenLDAP = New System.Windows.Forms.Button
        Me.lbl_linked_2 = New System.Windows.Forms.Label
        Me.lbl_linked_1 = New System.Windows.Forms.Label
        Me.ctx_loadattr = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        GroupBox4 = New System.Windows.Forms.GroupBox
        GroupBox5 = New System.Windows.Forms.GroupBox
        GroupBox6 = New System.Windows.Forms.GroupBox
        line_dialogs = New System.Windows.Forms.GroupBox
        line_ldap_1 = New System.Windows.Forms.GroupBox
        line_ldap_2 = New System.Windows.Forms.GroupBox
        line_attr = New System.Windows.Forms.GroupBox
        line_objs = New System.Windows.Forms.GroupBox
        line_filter_2 = New System.Windows.Forms.GroupBox
        line_general_1 = New System.Windows.Forms.GroupBox
        sep_linked_1 = New System.Windows.Forms.GroupBox
        Me.pnl_buttons.SuspendLayout()
        Me.ctx_prof.SuspendLayout()
        Me.tab_colors.SuspendLayout()
        Me.tab_dialogs.SuspendLayout()
        Me.tab_syntaxes.SuspendLayout()
        Me.tab_containers.SuspendLayout()
        Me.tab_ldap_settings.SuspendLayout()
        Me.tab_attributes.SuspendLayout()
        Me.tab_objects.SuspendLayout()
        Me.tab_general.SuspendLayout()
        Me.tbc.SuspendLayout()
        Me.tab_linked.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        GroupBox4.Location = New System.Drawing.Point(62, 282)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New System.Drawing.Size(385, 3)
        GroupBox4.TabIndex = 26
        GroupBox4.TabStop = False
        '
        'GroupBox5
        '
        GroupBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        GroupBox5.Location = New System.Drawing.Point(60, 25)
        GroupBox5.Name = "GroupBox5"
        GroupBox5.Size = New System.Drawing.Size(385, 3)
        GroupBox5.TabIndex = 2
        GroupBox5.TabStop = False
        '
        'GroupBox6
        '
        GroupBox6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        GroupBox6.Location = New System.Drawing.Point(63, 145)
        GroupBox6.Name = "GroupBox6"
        GroupBox6.Size = New System.Drawing.Size(385, 3)
        GroupBox6.TabIndex = 11
        GroupBox6.TabStop = False
        '
        'line_dialogs
        '
        line_dialogs.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        line_dialogs.Location = New System.Drawing.Point(51, 25)
        line_dialogs.Name = "line_dialogs"
        line_dialogs.Size = New System.Drawing.Size(385, 3)
        line_dialogs.TabIndex = 67
        line_dialogs.TabStop = False
        '
        'line_ldap_1
        '
        line_ldap_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        line_ldap_1.Location = New System.Drawing.Point(72, 25)
        line_ldap_1.Name = "line_ldap_1"
        line_ldap_1.Size = New System.Drawing.Size(370, 3)
        line_ldap_1.TabIndex = 51
        line_ldap_1.TabStop = False
        '
        'line_ldap_2
        '
        line_ldap_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        line_ldap_2.Location = New System.Drawing.Point(72, 126)
        line_ldap_2.Name = "line_ldap_2"
        line_ldap_2.Size = New System.Drawing.Size(370, 3)
        line_ldap_2.TabIndex = 52
        line_ldap_2.TabStop = False
        '
        'line_attr
        '
        line_attr.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        line_attr.Location = New System.Drawing.Point(78, 25)
        line_attr.Name = "line_attr"
        line_attr.Size = New System.Drawing.Size(360, 3)
        line_attr.TabIndex = 53
        line_attr.TabStop = False
        Me.tt.SetToolTip(line_attr, "Use the LOAD button to load ")
        '
        'line_objs
        '
        line_objs.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        line_objs.Location = New System.Drawing.Point(78, 25)
        line_objs.Name = "line_objs"
        line_objs.Size = New System.Drawing.Size(360, 3)
        line_objs.TabIndex = 51
        line_objs.TabStop = False
        '
        'line_filter_2
        '
        line_filter_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        line_filter_2.Location = New System.Drawing.Point(145, 263)
        line_filter_2.Name = "line_filter_2"
        line_filter_2.Size = New System.Drawing.Size(290, 3)
        line_filter_2.TabIndex = 53
        line_filter_2.TabStop = False
        '
        'line_general_1
        '
        line_general_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        line_general_1.Location = New System.Drawing.Point(58, 25)
        line_general_1.Name = "line_general_1"
        line_general_1.Size = New System.Drawing.Size(380, 3)
        line_general_1.TabIndex = 38
        line_general_1.TabStop = False
        '
        'sep_linked_1
        '
        sep_linked_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        sep_linked_1.Location = New System.Drawing.Point(51, 25)
        sep_linked_1.Name = "sep_linked_1"
        sep_linked_1.Size = New System.Drawing.Size(385, 3)
        sep_linked_1.TabIndex = 69
        sep_linked_1.TabStop = False
        '
        'pnl_buttons
        '
        Me.pnl_buttons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_buttons.BackColor = System.Drawing.Color.Transparent
        Me.pnl_buttons.ColumnCount = 2
        Me.pnl_buttons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_buttons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_buttons.Controls.Add(Me.btn_ok, 0, 0)
        Me.pnl_buttons.Controls.Add(Me.btn_cancel, 1, 0)
        Me.pnl_buttons.Location = New System.Drawing.Point(318, 419)
        Me.pnl_buttons.Name = "pnl_buttons"
        Me.pnl_buttons.RowCount = 1
        Me.pnl_buttons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_buttons.Size = New System.Drawing.Size(146, 29)
        Me.pnl_buttons.TabIndex = 0
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_ok.Location = New System.Drawing.Point(3, 3)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(67, 23)
        Me.btn_ok.TabIndex = 0
        Me.btn_ok.Text = "OK"
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(76, 3)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(67, 23)
        Me.btn_cancel.TabIndex = 1
        Me.btn_cancel.Text = "Cancel"
        '
        'ctx_prof
        '
        Me.ctx_prof.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctx_prof_new, Me.ctx_prof_save, Me.ctx_prof_rename, Me.ctx_prof_delete})
        Me.ctx_prof.Name = "ctx_prof"
        Me.ctx_prof.ShowImageMargin = False
        Me.ctx_prof.Size = New System.Drawing.Size(93, 92)
        '
        'ctx_prof_new
        '
        Me.ctx_prof_new.Name = "ctx_prof_new"
        Me.ctx_prof_new.Size = New System.Drawing.Size(92, 22)
        Me.ctx_prof_new.Text = "New"
        '
        'ctx_prof_save
        '
        Me.ctx_prof_save.Name = "ctx_prof_save"
        Me.ctx_prof_save.Size = New System.Drawing.Size(92, 22)
        Me.ctx_prof_save.Text = "Save"
        '
        'ctx_prof_rename
        '
        Me.ctx_prof_rename.Name = "ctx_prof_rename"
        Me.ctx_prof_rename.Size = New System.Drawing.Size(92, 22)
        Me.ctx_prof_rename.Text = "Rename"
        '
        'ctx_prof_delete
        '
        Me.ctx_prof_delete.Name = "ctx_prof_delete"
        Me.ctx_prof_delete.Size = New System.Drawing.Size(92, 22)
        Me.ctx_prof_delete.Text = "Delete"
        '
        'img_pof
        '
        Me.img_pof.ImageStream = CType(resources.GetObject("img_pof.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img_pof.TransparentColor = System.Drawing.Color.Transparent
        Me.img_pof.Images.SetKeyName(0, "Icon_Unknown.PNG")
        Me.img_pof.Images.SetKeyName(1, "Icon_OpenLDAP.png")
        Me.img_pof.Images.SetKeyName(2, "Icon_ADS.png")
        Me.img_pof.Images.SetKeyName(3, "Icon_Novell.png")
        Me.img_pof.Images.SetKeyName(4, "Icon_55.png")
        Me.img_pof.Images.SetKeyName(5, "Icon_DirX.png")
        Me.img_pof.Images.SetKeyName(6, "Icon_iPlanet.png")
        Me.img_pof.Images.SetKeyName(7, "Icon_Generic.png")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Profile storage path:"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(371, 53)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(67, 23)
        Me.Button2.TabIndex = 40
        Me.Button2.Text = "Change"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox1.Location = New System.Drawing.Point(80, 23)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 3)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "File locations"
        '
        'dlg_filter_save
        '
        Me.dlg_filter_save.DefaultExt = "txt"
        Me.dlg_filter_save.Filter = "LEX filter files|*.txt|All files|*.*"
        Me.dlg_filter_save.SupportMultiDottedExtensions = True
        '
        'dlg_filter_open
        '
        Me.dlg_filter_open.DefaultExt = "txt"
        Me.dlg_filter_open.Filter = "LEX filter files|*.txt|All files|*.*"
        Me.dlg_filter_open.SupportMultiDottedExtensions = True
        '
        'tab_colors
        '
        Me.tab_colors.Controls.Add(Me.line_colors)
        Me.tab_colors.Controls.Add(Me.lbl_colors)
        Me.tab_colors.Controls.Add(Me.btn_color_reset)
        Me.tab_colors.Controls.Add(Me.btn_color_must)
        Me.tab_colors.Controls.Add(Me.lbl_color_must)
        Me.tab_colors.Controls.Add(Me.lbl_color_text)
        Me.tab_colors.Controls.Add(Me.btn_color_txt)
        Me.tab_colors.Controls.Add(Me.btn_color_same)
        Me.tab_colors.Controls.Add(Me.lbl_color_novalue)
        Me.tab_colors.Controls.Add(Me.btn_color_novalue)
        Me.tab_colors.Controls.Add(Me.lbl_color_same)
        Me.tab_colors.Controls.Add(Me.btn_color_diff)
        Me.tab_colors.Controls.Add(Me.lbl_color_diff)
        Me.tab_colors.Controls.Add(Me.lbl_color)
        Me.tab_colors.Controls.Add(Me.btn_color_changed)
        Me.tab_colors.Controls.Add(Me.lbl_color_changed)
        Me.tab_colors.Location = New System.Drawing.Point(4, 40)
        Me.tab_colors.Name = "tab_colors"
        Me.tab_colors.Size = New System.Drawing.Size(459, 372)
        Me.tab_colors.TabIndex = 3
        Me.tab_colors.Text = " Colors "
        Me.tab_colors.UseVisualStyleBackColor = True
        '
        'line_colors
        '
        Me.line_colors.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.line_colors.Location = New System.Drawing.Point(45, 25)
        Me.line_colors.Name = "line_colors"
        Me.line_colors.Size = New System.Drawing.Size(395, 3)
        Me.line_colors.TabIndex = 37
        Me.line_colors.TabStop = False
        '
        'lbl_colors
        '
        Me.lbl_colors.AutoSize = True
        Me.lbl_colors.Location = New System.Drawing.Point(6, 15)
        Me.lbl_colors.Name = "lbl_colors"
        Me.lbl_colors.Size = New System.Drawing.Size(36, 13)
        Me.lbl_colors.TabIndex = 36
        Me.lbl_colors.Text = "Colors"
        '
        'btn_color_reset
        '
        Me.btn_color_reset.Location = New System.Drawing.Point(354, 271)
        Me.btn_color_reset.Name = "btn_color_reset"
        Me.btn_color_reset.Size = New System.Drawing.Size(88, 23)
        Me.btn_color_reset.TabIndex = 7
        Me.btn_color_reset.Text = "Reset Default"
        Me.btn_color_reset.UseVisualStyleBackColor = True
        '
        'btn_color_must
        '
        Me.btn_color_must.Location = New System.Drawing.Point(354, 212)
        Me.btn_color_must.Name = "btn_color_must"
        Me.btn_color_must.Size = New System.Drawing.Size(88, 23)
        Me.btn_color_must.TabIndex = 6
        Me.btn_color_must.Text = "Change Color"
        Me.btn_color_must.UseVisualStyleBackColor = True
        '
        'lbl_color_must
        '
        Me.lbl_color_must.AutoEllipsis = True
        Me.lbl_color_must.Location = New System.Drawing.Point(15, 217)
        Me.lbl_color_must.Name = "lbl_color_must"
        Me.lbl_color_must.Size = New System.Drawing.Size(332, 13)
        Me.lbl_color_must.TabIndex = 11
        Me.lbl_color_must.Text = "Font color for must-have attributes of new objects"
        '
        'lbl_color_text
        '
        Me.lbl_color_text.AutoEllipsis = True
        Me.lbl_color_text.Location = New System.Drawing.Point(15, 188)
        Me.lbl_color_text.Name = "lbl_color_text"
        Me.lbl_color_text.Size = New System.Drawing.Size(332, 13)
        Me.lbl_color_text.TabIndex = 10
        Me.lbl_color_text.Text = "Font color for attribute values in text output"
        '
        'btn_color_txt
        '
        Me.btn_color_txt.Location = New System.Drawing.Point(354, 183)
        Me.btn_color_txt.Name = "btn_color_txt"
        Me.btn_color_txt.Size = New System.Drawing.Size(88, 23)
        Me.btn_color_txt.TabIndex = 5
        Me.btn_color_txt.Text = "Change Color"
        Me.btn_color_txt.UseVisualStyleBackColor = True
        '
        'btn_color_same
        '
        Me.btn_color_same.Location = New System.Drawing.Point(354, 154)
        Me.btn_color_same.Name = "btn_color_same"
        Me.btn_color_same.Size = New System.Drawing.Size(88, 23)
        Me.btn_color_same.TabIndex = 4
        Me.btn_color_same.Text = "Change Color"
        Me.btn_color_same.UseVisualStyleBackColor = True
        '
        'lbl_color_novalue
        '
        Me.lbl_color_novalue.AutoEllipsis = True
        Me.lbl_color_novalue.Location = New System.Drawing.Point(15, 101)
        Me.lbl_color_novalue.Name = "lbl_color_novalue"
        Me.lbl_color_novalue.Size = New System.Drawing.Size(332, 13)
        Me.lbl_color_novalue.TabIndex = 7
        Me.lbl_color_novalue.Text = "Font color for attributes without values"
        '
        'btn_color_novalue
        '
        Me.btn_color_novalue.Location = New System.Drawing.Point(354, 96)
        Me.btn_color_novalue.Name = "btn_color_novalue"
        Me.btn_color_novalue.Size = New System.Drawing.Size(88, 23)
        Me.btn_color_novalue.TabIndex = 2
        Me.btn_color_novalue.Text = "Change Color"
        Me.btn_color_novalue.UseVisualStyleBackColor = True
        '
        'lbl_color_same
        '
        Me.lbl_color_same.AutoEllipsis = True
        Me.lbl_color_same.Location = New System.Drawing.Point(15, 159)
        Me.lbl_color_same.Name = "lbl_color_same"
        Me.lbl_color_same.Size = New System.Drawing.Size(332, 13)
        Me.lbl_color_same.TabIndex = 5
        Me.lbl_color_same.Text = "Font color for object comparison: same attribute values"
        '
        'btn_color_diff
        '
        Me.btn_color_diff.Location = New System.Drawing.Point(354, 125)
        Me.btn_color_diff.Name = "btn_color_diff"
        Me.btn_color_diff.Size = New System.Drawing.Size(88, 23)
        Me.btn_color_diff.TabIndex = 3
        Me.btn_color_diff.Text = "Change Color"
        Me.btn_color_diff.UseVisualStyleBackColor = True
        '
        'lbl_color_diff
        '
        Me.lbl_color_diff.AutoEllipsis = True
        Me.lbl_color_diff.Location = New System.Drawing.Point(15, 130)
        Me.lbl_color_diff.Name = "lbl_color_diff"
        Me.lbl_color_diff.Size = New System.Drawing.Size(332, 13)
        Me.lbl_color_diff.TabIndex = 3
        Me.lbl_color_diff.Text = "Font color for object comparison: different attribute values"
        '
        'lbl_color
        '
        Me.lbl_color.AutoSize = True
        Me.lbl_color.Location = New System.Drawing.Point(6, 41)
        Me.lbl_color.Name = "lbl_color"
        Me.lbl_color.Size = New System.Drawing.Size(303, 13)
        Me.lbl_color.TabIndex = 2
        Me.lbl_color.Text = "In this dialog, you can configure some font colors used by LEX:"
        '
        'btn_color_changed
        '
        Me.btn_color_changed.Location = New System.Drawing.Point(354, 67)
        Me.btn_color_changed.Name = "btn_color_changed"
        Me.btn_color_changed.Size = New System.Drawing.Size(88, 23)
        Me.btn_color_changed.TabIndex = 1
        Me.btn_color_changed.Text = "Change Color"
        Me.btn_color_changed.UseVisualStyleBackColor = True
        '
        'lbl_color_changed
        '
        Me.lbl_color_changed.AutoEllipsis = True
        Me.lbl_color_changed.Location = New System.Drawing.Point(15, 72)
        Me.lbl_color_changed.Name = "lbl_color_changed"
        Me.lbl_color_changed.Size = New System.Drawing.Size(332, 13)
        Me.lbl_color_changed.TabIndex = 0
        Me.lbl_color_changed.Text = "Font color for attributes with changed values"
        '
        'tab_dialogs
        '
        Me.tab_dialogs.Controls.Add(Me.chk_dlg_passclear_warn)
        Me.tab_dialogs.Controls.Add(Me.btn_dlg_reset)
        Me.tab_dialogs.Controls.Add(Me.chk_dlg_ro_indicate)
        Me.tab_dialogs.Controls.Add(Me.chk_dlg_attrsetempty_warn)
        Me.tab_dialogs.Controls.Add(Me.chk_dlg_asksubtreeclone)
        Me.tab_dialogs.Controls.Add(Me.chk_dlg_ro_inform)
        Me.tab_dialogs.Controls.Add(Me.chk_dlg_subtreedelete_warn)
        Me.tab_dialogs.Controls.Add(Me.chk_dlg_objdelete_warn)
        Me.tab_dialogs.Controls.Add(Me.chk_dlg_attrremove_warn)
        Me.tab_dialogs.Controls.Add(Me.chk_dlg_filters_warn)
        Me.tab_dialogs.Controls.Add(Me.chk_dlg_ascii_warn)
        Me.tab_dialogs.Controls.Add(Me.lbl_dialogs_header)
        Me.tab_dialogs.Controls.Add(line_dialogs)
        Me.tab_dialogs.Location = New System.Drawing.Point(4, 40)
        Me.tab_dialogs.Name = "tab_dialogs"
        Me.tab_dialogs.Size = New System.Drawing.Size(459, 372)
        Me.tab_dialogs.TabIndex = 5
        Me.tab_dialogs.Text = "  Dialog Settings "
        Me.tab_dialogs.UseVisualStyleBackColor = True
        '
        'chk_dlg_passclear_warn
        '
        Me.chk_dlg_passclear_warn.AutoSize = True
        Me.chk_dlg_passclear_warn.Location = New System.Drawing.Point(9, 106)
        Me.chk_dlg_passclear_warn.Name = "chk_dlg_passclear_warn"
        Me.chk_dlg_passclear_warn.Size = New System.Drawing.Size(380, 17)
        Me.chk_dlg_passclear_warn.TabIndex = 72
        Me.chk_dlg_passclear_warn.Text = "Warn if password attribute data is being sent unencrypted over the network"
        Me.chk_dlg_passclear_warn.UseVisualStyleBackColor = True
        '
        'btn_dlg_reset
        '
        Me.btn_dlg_reset.Location = New System.Drawing.Point(348, 322)
        Me.btn_dlg_reset.Name = "btn_dlg_reset"
        Me.btn_dlg_reset.Size = New System.Drawing.Size(88, 23)
        Me.btn_dlg_reset.TabIndex = 71
        Me.btn_dlg_reset.Text = "Reset Defaults"
        Me.btn_dlg_reset.UseVisualStyleBackColor = True
        '
        'chk_dlg_ro_indicate
        '
        Me.chk_dlg_ro_indicate.AutoSize = True
        Me.chk_dlg_ro_indicate.Location = New System.Drawing.Point(9, 216)
        Me.chk_dlg_ro_indicate.Name = "chk_dlg_ro_indicate"
        Me.chk_dlg_ro_indicate.Size = New System.Drawing.Size(295, 17)
        Me.chk_dlg_ro_indicate.TabIndex = 70
        Me.chk_dlg_ro_indicate.Text = "Indicate READONLY / READWRITE mode in status bar "
        Me.chk_dlg_ro_indicate.UseVisualStyleBackColor = True
        '
        'chk_dlg_attrsetempty_warn
        '
        Me.chk_dlg_attrsetempty_warn.AutoSize = True
        Me.chk_dlg_attrsetempty_warn.Location = New System.Drawing.Point(9, 129)
        Me.chk_dlg_attrsetempty_warn.Name = "chk_dlg_attrsetempty_warn"
        Me.chk_dlg_attrsetempty_warn.Size = New System.Drawing.Size(234, 17)
        Me.chk_dlg_attrsetempty_warn.TabIndex = 69
        Me.chk_dlg_attrsetempty_warn.Text = "Warn before setting attibutes to empty value"
        Me.chk_dlg_attrsetempty_warn.UseVisualStyleBackColor = True
        '
        'chk_dlg_asksubtreeclone
        '
        Me.chk_dlg_asksubtreeclone.AutoSize = True
        Me.chk_dlg_asksubtreeclone.Location = New System.Drawing.Point(9, 282)
        Me.chk_dlg_asksubtreeclone.Name = "chk_dlg_asksubtreeclone"
        Me.chk_dlg_asksubtreeclone.Size = New System.Drawing.Size(418, 17)
        Me.chk_dlg_asksubtreeclone.TabIndex = 7
        Me.chk_dlg_asksubtreeclone.Text = "Ask for subtree cloning if the directory doesnt support container renaming or mov" & _
            "ing"
        Me.chk_dlg_asksubtreeclone.UseVisualStyleBackColor = True
        '
        'chk_dlg_ro_inform
        '
        Me.chk_dlg_ro_inform.AutoSize = True
        Me.chk_dlg_ro_inform.Location = New System.Drawing.Point(9, 193)
        Me.chk_dlg_ro_inform.Name = "chk_dlg_ro_inform"
        Me.chk_dlg_ro_inform.Size = New System.Drawing.Size(316, 17)
        Me.chk_dlg_ro_inform.TabIndex = 5
        Me.chk_dlg_ro_inform.Text = "Inform user when READONLY mode is active at program start"
        Me.chk_dlg_ro_inform.UseVisualStyleBackColor = True
        '
        'chk_dlg_subtreedelete_warn
        '
        Me.chk_dlg_subtreedelete_warn.AutoSize = True
        Me.chk_dlg_subtreedelete_warn.Location = New System.Drawing.Point(9, 60)
        Me.chk_dlg_subtreedelete_warn.Name = "chk_dlg_subtreedelete_warn"
        Me.chk_dlg_subtreedelete_warn.Size = New System.Drawing.Size(272, 17)
        Me.chk_dlg_subtreedelete_warn.TabIndex = 2
        Me.chk_dlg_subtreedelete_warn.Text = "Warn before deleting objects that have child objects"
        Me.chk_dlg_subtreedelete_warn.UseVisualStyleBackColor = True
        '
        'chk_dlg_objdelete_warn
        '
        Me.chk_dlg_objdelete_warn.AutoSize = True
        Me.chk_dlg_objdelete_warn.Location = New System.Drawing.Point(9, 37)
        Me.chk_dlg_objdelete_warn.Name = "chk_dlg_objdelete_warn"
        Me.chk_dlg_objdelete_warn.Size = New System.Drawing.Size(162, 17)
        Me.chk_dlg_objdelete_warn.TabIndex = 1
        Me.chk_dlg_objdelete_warn.Text = "Warn before deleting objects"
        Me.chk_dlg_objdelete_warn.UseVisualStyleBackColor = True
        '
        'chk_dlg_attrremove_warn
        '
        Me.chk_dlg_attrremove_warn.AutoSize = True
        Me.chk_dlg_attrremove_warn.Location = New System.Drawing.Point(9, 83)
        Me.chk_dlg_attrremove_warn.Name = "chk_dlg_attrremove_warn"
        Me.chk_dlg_attrremove_warn.Size = New System.Drawing.Size(177, 17)
        Me.chk_dlg_attrremove_warn.TabIndex = 3
        Me.chk_dlg_attrremove_warn.Text = "Warn before removing attributes"
        Me.chk_dlg_attrremove_warn.UseVisualStyleBackColor = True
        '
        'chk_dlg_filters_warn
        '
        Me.chk_dlg_filters_warn.AutoSize = True
        Me.chk_dlg_filters_warn.Location = New System.Drawing.Point(9, 239)
        Me.chk_dlg_filters_warn.Name = "chk_dlg_filters_warn"
        Me.chk_dlg_filters_warn.Size = New System.Drawing.Size(352, 17)
        Me.chk_dlg_filters_warn.TabIndex = 6
        Me.chk_dlg_filters_warn.Text = "Inform user when object or attribute filters are active (blinking buttons)"
        Me.chk_dlg_filters_warn.UseVisualStyleBackColor = True
        '
        'chk_dlg_ascii_warn
        '
        Me.chk_dlg_ascii_warn.AutoSize = True
        Me.chk_dlg_ascii_warn.Location = New System.Drawing.Point(9, 152)
        Me.chk_dlg_ascii_warn.Name = "chk_dlg_ascii_warn"
        Me.chk_dlg_ascii_warn.Size = New System.Drawing.Size(264, 17)
        Me.chk_dlg_ascii_warn.TabIndex = 4
        Me.chk_dlg_ascii_warn.Text = "Warn if HEX editor data is switched to ASCII mode"
        Me.chk_dlg_ascii_warn.UseVisualStyleBackColor = True
        '
        'lbl_dialogs_header
        '
        Me.lbl_dialogs_header.AutoSize = True
        Me.lbl_dialogs_header.Location = New System.Drawing.Point(6, 15)
        Me.lbl_dialogs_header.Name = "lbl_dialogs_header"
        Me.lbl_dialogs_header.Size = New System.Drawing.Size(42, 13)
        Me.lbl_dialogs_header.TabIndex = 68
        Me.lbl_dialogs_header.Text = "Dialogs"
        '
        'tab_syntaxes
        '
        Me.tab_syntaxes.Controls.Add(Me.btn_attr_GUID)
        Me.tab_syntaxes.Controls.Add(Me.lbl_syntax_guid_2)
        Me.tab_syntaxes.Controls.Add(Me.lbl_syntax_guid_1)
        Me.tab_syntaxes.Controls.Add(Me.line_syntax_4)
        Me.tab_syntaxes.Controls.Add(Me.btn_bitmap_attr)
        Me.tab_syntaxes.Controls.Add(Me.lbl_syntax_bitmap_2)
        Me.tab_syntaxes.Controls.Add(Me.lbl_syntax_bitmap_1)
        Me.tab_syntaxes.Controls.Add(Me.line_syntax_3)
        Me.tab_syntaxes.Controls.Add(Me.btn_binary_attr)
        Me.tab_syntaxes.Controls.Add(Me.lbl_syntax_bin2)
        Me.tab_syntaxes.Controls.Add(Me.lbl_syntax_bin1)
        Me.tab_syntaxes.Controls.Add(Me.line_syntax_5)
        Me.tab_syntaxes.Controls.Add(Me.lbl_syntax_pw3)
        Me.tab_syntaxes.Controls.Add(Me.txt_syntax_pw)
        Me.tab_syntaxes.Controls.Add(Me.lbl_syntax_pw2)
        Me.tab_syntaxes.Controls.Add(Me.lbl_syntax_pw1)
        Me.tab_syntaxes.Controls.Add(Me.line_syntax_2)
        Me.tab_syntaxes.Controls.Add(Me.btn_msinterval_attr)
        Me.tab_syntaxes.Controls.Add(Me.lbl_msintervals)
        Me.tab_syntaxes.Controls.Add(Me.btn_msdatetime_attr)
        Me.tab_syntaxes.Controls.Add(Me.lbl_msdatetimes)
        Me.tab_syntaxes.Controls.Add(Me.lbl_interval_1)
        Me.tab_syntaxes.Controls.Add(Me.line_syntax_1)
        Me.tab_syntaxes.Location = New System.Drawing.Point(4, 40)
        Me.tab_syntaxes.Name = "tab_syntaxes"
        Me.tab_syntaxes.Size = New System.Drawing.Size(459, 372)
        Me.tab_syntaxes.TabIndex = 7
        Me.tab_syntaxes.Text = "  Attribute Syntaxes "
        Me.tab_syntaxes.UseVisualStyleBackColor = True
        '
        'btn_attr_GUID
        '
        Me.btn_attr_GUID.Location = New System.Drawing.Point(342, 264)
        Me.btn_attr_GUID.Name = "btn_attr_GUID"
        Me.btn_attr_GUID.Size = New System.Drawing.Size(100, 23)
        Me.btn_attr_GUID.TabIndex = 43
        Me.btn_attr_GUID.Text = "GUID Attribs"
        Me.btn_attr_GUID.UseVisualStyleBackColor = False
        '
        'lbl_syntax_guid_2
        '
        Me.lbl_syntax_guid_2.Location = New System.Drawing.Point(9, 262)
        Me.lbl_syntax_guid_2.Name = "lbl_syntax_guid_2"
        Me.lbl_syntax_guid_2.Size = New System.Drawing.Size(320, 31)
        Me.lbl_syntax_guid_2.TabIndex = 46
        Me.lbl_syntax_guid_2.Text = "You can configure the binary attributes which are handled as global unique identi" & _
            "fier (GUID) attributes:"
        '
        'lbl_syntax_guid_1
        '
        Me.lbl_syntax_guid_1.AutoSize = True
        Me.lbl_syntax_guid_1.Location = New System.Drawing.Point(6, 242)
        Me.lbl_syntax_guid_1.Name = "lbl_syntax_guid_1"
        Me.lbl_syntax_guid_1.Size = New System.Drawing.Size(81, 13)
        Me.lbl_syntax_guid_1.TabIndex = 44
        Me.lbl_syntax_guid_1.Text = "GUID Attributes"
        '
        'line_syntax_4
        '
        Me.line_syntax_4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.line_syntax_4.Location = New System.Drawing.Point(63, 252)
        Me.line_syntax_4.Name = "line_syntax_4"
        Me.line_syntax_4.Size = New System.Drawing.Size(385, 3)
        Me.line_syntax_4.TabIndex = 45
        Me.line_syntax_4.TabStop = False
        '
        'btn_bitmap_attr
        '
        Me.btn_bitmap_attr.Location = New System.Drawing.Point(342, 198)
        Me.btn_bitmap_attr.Name = "btn_bitmap_attr"
        Me.btn_bitmap_attr.Size = New System.Drawing.Size(100, 23)
        Me.btn_bitmap_attr.TabIndex = 39
        Me.btn_bitmap_attr.Text = "Bitmap Attribs"
        Me.btn_bitmap_attr.UseVisualStyleBackColor = False
        '
        'lbl_syntax_bitmap_2
        '
        Me.lbl_syntax_bitmap_2.Location = New System.Drawing.Point(9, 196)
        Me.lbl_syntax_bitmap_2.Name = "lbl_syntax_bitmap_2"
        Me.lbl_syntax_bitmap_2.Size = New System.Drawing.Size(320, 31)
        Me.lbl_syntax_bitmap_2.TabIndex = 42
        Me.lbl_syntax_bitmap_2.Text = "You can configure the binary attributes which are handled as bitmap images (for e" & _
            "xample user photos)"
        '
        'lbl_syntax_bitmap_1
        '
        Me.lbl_syntax_bitmap_1.AutoSize = True
        Me.lbl_syntax_bitmap_1.Location = New System.Drawing.Point(6, 176)
        Me.lbl_syntax_bitmap_1.Name = "lbl_syntax_bitmap_1"
        Me.lbl_syntax_bitmap_1.Size = New System.Drawing.Size(157, 13)
        Me.lbl_syntax_bitmap_1.TabIndex = 40
        Me.lbl_syntax_bitmap_1.Text = "Bitmap Image / Photo Attributes"
        '
        'line_syntax_3
        '
        Me.line_syntax_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.line_syntax_3.Location = New System.Drawing.Point(63, 186)
        Me.line_syntax_3.Name = "line_syntax_3"
        Me.line_syntax_3.Size = New System.Drawing.Size(385, 3)
        Me.line_syntax_3.TabIndex = 41
        Me.line_syntax_3.TabStop = False
        '
        'btn_binary_attr
        '
        Me.btn_binary_attr.Location = New System.Drawing.Point(342, 331)
        Me.btn_binary_attr.Name = "btn_binary_attr"
        Me.btn_binary_attr.Size = New System.Drawing.Size(100, 23)
        Me.btn_binary_attr.TabIndex = 35
        Me.btn_binary_attr.Text = "Binary Option Attribs"
        Me.btn_binary_attr.UseVisualStyleBackColor = False
        '
        'lbl_syntax_bin2
        '
        Me.lbl_syntax_bin2.Location = New System.Drawing.Point(9, 329)
        Me.lbl_syntax_bin2.Name = "lbl_syntax_bin2"
        Me.lbl_syntax_bin2.Size = New System.Drawing.Size(320, 31)
        Me.lbl_syntax_bin2.TabIndex = 38
        Me.lbl_syntax_bin2.Text = "You can configure the attributes which needs to be set with option ';binary' in t" & _
            "he LDAP requests"
        '
        'lbl_syntax_bin1
        '
        Me.lbl_syntax_bin1.AutoSize = True
        Me.lbl_syntax_bin1.Location = New System.Drawing.Point(6, 309)
        Me.lbl_syntax_bin1.Name = "lbl_syntax_bin1"
        Me.lbl_syntax_bin1.Size = New System.Drawing.Size(117, 13)
        Me.lbl_syntax_bin1.TabIndex = 36
        Me.lbl_syntax_bin1.Text = "Binary Option Attributes"
        '
        'line_syntax_5
        '
        Me.line_syntax_5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.line_syntax_5.Location = New System.Drawing.Point(63, 319)
        Me.line_syntax_5.Name = "line_syntax_5"
        Me.line_syntax_5.Size = New System.Drawing.Size(385, 3)
        Me.line_syntax_5.TabIndex = 37
        Me.line_syntax_5.TabStop = False
        '
        'lbl_syntax_pw3
        '
        Me.lbl_syntax_pw3.AutoSize = True
        Me.lbl_syntax_pw3.Location = New System.Drawing.Point(410, 134)
        Me.lbl_syntax_pw3.Name = "lbl_syntax_pw3"
        Me.lbl_syntax_pw3.Size = New System.Drawing.Size(32, 13)
        Me.lbl_syntax_pw3.TabIndex = 34
        Me.lbl_syntax_pw3.Text = "bytes"
        '
        'txt_syntax_pw
        '
        Me.txt_syntax_pw.Location = New System.Drawing.Point(342, 136)
        Me.txt_syntax_pw.Name = "txt_syntax_pw"
        Me.txt_syntax_pw.Size = New System.Drawing.Size(62, 20)
        Me.txt_syntax_pw.TabIndex = 33
        '
        'lbl_syntax_pw2
        '
        Me.lbl_syntax_pw2.AutoSize = True
        Me.lbl_syntax_pw2.Location = New System.Drawing.Point(9, 139)
        Me.lbl_syntax_pw2.Name = "lbl_syntax_pw2"
        Me.lbl_syntax_pw2.Size = New System.Drawing.Size(323, 13)
        Me.lbl_syntax_pw2.TabIndex = 32
        Me.lbl_syntax_pw2.Text = "Salt length for cryptographic  hash algorithmns like SMD5 or SSHA:"
        '
        'lbl_syntax_pw1
        '
        Me.lbl_syntax_pw1.AutoSize = True
        Me.lbl_syntax_pw1.Location = New System.Drawing.Point(6, 119)
        Me.lbl_syntax_pw1.Name = "lbl_syntax_pw1"
        Me.lbl_syntax_pw1.Size = New System.Drawing.Size(100, 13)
        Me.lbl_syntax_pw1.TabIndex = 30
        Me.lbl_syntax_pw1.Text = "Password Attributes"
        '
        'line_syntax_2
        '
        Me.line_syntax_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.line_syntax_2.Location = New System.Drawing.Point(63, 129)
        Me.line_syntax_2.Name = "line_syntax_2"
        Me.line_syntax_2.Size = New System.Drawing.Size(385, 3)
        Me.line_syntax_2.TabIndex = 31
        Me.line_syntax_2.TabStop = False
        '
        'btn_msinterval_attr
        '
        Me.btn_msinterval_attr.Location = New System.Drawing.Point(342, 73)
        Me.btn_msinterval_attr.Name = "btn_msinterval_attr"
        Me.btn_msinterval_attr.Size = New System.Drawing.Size(100, 23)
        Me.btn_msinterval_attr.TabIndex = 3
        Me.btn_msinterval_attr.Text = "Interval Attribs"
        Me.btn_msinterval_attr.UseVisualStyleBackColor = False
        '
        'lbl_msintervals
        '
        Me.lbl_msintervals.Location = New System.Drawing.Point(9, 71)
        Me.lbl_msintervals.Name = "lbl_msintervals"
        Me.lbl_msintervals.Size = New System.Drawing.Size(320, 31)
        Me.lbl_msintervals.TabIndex = 23
        Me.lbl_msintervals.Text = "You can configure the [Large Integer] attributes which are handled as [MS Time In" & _
            "tervals]: Ticks (100 Nanosecs)"
        '
        'btn_msdatetime_attr
        '
        Me.btn_msdatetime_attr.Location = New System.Drawing.Point(342, 37)
        Me.btn_msdatetime_attr.Name = "btn_msdatetime_attr"
        Me.btn_msdatetime_attr.Size = New System.Drawing.Size(100, 23)
        Me.btn_msdatetime_attr.TabIndex = 2
        Me.btn_msdatetime_attr.Text = "Datetime Attribs"
        Me.btn_msdatetime_attr.UseVisualStyleBackColor = False
        '
        'lbl_msdatetimes
        '
        Me.lbl_msdatetimes.Location = New System.Drawing.Point(9, 35)
        Me.lbl_msdatetimes.Name = "lbl_msdatetimes"
        Me.lbl_msdatetimes.Size = New System.Drawing.Size(320, 31)
        Me.lbl_msdatetimes.TabIndex = 12
        Me.lbl_msdatetimes.Text = "You can configure the [Large Integer] attributes which are handled as [MS DateTim" & _
            "e]: Ticks since 01/01/1600 12:00 AM"
        '
        'lbl_interval_1
        '
        Me.lbl_interval_1.AutoSize = True
        Me.lbl_interval_1.Location = New System.Drawing.Point(6, 15)
        Me.lbl_interval_1.Name = "lbl_interval_1"
        Me.lbl_interval_1.Size = New System.Drawing.Size(135, 13)
        Me.lbl_interval_1.TabIndex = 10
        Me.lbl_interval_1.Text = "Microsoft Interval Attributes"
        '
        'line_syntax_1
        '
        Me.line_syntax_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.line_syntax_1.Location = New System.Drawing.Point(63, 25)
        Me.line_syntax_1.Name = "line_syntax_1"
        Me.line_syntax_1.Size = New System.Drawing.Size(385, 3)
        Me.line_syntax_1.TabIndex = 11
        Me.line_syntax_1.TabStop = False
        '
        'btn_shortDNs
        '
        Me.btn_shortDNs.Location = New System.Drawing.Point(342, 266)
        Me.btn_shortDNs.Name = "btn_shortDNs"
        Me.btn_shortDNs.Size = New System.Drawing.Size(100, 23)
        Me.btn_shortDNs.TabIndex = 1
        Me.btn_shortDNs.Text = "RDN Attribs"
        Me.btn_shortDNs.UseVisualStyleBackColor = False
        '
        'lbl_syntax_rdn_2
        '
        Me.lbl_syntax_rdn_2.Location = New System.Drawing.Point(8, 266)
        Me.lbl_syntax_rdn_2.Name = "lbl_syntax_rdn_2"
        Me.lbl_syntax_rdn_2.Size = New System.Drawing.Size(320, 44)
        Me.lbl_syntax_rdn_2.TabIndex = 29
        Me.lbl_syntax_rdn_2.Text = "Distinguished Names with RDN Output: You can configure which DN attributes are sh" & _
            "own as short RDNs when the ""Friendly Name Output"" is activated"
        '
        'tab_containers
        '
        Me.tab_containers.Controls.Add(Me.lbl_container_3)
        Me.tab_containers.Controls.Add(Me.btn_cont_generic)
        Me.tab_containers.Controls.Add(Me.lbl_container_2)
        Me.tab_containers.Controls.Add(Me.lbl_container_1)
        Me.tab_containers.Controls.Add(Me.line_container_1)
        Me.tab_containers.Controls.Add(Me.lbl_pseudos_3)
        Me.tab_containers.Controls.Add(Me.btn_pseudo_generic)
        Me.tab_containers.Controls.Add(Me.lbl_pseudos_2)
        Me.tab_containers.Controls.Add(Me.lbl_pseudos_1)
        Me.tab_containers.Controls.Add(Me.line_container_2)
        Me.tab_containers.Controls.Add(Me.btn_cont_dirx)
        Me.tab_containers.Controls.Add(Me.btn_cont_e55)
        Me.tab_containers.Controls.Add(Me.btn_cont_iplanet)
        Me.tab_containers.Controls.Add(Me.btn_cont_edir)
        Me.tab_containers.Controls.Add(Me.btn_cont_ads)
        Me.tab_containers.Controls.Add(Me.btn_cont_openldap)
        Me.tab_containers.Controls.Add(Me.btn_pseudo_e55)
        Me.tab_containers.Controls.Add(Me.btn_pseudo_dirx)
        Me.tab_containers.Controls.Add(Me.btn_pseudo_iplanet)
        Me.tab_containers.Controls.Add(Me.btn_pseudo_openldap)
        Me.tab_containers.Controls.Add(Me.btn_pseudo_edir)
        Me.tab_containers.Controls.Add(Me.btn_pseudo_ads)
        Me.tab_containers.Location = New System.Drawing.Point(4, 40)
        Me.tab_containers.Name = "tab_containers"
        Me.tab_containers.Size = New System.Drawing.Size(459, 372)
        Me.tab_containers.TabIndex = 6
        Me.tab_containers.Text = "  Container Classes "
        Me.tab_containers.UseVisualStyleBackColor = True
        '
        'lbl_container_3
        '
        Me.lbl_container_3.AutoSize = True
        Me.lbl_container_3.Location = New System.Drawing.Point(9, 72)
        Me.lbl_container_3.Name = "lbl_container_3"
        Me.lbl_container_3.Size = New System.Drawing.Size(125, 13)
        Me.lbl_container_3.TabIndex = 102
        Me.lbl_container_3.Text = "Select container classes:"
        '
        'btn_cont_generic
        '
        Me.btn_cont_generic.Location = New System.Drawing.Point(232, 117)
        Me.btn_cont_generic.Name = "btn_cont_generic"
        Me.btn_cont_generic.Size = New System.Drawing.Size(108, 23)
        Me.btn_cont_generic.TabIndex = 6
        Me.btn_cont_generic.Text = " Generic LDAP"
        Me.btn_cont_generic.UseVisualStyleBackColor = True
        '
        'lbl_container_2
        '
        Me.lbl_container_2.Location = New System.Drawing.Point(9, 35)
        Me.lbl_container_2.Name = "lbl_container_2"
        Me.lbl_container_2.Size = New System.Drawing.Size(436, 31)
        Me.lbl_container_2.TabIndex = 1
        Me.lbl_container_2.Text = "You can configure the object classes which are treated as containers by LEX. The" & _
            "se objects are fully loaded when the directory tree view is cached / built up."
        '
        'lbl_container_1
        '
        Me.lbl_container_1.AutoSize = True
        Me.lbl_container_1.Location = New System.Drawing.Point(6, 15)
        Me.lbl_container_1.Name = "lbl_container_1"
        Me.lbl_container_1.Size = New System.Drawing.Size(90, 13)
        Me.lbl_container_1.TabIndex = 0
        Me.lbl_container_1.Text = "Container classes"
        '
        'line_container_1
        '
        Me.line_container_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.line_container_1.Location = New System.Drawing.Point(60, 25)
        Me.line_container_1.Name = "line_container_1"
        Me.line_container_1.Size = New System.Drawing.Size(385, 3)
        Me.line_container_1.TabIndex = 2
        Me.line_container_1.TabStop = False
        '
        'lbl_pseudos_3
        '
        Me.lbl_pseudos_3.AutoSize = True
        Me.lbl_pseudos_3.Location = New System.Drawing.Point(9, 256)
        Me.lbl_pseudos_3.Name = "lbl_pseudos_3"
        Me.lbl_pseudos_3.Size = New System.Drawing.Size(163, 13)
        Me.lbl_pseudos_3.TabIndex = 101
        Me.lbl_pseudos_3.Text = "Select pseudo container classes:"
        '
        'btn_pseudo_generic
        '
        Me.btn_pseudo_generic.Location = New System.Drawing.Point(232, 301)
        Me.btn_pseudo_generic.Name = "btn_pseudo_generic"
        Me.btn_pseudo_generic.Size = New System.Drawing.Size(108, 23)
        Me.btn_pseudo_generic.TabIndex = 13
        Me.btn_pseudo_generic.Text = " Generic LDAP"
        Me.btn_pseudo_generic.UseVisualStyleBackColor = True
        '
        'lbl_pseudos_2
        '
        Me.lbl_pseudos_2.Location = New System.Drawing.Point(9, 189)
        Me.lbl_pseudos_2.Name = "lbl_pseudos_2"
        Me.lbl_pseudos_2.Size = New System.Drawing.Size(436, 62)
        Me.lbl_pseudos_2.TabIndex = 93
        Me.lbl_pseudos_2.Text = resources.GetString("lbl_pseudos_2.Text")
        '
        'lbl_pseudos_1
        '
        Me.lbl_pseudos_1.AutoSize = True
        Me.lbl_pseudos_1.Location = New System.Drawing.Point(6, 169)
        Me.lbl_pseudos_1.Name = "lbl_pseudos_1"
        Me.lbl_pseudos_1.Size = New System.Drawing.Size(130, 13)
        Me.lbl_pseudos_1.TabIndex = 92
        Me.lbl_pseudos_1.Text = "Pseudo Container Classes"
        '
        'line_container_2
        '
        Me.line_container_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.line_container_2.Location = New System.Drawing.Point(50, 179)
        Me.line_container_2.Name = "line_container_2"
        Me.line_container_2.Size = New System.Drawing.Size(395, 3)
        Me.line_container_2.TabIndex = 91
        Me.line_container_2.TabStop = False
        '
        'btn_cont_dirx
        '
        Me.btn_cont_dirx.BackgroundImage = My.Resources.Resources.Icon_DirX
        Me.btn_cont_dirx.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_cont_dirx.Location = New System.Drawing.Point(12, 117)
        Me.btn_cont_dirx.Name = "btn_cont_dirx"
        Me.btn_cont_dirx.Size = New System.Drawing.Size(108, 23)
        Me.btn_cont_dirx.TabIndex = 5
        Me.btn_cont_dirx.Text = "DirX"
        Me.btn_cont_dirx.UseVisualStyleBackColor = True
        '
        'btn_cont_e55
        '
        Me.btn_cont_e55.BackgroundImage = My.Resources.Resources.Icon_55
        Me.btn_cont_e55.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_cont_e55.Location = New System.Drawing.Point(122, 117)
        Me.btn_cont_e55.Name = "btn_cont_e55"
        Me.btn_cont_e55.Size = New System.Drawing.Size(108, 23)
        Me.btn_cont_e55.TabIndex = 4
        Me.btn_cont_e55.Text = "   Exchange 5.x"
        Me.btn_cont_e55.UseVisualStyleBackColor = True
        '
        'btn_cont_iplanet
        '
        Me.btn_cont_iplanet.BackgroundImage = My.Resources.Resources.Icon_iPlanet
        Me.btn_cont_iplanet.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_cont_iplanet.Location = New System.Drawing.Point(342, 88)
        Me.btn_cont_iplanet.Name = "btn_cont_iplanet"
        Me.btn_cont_iplanet.Size = New System.Drawing.Size(108, 23)
        Me.btn_cont_iplanet.TabIndex = 3
        Me.btn_cont_iplanet.Text = "iPlanet"
        Me.btn_cont_iplanet.UseVisualStyleBackColor = True
        '
        'btn_cont_edir
        '
        Me.btn_cont_edir.BackgroundImage = CType(resources.GetObject("btn_cont_edir.BackgroundImage"), System.Drawing.Image)
        Me.btn_cont_edir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_cont_edir.Location = New System.Drawing.Point(232, 88)
        Me.btn_cont_edir.Name = "btn_cont_edir"
        Me.btn_cont_edir.Size = New System.Drawing.Size(108, 23)
        Me.btn_cont_edir.TabIndex = 2
        Me.btn_cont_edir.Text = "eDirectory"
        Me.btn_cont_edir.UseVisualStyleBackColor = True
        '
        'btn_cont_ads
        '
        Me.btn_cont_ads.BackgroundImage = My.Resources.Resources.Icon_ADS
        Me.btn_cont_ads.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_cont_ads.Location = New System.Drawing.Point(122, 88)
        Me.btn_cont_ads.Name = "btn_cont_ads"
        Me.btn_cont_ads.Size = New System.Drawing.Size(108, 23)
        Me.btn_cont_ads.TabIndex = 1
        Me.btn_cont_ads.Text = "Active Directory"
        Me.btn_cont_ads.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_cont_ads.UseVisualStyleBackColor = True
        '
        'btn_cont_openldap
        '
        Me.btn_cont_openldap.BackgroundImage = My.Resources.Resources.Icon_OpenLDAP
        Me.btn_cont_openldap.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_cont_openldap.Location = New System.Drawing.Point(12, 88)
        Me.btn_cont_openldap.Name = "btn_cont_openldap"
        Me.btn_cont_openldap.Size = New System.Drawing.Size(108, 23)
        Me.btn_cont_openldap.TabIndex = 0
        Me.btn_cont_openldap.Text = "OpenLDAP"
        Me.btn_cont_openldap.UseVisualStyleBackColor = True
        '
        'btn_pseudo_e55
        '
        Me.btn_pseudo_e55.BackgroundImage = CType(resources.GetObject("btn_pseudo_e55.BackgroundImage"), System.Drawing.Image)
        Me.btn_pseudo_e55.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_pseudo_e55.Location = New System.Drawing.Point(122, 301)
        Me.btn_pseudo_e55.Name = "btn_pseudo_e55"
        Me.btn_pseudo_e55.Size = New System.Drawing.Size(108, 23)
        Me.btn_pseudo_e55.TabIndex = 11
        Me.btn_pseudo_e55.Text = "    Exchange 5.x"
        Me.btn_pseudo_e55.UseVisualStyleBackColor = True
        '
        'btn_pseudo_dirx
        '
        Me.btn_pseudo_dirx.BackgroundImage = CType(resources.GetObject("btn_pseudo_dirx.BackgroundImage"), System.Drawing.Image)
        Me.btn_pseudo_dirx.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_pseudo_dirx.Location = New System.Drawing.Point(12, 301)
        Me.btn_pseudo_dirx.Name = "btn_pseudo_dirx"
        Me.btn_pseudo_dirx.Size = New System.Drawing.Size(108, 23)
        Me.btn_pseudo_dirx.TabIndex = 12
        Me.btn_pseudo_dirx.Text = "DirX"
        Me.btn_pseudo_dirx.UseVisualStyleBackColor = True
        '
        'btn_pseudo_iplanet
        '
        Me.btn_pseudo_iplanet.BackgroundImage = CType(resources.GetObject("btn_pseudo_iplanet.BackgroundImage"), System.Drawing.Image)
        Me.btn_pseudo_iplanet.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_pseudo_iplanet.Location = New System.Drawing.Point(342, 272)
        Me.btn_pseudo_iplanet.Name = "btn_pseudo_iplanet"
        Me.btn_pseudo_iplanet.Size = New System.Drawing.Size(108, 23)
        Me.btn_pseudo_iplanet.TabIndex = 10
        Me.btn_pseudo_iplanet.Text = "iPlanet"
        Me.btn_pseudo_iplanet.UseVisualStyleBackColor = True
        '
        'btn_pseudo_openldap
        '
        Me.btn_pseudo_openldap.BackgroundImage = CType(resources.GetObject("btn_pseudo_openldap.BackgroundImage"), System.Drawing.Image)
        Me.btn_pseudo_openldap.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_pseudo_openldap.Location = New System.Drawing.Point(12, 272)
        Me.btn_pseudo_openldap.Name = "btn_pseudo_openldap"
        Me.btn_pseudo_openldap.Size = New System.Drawing.Size(108, 23)
        Me.btn_pseudo_openldap.TabIndex = 7
        Me.btn_pseudo_openldap.Text = "OpenLDAP"
        Me.btn_pseudo_openldap.UseVisualStyleBackColor = True
        '
        'btn_pseudo_edir
        '
        Me.btn_pseudo_edir.BackgroundImage = CType(resources.GetObject("btn_pseudo_edir.BackgroundImage"), System.Drawing.Image)
        Me.btn_pseudo_edir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_pseudo_edir.Location = New System.Drawing.Point(232, 272)
        Me.btn_pseudo_edir.Name = "btn_pseudo_edir"
        Me.btn_pseudo_edir.Size = New System.Drawing.Size(108, 23)
        Me.btn_pseudo_edir.TabIndex = 9
        Me.btn_pseudo_edir.Text = "eDirectory"
        Me.btn_pseudo_edir.UseVisualStyleBackColor = True
        '
        'btn_pseudo_ads
        '
        Me.btn_pseudo_ads.BackgroundImage = CType(resources.GetObject("btn_pseudo_ads.BackgroundImage"), System.Drawing.Image)
        Me.btn_pseudo_ads.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_pseudo_ads.Location = New System.Drawing.Point(122, 272)
        Me.btn_pseudo_ads.Name = "btn_pseudo_ads"
        Me.btn_pseudo_ads.Size = New System.Drawing.Size(108, 23)
        Me.btn_pseudo_ads.TabIndex = 8
        Me.btn_pseudo_ads.Text = "Active Directory"
        Me.btn_pseudo_ads.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_pseudo_ads.UseVisualStyleBackColor = True
        '
        'tab_ldap_settings
        '
        Me.tab_ldap_settings.Controls.Add(Me.chk_show_multi_list)
        Me.tab_ldap_settings.Controls.Add(Me.btn_shortDNs)
        Me.tab_ldap_settings.Controls.Add(Me.lbl_syntax_rdn_2)
        Me.tab_ldap_settings.Controls.Add(Me.lbl_ldapcon_timeout1)
        Me.tab_ldap_settings.Controls.Add(Me.lbl_ldapcon_timeout2)
        Me.tab_ldap_settings.Controls.Add(Me.txt_ldapcon_timeout)
        Me.tab_ldap_settings.Controls.Add(Me.txt_pagesize)
        Me.tab_ldap_settings.Controls.Add(Me.chk_converttime)
        Me.tab_ldap_settings.Controls.Add(Me.lbl_max_page_size)
        Me.tab_ldap_settings.Controls.Add(Me.lbl_ldap_header_2)
        Me.tab_ldap_settings.Controls.Add(line_ldap_2)
        Me.tab_ldap_settings.Controls.Add(Me.chk_dontSortAtts)
        Me.tab_ldap_settings.Controls.Add(Me.btn_adjust)
        Me.tab_ldap_settings.Controls.Add(Me.chk_pagedresults)
        Me.tab_ldap_settings.Controls.Add(Me.chk_use_schema)
        Me.tab_ldap_settings.Controls.Add(Me.chk_show_syntax)
        Me.tab_ldap_settings.Controls.Add(Me.lbl_ldap_header_1)
        Me.tab_ldap_settings.Controls.Add(line_ldap_1)
        Me.tab_ldap_settings.Location = New System.Drawing.Point(4, 40)
        Me.tab_ldap_settings.Name = "tab_ldap_settings"
        Me.tab_ldap_settings.Size = New System.Drawing.Size(459, 372)
        Me.tab_ldap_settings.TabIndex = 4
        Me.tab_ldap_settings.Text = "         LDAP Settings       "
        Me.tab_ldap_settings.UseVisualStyleBackColor = True
        '
        'chk_show_multi_list
        '
        Me.chk_show_multi_list.AutoSize = True
        Me.chk_show_multi_list.Location = New System.Drawing.Point(11, 162)
        Me.chk_show_multi_list.Name = "chk_show_multi_list"
        Me.chk_show_multi_list.Size = New System.Drawing.Size(387, 17)
        Me.chk_show_multi_list.TabIndex = 88
        Me.chk_show_multi_list.Text = "Expand multivalued attributes in object list columns to a comma separated list"
        Me.chk_show_multi_list.UseVisualStyleBackColor = True
        '
        'lbl_ldapcon_timeout1
        '
        Me.lbl_ldapcon_timeout1.AutoSize = True
        Me.lbl_ldapcon_timeout1.Location = New System.Drawing.Point(8, 38)
        Me.lbl_ldapcon_timeout1.Name = "lbl_ldapcon_timeout1"
        Me.lbl_ldapcon_timeout1.Size = New System.Drawing.Size(131, 13)
        Me.lbl_ldapcon_timeout1.TabIndex = 87
        Me.lbl_ldapcon_timeout1.Text = "LDAP connection timeout:"
        '
        'lbl_ldapcon_timeout2
        '
        Me.lbl_ldapcon_timeout2.AutoSize = True
        Me.lbl_ldapcon_timeout2.Location = New System.Drawing.Point(190, 38)
        Me.lbl_ldapcon_timeout2.Name = "lbl_ldapcon_timeout2"
        Me.lbl_ldapcon_timeout2.Size = New System.Drawing.Size(49, 13)
        Me.lbl_ldapcon_timeout2.TabIndex = 86
        Me.lbl_ldapcon_timeout2.Text = "Seconds"
        '
        'txt_ldapcon_timeout
        '
        Me.txt_ldapcon_timeout.Location = New System.Drawing.Point(145, 35)
        Me.txt_ldapcon_timeout.Name = "txt_ldapcon_timeout"
        Me.txt_ldapcon_timeout.Size = New System.Drawing.Size(39, 20)
        Me.txt_ldapcon_timeout.TabIndex = 85
        Me.txt_ldapcon_timeout.Text = "0"
        '
        'txt_pagesize
        '
        Me.txt_pagesize.Enabled = False
        Me.txt_pagesize.Location = New System.Drawing.Point(245, 64)
        Me.txt_pagesize.Name = "txt_pagesize"
        Me.txt_pagesize.Size = New System.Drawing.Size(80, 20)
        Me.txt_pagesize.TabIndex = 2
        Me.txt_pagesize.Text = "0"
        '
        'chk_converttime
        '
        Me.chk_converttime.AutoSize = True
        Me.chk_converttime.Location = New System.Drawing.Point(11, 208)
        Me.chk_converttime.Name = "chk_converttime"
        Me.chk_converttime.Size = New System.Drawing.Size(266, 17)
        Me.chk_converttime.TabIndex = 84
        Me.chk_converttime.Text = "Convert date and time values to local machine time"
        Me.chk_converttime.UseVisualStyleBackColor = True
        '
        'lbl_max_page_size
        '
        Me.lbl_max_page_size.AutoSize = True
        Me.lbl_max_page_size.Location = New System.Drawing.Point(331, 67)
        Me.lbl_max_page_size.Name = "lbl_max_page_size"
        Me.lbl_max_page_size.Size = New System.Drawing.Size(43, 13)
        Me.lbl_max_page_size.TabIndex = 83
        Me.lbl_max_page_size.Text = "Objects"
        '
        'lbl_ldap_header_2
        '
        Me.lbl_ldap_header_2.AutoSize = True
        Me.lbl_ldap_header_2.Location = New System.Drawing.Point(8, 116)
        Me.lbl_ldap_header_2.Name = "lbl_ldap_header_2"
        Me.lbl_ldap_header_2.Size = New System.Drawing.Size(137, 13)
        Me.lbl_ldap_header_2.TabIndex = 81
        Me.lbl_ldap_header_2.Text = "LDAP Data Output Settings"
        '
        'chk_dontSortAtts
        '
        Me.chk_dontSortAtts.AutoSize = True
        Me.chk_dontSortAtts.Location = New System.Drawing.Point(11, 231)
        Me.chk_dontSortAtts.Name = "chk_dontSortAtts"
        Me.chk_dontSortAtts.Size = New System.Drawing.Size(314, 17)
        Me.chk_dontSortAtts.TabIndex = 8
        Me.chk_dontSortAtts.Text = "Dont sort attributes and show names when values are loaded"
        Me.chk_dontSortAtts.UseVisualStyleBackColor = True
        '
        'btn_adjust
        '
        Me.btn_adjust.Enabled = False
        Me.btn_adjust.Location = New System.Drawing.Point(375, 62)
        Me.btn_adjust.Name = "btn_adjust"
        Me.btn_adjust.Size = New System.Drawing.Size(67, 23)
        Me.btn_adjust.TabIndex = 3
        Me.btn_adjust.Text = "Adjust"
        '
        'chk_pagedresults
        '
        Me.chk_pagedresults.AutoSize = True
        Me.chk_pagedresults.Location = New System.Drawing.Point(11, 66)
        Me.chk_pagedresults.Name = "chk_pagedresults"
        Me.chk_pagedresults.Size = New System.Drawing.Size(239, 17)
        Me.chk_pagedresults.TabIndex = 1
        Me.chk_pagedresults.Text = "LDAP searches with paged results, pagesize:"
        Me.chk_pagedresults.UseVisualStyleBackColor = True
        '
        'chk_use_schema
        '
        Me.chk_use_schema.AutoSize = True
        Me.chk_use_schema.Checked = True
        Me.chk_use_schema.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_use_schema.Location = New System.Drawing.Point(11, 139)
        Me.chk_use_schema.Name = "chk_use_schema"
        Me.chk_use_schema.Size = New System.Drawing.Size(256, 17)
        Me.chk_use_schema.TabIndex = 0
        Me.chk_use_schema.Text = "Use directory schema to request object attributes"
        Me.chk_use_schema.UseVisualStyleBackColor = True
        '
        'chk_show_syntax
        '
        Me.chk_show_syntax.AutoSize = True
        Me.chk_show_syntax.Location = New System.Drawing.Point(11, 185)
        Me.chk_show_syntax.Name = "chk_show_syntax"
        Me.chk_show_syntax.Size = New System.Drawing.Size(268, 17)
        Me.chk_show_syntax.TabIndex = 6
        Me.chk_show_syntax.Text = "Translate the LDAP syntax OIDs in readable names"
        Me.chk_show_syntax.UseVisualStyleBackColor = True
        '
        'lbl_ldap_header_1
        '
        Me.lbl_ldap_header_1.AutoSize = True
        Me.lbl_ldap_header_1.Location = New System.Drawing.Point(8, 15)
        Me.lbl_ldap_header_1.Name = "lbl_ldap_header_1"
        Me.lbl_ldap_header_1.Size = New System.Drawing.Size(133, 13)
        Me.lbl_ldap_header_1.TabIndex = 52
        Me.lbl_ldap_header_1.Text = "LDAP Connection Settings"
        '
        'tab_attributes
        '
        Me.tab_attributes.Controls.Add(Me.rdb_attr_exclude)
        Me.tab_attributes.Controls.Add(Me.rdb_attr_include)
        Me.tab_attributes.Controls.Add(Me.rdb_attr_off)
        Me.tab_attributes.Controls.Add(Me.lbl_attr_2)
        Me.tab_attributes.Controls.Add(Me.btn_attr_add)
        Me.tab_attributes.Controls.Add(Me.btn_attr_select)
        Me.tab_attributes.Controls.Add(Me.btn_attr_delete)
        Me.tab_attributes.Controls.Add(Me.lst_attr)
        Me.tab_attributes.Controls.Add(Me.cmb_attr)
        Me.tab_attributes.Controls.Add(Me.btn_loadattr)
        Me.tab_attributes.Controls.Add(Me.btn_saveattr)
        Me.tab_attributes.Controls.Add(Me.lbl_attr_1)
        Me.tab_attributes.Controls.Add(line_attr)
        Me.tab_attributes.Controls.Add(Me.btn_loadattr_list)
        Me.tab_attributes.Location = New System.Drawing.Point(4, 40)
        Me.tab_attributes.Name = "tab_attributes"
        Me.tab_attributes.Size = New System.Drawing.Size(459, 372)
        Me.tab_attributes.TabIndex = 8
        Me.tab_attributes.Text = "       Attribute Filter      "
        Me.tt.SetToolTip(Me.tab_attributes, "Use the LOAD button to load " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pre-configured attribute set" & _
                "s")
        Me.tab_attributes.UseVisualStyleBackColor = True
        '
        'rdb_attr_exclude
        '
        Me.rdb_attr_exclude.AutoSize = True
        Me.rdb_attr_exclude.Location = New System.Drawing.Point(15, 109)
        Me.rdb_attr_exclude.Name = "rdb_attr_exclude"
        Me.rdb_attr_exclude.Size = New System.Drawing.Size(237, 17)
        Me.rdb_attr_exclude.TabIndex = 2
        Me.rdb_attr_exclude.Text = "Show all except the following in attribute lists:"
        Me.tt.SetToolTip(Me.rdb_attr_exclude, "Use the LOAD button to load ")
        Me.rdb_attr_exclude.UseVisualStyleBackColor = True
        '
        'rdb_attr_include
        '
        Me.rdb_attr_include.AutoSize = True
        Me.rdb_attr_include.Location = New System.Drawing.Point(15, 86)
        Me.rdb_attr_include.Name = "rdb_attr_include"
        Me.rdb_attr_include.Size = New System.Drawing.Size(211, 17)
        Me.rdb_attr_include.TabIndex = 1
        Me.rdb_attr_include.Text = "Show only the following in attribute lists:"
        Me.tt.SetToolTip(Me.rdb_attr_include, "Use the LOAD button to load ")
        Me.rdb_attr_include.UseVisualStyleBackColor = True
        '
        'rdb_attr_off
        '
        Me.rdb_attr_off.AutoSize = True
        Me.rdb_attr_off.Location = New System.Drawing.Point(15, 63)
        Me.rdb_attr_off.Name = "rdb_attr_off"
        Me.rdb_attr_off.Size = New System.Drawing.Size(217, 17)
        Me.rdb_attr_off.TabIndex = 0
        Me.rdb_attr_off.Text = "Show all attributes, do not apply any filter"
        Me.tt.SetToolTip(Me.rdb_attr_off, "Use the LOAD button to load ")
        Me.rdb_attr_off.UseVisualStyleBackColor = True
        '
        'lbl_attr_2
        '
        Me.lbl_attr_2.AutoSize = True
        Me.lbl_attr_2.Location = New System.Drawing.Point(12, 35)
        Me.lbl_attr_2.Name = "lbl_attr_2"
        Me.lbl_attr_2.Size = New System.Drawing.Size(262, 13)
        Me.lbl_attr_2.TabIndex = 63
        Me.lbl_attr_2.Text = "These are the current filter settings for the attribute list:"
        Me.tt.SetToolTip(Me.lbl_attr_2, "Use the LOAD button to load ")
        '
        'btn_attr_add
        '
        Me.btn_attr_add.Enabled = False
        Me.btn_attr_add.Location = New System.Drawing.Point(351, 130)
        Me.btn_attr_add.Name = "btn_attr_add"
        Me.btn_attr_add.Size = New System.Drawing.Size(87, 23)
        Me.btn_attr_add.TabIndex = 4
        Me.btn_attr_add.Text = "Add"
        Me.tt.SetToolTip(Me.btn_attr_add, "Use the LOAD button to load ")
        Me.btn_attr_add.UseVisualStyleBackColor = True
        '
        'btn_attr_select
        '
        Me.btn_attr_select.Location = New System.Drawing.Point(351, 159)
        Me.btn_attr_select.Name = "btn_attr_select"
        Me.btn_attr_select.Size = New System.Drawing.Size(87, 23)
        Me.btn_attr_select.TabIndex = 6
        Me.btn_attr_select.Text = "Select from list"
        Me.tt.SetToolTip(Me.btn_attr_select, "Use the LOAD button to load ")
        Me.btn_attr_select.UseVisualStyleBackColor = True
        '
        'btn_attr_delete
        '
        Me.btn_attr_delete.Location = New System.Drawing.Point(351, 188)
        Me.btn_attr_delete.Name = "btn_attr_delete"
        Me.btn_attr_delete.Size = New System.Drawing.Size(87, 23)
        Me.btn_attr_delete.TabIndex = 7
        Me.btn_attr_delete.Text = "Delete"
        Me.tt.SetToolTip(Me.btn_attr_delete, "Use the LOAD button to load ")
        Me.btn_attr_delete.UseVisualStyleBackColor = False
        '
        'lst_attr
        '
        Me.lst_attr.FormattingEnabled = True
        Me.lst_attr.Location = New System.Drawing.Point(15, 159)
        Me.lst_attr.Margin = New System.Windows.Forms.Padding(5, 3, 3, 0)
        Me.lst_attr.Name = "lst_attr"
        Me.lst_attr.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_attr.Size = New System.Drawing.Size(330, 186)
        Me.lst_attr.Sorted = True
        Me.lst_attr.TabIndex = 5
        Me.tt.SetToolTip(Me.lst_attr, "Use the LOAD button to load ")
        '
        'cmb_attr
        '
        Me.cmb_attr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_attr.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmb_attr.FormattingEnabled = True
        Me.cmb_attr.Location = New System.Drawing.Point(15, 132)
        Me.cmb_attr.Margin = New System.Windows.Forms.Padding(6, 3, 4, 3)
        Me.cmb_attr.Name = "cmb_attr"
        Me.cmb_attr.Size = New System.Drawing.Size(329, 21)
        Me.cmb_attr.TabIndex = 3
        Me.tt.SetToolTip(Me.cmb_attr, "Use the LOAD button to load ")
        '
        'btn_loadattr
        '
        Me.btn_loadattr.Location = New System.Drawing.Point(351, 293)
        Me.btn_loadattr.Name = "btn_loadattr"
        Me.btn_loadattr.Size = New System.Drawing.Size(70, 23)
        Me.btn_loadattr.TabIndex = 8
        Me.btn_loadattr.Text = "Load"
        '
        'btn_saveattr
        '
        Me.btn_saveattr.Location = New System.Drawing.Point(351, 322)
        Me.btn_saveattr.Name = "btn_saveattr"
        Me.btn_saveattr.Size = New System.Drawing.Size(87, 23)
        Me.btn_saveattr.TabIndex = 10
        Me.btn_saveattr.Text = "Save"
        Me.tt.SetToolTip(Me.btn_saveattr, "Use the LOAD button to load ")
        '
        'lbl_attr_1
        '
        Me.lbl_attr_1.AutoSize = True
        Me.lbl_attr_1.Location = New System.Drawing.Point(6, 15)
        Me.lbl_attr_1.Name = "lbl_attr_1"
        Me.lbl_attr_1.Size = New System.Drawing.Size(109, 13)
        Me.lbl_attr_1.TabIndex = 54
        Me.lbl_attr_1.Text = "Attribute Browse Filter"
        Me.tt.SetToolTip(Me.lbl_attr_1, "Use the LOAD button to load ")
        '
        'btn_loadattr_list
        '
        Me.btn_loadattr_list.Image = My.Resources.Resources.Arrow_Down_System
        Me.btn_loadattr_list.Location = New System.Drawing.Point(399, 293)
        Me.btn_loadattr_list.Name = "btn_loadattr_list"
        Me.btn_loadattr_list.Size = New System.Drawing.Size(39, 23)
        Me.btn_loadattr_list.TabIndex = 9
        Me.btn_loadattr_list.Text = "     "
        '
        'tab_objects
        '
        Me.tab_objects.Controls.Add(Me.btn_filter_load)
        Me.tab_objects.Controls.Add(Me.btn_edit)
        Me.tab_objects.Controls.Add(Me.btn_filter_factory)
        Me.tab_objects.Controls.Add(Me.txt_filter_fa)
        Me.tab_objects.Controls.Add(Me.txt_filter_br)
        Me.tab_objects.Controls.Add(Me.btn_filter_empty)
        Me.tab_objects.Controls.Add(Me.btn_filter_construct)
        Me.tab_objects.Controls.Add(Me.btn_filter_save)
        Me.tab_objects.Controls.Add(Me.btn_filter_transfer)
        Me.tab_objects.Controls.Add(Me.lbl_objs_2)
        Me.tab_objects.Controls.Add(Me.lbl_objs_3)
        Me.tab_objects.Controls.Add(line_filter_2)
        Me.tab_objects.Controls.Add(Me.lbl_objs_1)
        Me.tab_objects.Controls.Add(line_objs)
        Me.tab_objects.Controls.Add(Me.btn_load_list)
        Me.tab_objects.Location = New System.Drawing.Point(4, 40)
        Me.tab_objects.Name = "tab_objects"
        Me.tab_objects.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_objects.Size = New System.Drawing.Size(459, 372)
        Me.tab_objects.TabIndex = 1
        Me.tab_objects.Text = "        Object Filter        "
        Me.tt.SetToolTip(Me.tab_objects, "Use the LOAD button to load" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pre-configured LDAP filters")
        Me.tab_objects.UseVisualStyleBackColor = True
        '
        'btn_filter_load
        '
        Me.btn_filter_load.Location = New System.Drawing.Point(371, 201)
        Me.btn_filter_load.Name = "btn_filter_load"
        Me.btn_filter_load.Size = New System.Drawing.Size(52, 23)
        Me.btn_filter_load.TabIndex = 5
        Me.btn_filter_load.Text = "Load"
        '
        'btn_edit
        '
        Me.btn_edit.Location = New System.Drawing.Point(144, 201)
        Me.btn_edit.Name = "btn_edit"
        Me.btn_edit.Size = New System.Drawing.Size(67, 23)
        Me.btn_edit.TabIndex = 2
        Me.btn_edit.Text = "Edit"
        '
        'btn_filter_factory
        '
        Me.btn_filter_factory.Location = New System.Drawing.Point(152, 340)
        Me.btn_filter_factory.Name = "btn_filter_factory"
        Me.btn_filter_factory.Size = New System.Drawing.Size(140, 23)
        Me.btn_filter_factory.TabIndex = 8
        Me.btn_filter_factory.Text = "Open Filter Factory"
        '
        'txt_filter_fa
        '
        Me.txt_filter_fa.Location = New System.Drawing.Point(14, 272)
        Me.txt_filter_fa.Multiline = True
        Me.txt_filter_fa.Name = "txt_filter_fa"
        Me.txt_filter_fa.ReadOnly = True
        Me.txt_filter_fa.Size = New System.Drawing.Size(423, 62)
        Me.txt_filter_fa.TabIndex = 7
        Me.tt.SetToolTip(Me.txt_filter_fa, "Use the LOAD button to load" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pre-configured LDAP filters")
        '
        'txt_filter_br
        '
        Me.txt_filter_br.Location = New System.Drawing.Point(15, 51)
        Me.txt_filter_br.Multiline = True
        Me.txt_filter_br.Name = "txt_filter_br"
        Me.txt_filter_br.Size = New System.Drawing.Size(423, 144)
        Me.txt_filter_br.TabIndex = 0
        Me.tt.SetToolTip(Me.txt_filter_br, "Use the LOAD button to load" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pre-configured LDAP filters")
        '
        'btn_filter_empty
        '
        Me.btn_filter_empty.Location = New System.Drawing.Point(217, 201)
        Me.btn_filter_empty.Name = "btn_filter_empty"
        Me.btn_filter_empty.Size = New System.Drawing.Size(75, 23)
        Me.btn_filter_empty.TabIndex = 3
        Me.btn_filter_empty.Text = "Empty Filter"
        Me.btn_filter_empty.UseCompatibleTextRendering = True
        '
        'btn_filter_construct
        '
        Me.btn_filter_construct.Location = New System.Drawing.Point(71, 201)
        Me.btn_filter_construct.Name = "btn_filter_construct"
        Me.btn_filter_construct.Size = New System.Drawing.Size(67, 23)
        Me.btn_filter_construct.TabIndex = 1
        Me.btn_filter_construct.Text = "Construct"
        '
        'btn_filter_save
        '
        Me.btn_filter_save.Location = New System.Drawing.Point(298, 201)
        Me.btn_filter_save.Name = "btn_filter_save"
        Me.btn_filter_save.Size = New System.Drawing.Size(67, 23)
        Me.btn_filter_save.TabIndex = 4
        Me.btn_filter_save.Text = "Save"
        '
        'btn_filter_transfer
        '
        Me.btn_filter_transfer.Location = New System.Drawing.Point(298, 340)
        Me.btn_filter_transfer.Name = "btn_filter_transfer"
        Me.btn_filter_transfer.Size = New System.Drawing.Size(140, 23)
        Me.btn_filter_transfer.TabIndex = 9
        Me.btn_filter_transfer.Text = "Transfer to Browse Filter"
        '
        'lbl_objs_2
        '
        Me.lbl_objs_2.AutoSize = True
        Me.lbl_objs_2.Location = New System.Drawing.Point(12, 35)
        Me.lbl_objs_2.Name = "lbl_objs_2"
        Me.lbl_objs_2.Size = New System.Drawing.Size(227, 13)
        Me.lbl_objs_2.TabIndex = 57
        Me.lbl_objs_2.Text = "This is the current LDAP filter for the object list:"
        Me.tt.SetToolTip(Me.lbl_objs_2, "Use the LOAD button to load" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pre-configured LDAP filters")
        '
        'lbl_objs_3
        '
        Me.lbl_objs_3.AutoSize = True
        Me.lbl_objs_3.Location = New System.Drawing.Point(12, 253)
        Me.lbl_objs_3.Name = "lbl_objs_3"
        Me.lbl_objs_3.Size = New System.Drawing.Size(144, 13)
        Me.lbl_objs_3.TabIndex = 54
        Me.lbl_objs_3.Text = "Current Filter Factory Content"
        Me.tt.SetToolTip(Me.lbl_objs_3, "Use the LOAD button to load" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pre-configured LDAP filters")
        '
        'lbl_objs_1
        '
        Me.lbl_objs_1.AutoSize = True
        Me.lbl_objs_1.Location = New System.Drawing.Point(6, 15)
        Me.lbl_objs_1.Name = "lbl_objs_1"
        Me.lbl_objs_1.Size = New System.Drawing.Size(101, 13)
        Me.lbl_objs_1.TabIndex = 52
        Me.lbl_objs_1.Text = "Object Browse Filter"
        Me.tt.SetToolTip(Me.lbl_objs_1, "Use the LOAD button to load" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pre-configured LDAP filters")
        '
        'btn_load_list
        '
        Me.btn_load_list.Image = My.Resources.Resources.Arrow_Down_System
        Me.btn_load_list.Location = New System.Drawing.Point(399, 201)
        Me.btn_load_list.Name = "btn_load_list"
        Me.btn_load_list.Size = New System.Drawing.Size(39, 23)
        Me.btn_load_list.TabIndex = 6
        Me.btn_load_list.Text = "     "
        '
        'tab_general
        '
        Me.tab_general.Controls.Add(Me.cmb_update)
        Me.tab_general.Controls.Add(Me.btn_update)
        Me.tab_general.Controls.Add(Me.chk_update)
        Me.tab_general.Controls.Add(Me.chk_readonlymode)
        Me.tab_general.Controls.Add(Me.txt_files_prof)
        Me.tab_general.Controls.Add(Me.txt_files_cache)
        Me.tab_general.Controls.Add(Me.chk_autolastlogon)
        Me.tab_general.Controls.Add(Me.lbl_conection)
        Me.tab_general.Controls.Add(line_general_1)
        Me.tab_general.Controls.Add(Me.btn_files_all)
        Me.tab_general.Controls.Add(Me.lbl_files_cache)
        Me.tab_general.Controls.Add(Me.btn_files_cache)
        Me.tab_general.Controls.Add(Me.lbl_files_prof)
        Me.tab_general.Controls.Add(Me.btn_files_prof)
        Me.tab_general.Controls.Add(Me.line_general_2)
        Me.tab_general.Controls.Add(Me.lbl_files_header)
        Me.tab_general.Location = New System.Drawing.Point(4, 40)
        Me.tab_general.Name = "tab_general"
        Me.tab_general.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_general.Size = New System.Drawing.Size(459, 372)
        Me.tab_general.TabIndex = 2
        Me.tab_general.Text = "        General      "
        Me.tab_general.UseVisualStyleBackColor = True
        '
        'cmb_update
        '
        Me.cmb_update.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_update.FormattingEnabled = True
        Me.cmb_update.Items.AddRange(New Object() {"day", "week", "two weeks", "month", "two months", "six months", ""})
        Me.cmb_update.Location = New System.Drawing.Point(247, 76)
        Me.cmb_update.Name = "cmb_update"
        Me.cmb_update.Size = New System.Drawing.Size(82, 21)
        Me.cmb_update.TabIndex = 4
        '
        'btn_update
        '
        Me.btn_update.Location = New System.Drawing.Point(367, 75)
        Me.btn_update.Name = "btn_update"
        Me.btn_update.Size = New System.Drawing.Size(69, 23)
        Me.btn_update.TabIndex = 5
        Me.btn_update.Text = "Check now"
        '
        'chk_update
        '
        Me.chk_update.AutoSize = True
        Me.chk_update.Location = New System.Drawing.Point(9, 79)
        Me.chk_update.Name = "chk_update"
        Me.chk_update.Size = New System.Drawing.Size(242, 17)
        Me.chk_update.TabIndex = 3
        Me.chk_update.Text = "Check for program updates on the web every "
        Me.chk_update.UseVisualStyleBackColor = True
        '
        'chk_readonlymode
        '
        Me.chk_readonlymode.AutoSize = True
        Me.chk_readonlymode.Location = New System.Drawing.Point(9, 33)
        Me.chk_readonlymode.Name = "chk_readonlymode"
        Me.chk_readonlymode.Size = New System.Drawing.Size(159, 17)
        Me.chk_readonlymode.TabIndex = 1
        Me.chk_readonlymode.Text = "Run LEX in ReadOnly mode"
        Me.chk_readonlymode.UseVisualStyleBackColor = True
        '
        'txt_files_prof
        '
        Me.txt_files_prof.Location = New System.Drawing.Point(9, 177)
        Me.txt_files_prof.Name = "txt_files_prof"
        Me.txt_files_prof.Size = New System.Drawing.Size(342, 20)
        Me.txt_files_prof.TabIndex = 7
        '
        'txt_files_cache
        '
        Me.txt_files_cache.Location = New System.Drawing.Point(9, 216)
        Me.txt_files_cache.Name = "txt_files_cache"
        Me.txt_files_cache.Size = New System.Drawing.Size(342, 20)
        Me.txt_files_cache.TabIndex = 9
        '
        'chk_autolastlogon
        '
        Me.chk_autolastlogon.AutoSize = True
        Me.chk_autolastlogon.Location = New System.Drawing.Point(9, 56)
        Me.chk_autolastlogon.Name = "chk_autolastlogon"
        Me.chk_autolastlogon.Size = New System.Drawing.Size(274, 17)
        Me.chk_autolastlogon.TabIndex = 2
        Me.chk_autolastlogon.Text = "Automatic logon with the last used connection profile"
        Me.chk_autolastlogon.UseVisualStyleBackColor = True
        '
        'lbl_conection
        '
        Me.lbl_conection.AutoSize = True
        Me.lbl_conection.Location = New System.Drawing.Point(6, 15)
        Me.lbl_conection.Name = "lbl_conection"
        Me.lbl_conection.Size = New System.Drawing.Size(45, 13)
        Me.lbl_conection.TabIndex = 0
        Me.lbl_conection.Text = "Settings"
        '
        'btn_files_all
        '
        Me.btn_files_all.Location = New System.Drawing.Point(369, 253)
        Me.btn_files_all.Name = "btn_files_all"
        Me.btn_files_all.Size = New System.Drawing.Size(67, 23)
        Me.btn_files_all.TabIndex = 11
        Me.btn_files_all.Text = "Change all"
        '
        'lbl_files_cache
        '
        Me.lbl_files_cache.AutoSize = True
        Me.lbl_files_cache.Location = New System.Drawing.Point(6, 200)
        Me.lbl_files_cache.Name = "lbl_files_cache"
        Me.lbl_files_cache.Size = New System.Drawing.Size(147, 13)
        Me.lbl_files_cache.TabIndex = 44
        Me.lbl_files_cache.Text = "Directory cache storage path:"
        '
        'btn_files_cache
        '
        Me.btn_files_cache.Location = New System.Drawing.Point(369, 214)
        Me.btn_files_cache.Name = "btn_files_cache"
        Me.btn_files_cache.Size = New System.Drawing.Size(67, 23)
        Me.btn_files_cache.TabIndex = 10
        Me.btn_files_cache.Text = "Change"
        '
        'lbl_files_prof
        '
        Me.lbl_files_prof.AutoSize = True
        Me.lbl_files_prof.Location = New System.Drawing.Point(6, 159)
        Me.lbl_files_prof.Name = "lbl_files_prof"
        Me.lbl_files_prof.Size = New System.Drawing.Size(144, 13)
        Me.lbl_files_prof.TabIndex = 41
        Me.lbl_files_prof.Text = "Profile and filter storage path:"
        '
        'btn_files_prof
        '
        Me.btn_files_prof.Location = New System.Drawing.Point(369, 175)
        Me.btn_files_prof.Name = "btn_files_prof"
        Me.btn_files_prof.Size = New System.Drawing.Size(67, 23)
        Me.btn_files_prof.TabIndex = 8
        Me.btn_files_prof.Text = "Change"
        '
        'line_general_2
        '
        Me.line_general_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.line_general_2.Location = New System.Drawing.Point(80, 150)
        Me.line_general_2.Name = "line_general_2"
        Me.line_general_2.Size = New System.Drawing.Size(360, 3)
        Me.line_general_2.TabIndex = 37
        Me.line_general_2.TabStop = False
        '
        'lbl_files_header
        '
        Me.lbl_files_header.AutoSize = True
        Me.lbl_files_header.Location = New System.Drawing.Point(6, 140)
        Me.lbl_files_header.Name = "lbl_files_header"
        Me.lbl_files_header.Size = New System.Drawing.Size(68, 13)
        Me.lbl_files_header.TabIndex = 6
        Me.lbl_files_header.Text = "File locations"
        '
        'tbc
        '
        Me.tbc.Controls.Add(Me.tab_general)
        Me.tbc.Controls.Add(Me.tab_ldap_settings)
        Me.tbc.Controls.Add(Me.tab_objects)
        Me.tbc.Controls.Add(Me.tab_attributes)
        Me.tbc.Controls.Add(Me.tab_containers)
        Me.tbc.Controls.Add(Me.tab_syntaxes)
        Me.tbc.Controls.Add(Me.tab_linked)
        Me.tbc.Controls.Add(Me.tab_dialogs)
        Me.tbc.Controls.Add(Me.tab_colors)
        Me.tbc.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbc.Location = New System.Drawing.Point(0, 0)
        Me.tbc.Multiline = True
        Me.tbc.Name = "tbc"
        Me.tbc.SelectedIndex = 0
        Me.tbc.Size = New System.Drawing.Size(467, 416)
        Me.tbc.TabIndex = 0
        '
        'tab_linked
        '
        Me.tab_linked.Controls.Add(Me.lbl_linkedCount_Generic)
        Me.tab_linked.Controls.Add(Me.lbl_linkedCount_E55)
        Me.tab_linked.Controls.Add(Me.lbl_linkedCount_DirX)
        Me.tab_linked.Controls.Add(Me.lbl_linkedCount_iPlanet)
        Me.tab_linked.Controls.Add(Me.lbl_linkedCount_EDir)
        Me.tab_linked.Controls.Add(Me.lbl_linkedCount_ADS)
        Me.tab_linked.Controls.Add(Me.lbl_linkedCount_OpenLDAP)
        Me.tab_linked.Controls.Add(Me.lst_linked_generic)
        Me.tab_linked.Controls.Add(Me.lbl_linked_9)
        Me.tab_linked.Controls.Add(Me.lst_linked_E55)
        Me.tab_linked.Controls.Add(Me.lbl_linked_8)
        Me.tab_linked.Controls.Add(Me.lst_linked_DirX)
        Me.tab_linked.Controls.Add(Me.lbl_linked_7)
        Me.tab_linked.Controls.Add(Me.lst_linked_iPlanet)
        Me.tab_linked.Controls.Add(Me.lbl_linked_6)
        Me.tab_linked.Controls.Add(Me.lst_linked_eDir)
        Me.tab_linked.Controls.Add(Me.lbl_linked_5)
        Me.tab_linked.Controls.Add(Me.lst_linked_ADS)
        Me.tab_linked.Controls.Add(Me.lbl_linked_4)
        Me.tab_linked.Controls.Add(Me.lst_linked_OpenLDAP)
        Me.tab_linked.Controls.Add(Me.chk_linked)
        Me.tab_linked.Controls.Add(Me.lbl_linked_3)
        Me.tab_linked.Controls.Add(Me.btn_linked_generic)
        Me.tab_linked.Controls.Add(Me.btn_linked_DirX)
        Me.tab_linked.Controls.Add(Me.btn_linked_E55)
        Me.tab_linked.Controls.Add(Me.btn_linked_iPlanet)
        Me.tab_linked.Controls.Add(Me.btn_linked_eDir)
        Me.tab_linked.Controls.Add(Me.btn_linked_ADS)
        Me.tab_linked.Controls.Add(Me.btn_linked_OpenLDAP)
        Me.tab_linked.Controls.Add(Me.lbl_linked_2)
        Me.tab_linked.Controls.Add(Me.lbl_linked_1)
        Me.tab_linked.Controls.Add(sep_linked_1)
        Me.tab_linked.Location = New System.Drawing.Point(4, 40)
        Me.tab_linked.Name = "tab_linked"
        Me.tab_linked.Size = New System.Drawing.Size(459, 372)
        Me.tab_linked.TabIndex = 9
        Me.tab_linked.Text = "  Linked Attributes "
        Me.tab_linked.UseVisualStyleBackColor = True
        '
        'lbl_linkedCount_Generic
        '
        Me.lbl_linkedCount_Generic.Location = New System.Drawing.Point(144, 351)
        Me.lbl_linkedCount_Generic.Name = "lbl_linkedCount_Generic"
        Me.lbl_linkedCount_Generic.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linkedCount_Generic.TabIndex = 132
        Me.lbl_linkedCount_Generic.Text = "2"
        Me.lbl_linkedCount_Generic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_linkedCount_E55
        '
        Me.lbl_linkedCount_E55.Location = New System.Drawing.Point(144, 308)
        Me.lbl_linkedCount_E55.Name = "lbl_linkedCount_E55"
        Me.lbl_linkedCount_E55.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linkedCount_E55.TabIndex = 131
        Me.lbl_linkedCount_E55.Text = "2"
        Me.lbl_linkedCount_E55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_linkedCount_DirX
        '
        Me.lbl_linkedCount_DirX.Location = New System.Drawing.Point(144, 265)
        Me.lbl_linkedCount_DirX.Name = "lbl_linkedCount_DirX"
        Me.lbl_linkedCount_DirX.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linkedCount_DirX.TabIndex = 130
        Me.lbl_linkedCount_DirX.Text = "2"
        Me.lbl_linkedCount_DirX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_linkedCount_iPlanet
        '
        Me.lbl_linkedCount_iPlanet.Location = New System.Drawing.Point(144, 222)
        Me.lbl_linkedCount_iPlanet.Name = "lbl_linkedCount_iPlanet"
        Me.lbl_linkedCount_iPlanet.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linkedCount_iPlanet.TabIndex = 129
        Me.lbl_linkedCount_iPlanet.Text = "2"
        Me.lbl_linkedCount_iPlanet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_linkedCount_EDir
        '
        Me.lbl_linkedCount_EDir.Location = New System.Drawing.Point(144, 179)
        Me.lbl_linkedCount_EDir.Name = "lbl_linkedCount_EDir"
        Me.lbl_linkedCount_EDir.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linkedCount_EDir.TabIndex = 128
        Me.lbl_linkedCount_EDir.Text = "2"
        Me.lbl_linkedCount_EDir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_linkedCount_ADS
        '
        Me.lbl_linkedCount_ADS.Location = New System.Drawing.Point(144, 136)
        Me.lbl_linkedCount_ADS.Name = "lbl_linkedCount_ADS"
        Me.lbl_linkedCount_ADS.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linkedCount_ADS.TabIndex = 127
        Me.lbl_linkedCount_ADS.Text = "2"
        Me.lbl_linkedCount_ADS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_linkedCount_OpenLDAP
        '
        Me.lbl_linkedCount_OpenLDAP.Location = New System.Drawing.Point(144, 93)
        Me.lbl_linkedCount_OpenLDAP.Name = "lbl_linkedCount_OpenLDAP"
        Me.lbl_linkedCount_OpenLDAP.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linkedCount_OpenLDAP.TabIndex = 126
        Me.lbl_linkedCount_OpenLDAP.Text = "2"
        Me.lbl_linkedCount_OpenLDAP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lst_linked_generic
        '
        Me.lst_linked_generic.FormattingEnabled = True
        Me.lst_linked_generic.Items.AddRange(New Object() {"Item1", "Item2"})
        Me.lst_linked_generic.Location = New System.Drawing.Point(218, 335)
        Me.lst_linked_generic.Name = "lst_linked_generic"
        Me.lst_linked_generic.ScrollAlwaysVisible = True
        Me.lst_linked_generic.Size = New System.Drawing.Size(218, 30)
        Me.lst_linked_generic.TabIndex = 125
        '
        'lbl_linked_9
        '
        Me.lbl_linked_9.AutoSize = True
        Me.lbl_linked_9.Location = New System.Drawing.Point(144, 338)
        Me.lbl_linked_9.Name = "lbl_linked_9"
        Me.lbl_linked_9.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linked_9.TabIndex = 124
        Me.lbl_linked_9.Text = "Linked Pairs:"
        '
        'lst_linked_E55
        '
        Me.lst_linked_E55.FormattingEnabled = True
        Me.lst_linked_E55.Items.AddRange(New Object() {"Item1", "Item2"})
        Me.lst_linked_E55.Location = New System.Drawing.Point(218, 292)
        Me.lst_linked_E55.Name = "lst_linked_E55"
        Me.lst_linked_E55.ScrollAlwaysVisible = True
        Me.lst_linked_E55.Size = New System.Drawing.Size(218, 30)
        Me.lst_linked_E55.TabIndex = 123
        '
        'lbl_linked_8
        '
        Me.lbl_linked_8.AutoSize = True
        Me.lbl_linked_8.Location = New System.Drawing.Point(144, 295)
        Me.lbl_linked_8.Name = "lbl_linked_8"
        Me.lbl_linked_8.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linked_8.TabIndex = 122
        Me.lbl_linked_8.Text = "Linked Pairs:"
        '
        'lst_linked_DirX
        '
        Me.lst_linked_DirX.FormattingEnabled = True
        Me.lst_linked_DirX.Items.AddRange(New Object() {"Item1", "Item2"})
        Me.lst_linked_DirX.Location = New System.Drawing.Point(218, 249)
        Me.lst_linked_DirX.Name = "lst_linked_DirX"
        Me.lst_linked_DirX.ScrollAlwaysVisible = True
        Me.lst_linked_DirX.Size = New System.Drawing.Size(218, 30)
        Me.lst_linked_DirX.TabIndex = 121
        '
        'lbl_linked_7
        '
        Me.lbl_linked_7.AutoSize = True
        Me.lbl_linked_7.Location = New System.Drawing.Point(144, 252)
        Me.lbl_linked_7.Name = "lbl_linked_7"
        Me.lbl_linked_7.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linked_7.TabIndex = 120
        Me.lbl_linked_7.Text = "Linked Pairs:"
        '
        'lst_linked_iPlanet
        '
        Me.lst_linked_iPlanet.FormattingEnabled = True
        Me.lst_linked_iPlanet.Items.AddRange(New Object() {"Item1", "Item2"})
        Me.lst_linked_iPlanet.Location = New System.Drawing.Point(218, 206)
        Me.lst_linked_iPlanet.Name = "lst_linked_iPlanet"
        Me.lst_linked_iPlanet.ScrollAlwaysVisible = True
        Me.lst_linked_iPlanet.Size = New System.Drawing.Size(218, 30)
        Me.lst_linked_iPlanet.TabIndex = 119
        '
        'lbl_linked_6
        '
        Me.lbl_linked_6.AutoSize = True
        Me.lbl_linked_6.Location = New System.Drawing.Point(144, 209)
        Me.lbl_linked_6.Name = "lbl_linked_6"
        Me.lbl_linked_6.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linked_6.TabIndex = 118
        Me.lbl_linked_6.Text = "Linked Pairs:"
        '
        'lst_linked_eDir
        '
        Me.lst_linked_eDir.FormattingEnabled = True
        Me.lst_linked_eDir.Items.AddRange(New Object() {"Item1", "Item2"})
        Me.lst_linked_eDir.Location = New System.Drawing.Point(218, 163)
        Me.lst_linked_eDir.Name = "lst_linked_eDir"
        Me.lst_linked_eDir.ScrollAlwaysVisible = True
        Me.lst_linked_eDir.Size = New System.Drawing.Size(218, 30)
        Me.lst_linked_eDir.TabIndex = 117
        '
        'lbl_linked_5
        '
        Me.lbl_linked_5.AutoSize = True
        Me.lbl_linked_5.Location = New System.Drawing.Point(144, 166)
        Me.lbl_linked_5.Name = "lbl_linked_5"
        Me.lbl_linked_5.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linked_5.TabIndex = 116
        Me.lbl_linked_5.Text = "Linked Pairs:"
        '
        'lst_linked_ADS
        '
        Me.lst_linked_ADS.FormattingEnabled = True
        Me.lst_linked_ADS.Items.AddRange(New Object() {"Item1", "Item2"})
        Me.lst_linked_ADS.Location = New System.Drawing.Point(218, 120)
        Me.lst_linked_ADS.Name = "lst_linked_ADS"
        Me.lst_linked_ADS.ScrollAlwaysVisible = True
        Me.lst_linked_ADS.Size = New System.Drawing.Size(218, 30)
        Me.lst_linked_ADS.TabIndex = 115
        '
        'lbl_linked_4
        '
        Me.lbl_linked_4.AutoSize = True
        Me.lbl_linked_4.Location = New System.Drawing.Point(144, 123)
        Me.lbl_linked_4.Name = "lbl_linked_4"
        Me.lbl_linked_4.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linked_4.TabIndex = 114
        Me.lbl_linked_4.Text = "Linked Pairs:"
        '
        'lst_linked_OpenLDAP
        '
        Me.lst_linked_OpenLDAP.FormattingEnabled = True
        Me.lst_linked_OpenLDAP.Items.AddRange(New Object() {"Item1", "Item2"})
        Me.lst_linked_OpenLDAP.Location = New System.Drawing.Point(218, 77)
        Me.lst_linked_OpenLDAP.Name = "lst_linked_OpenLDAP"
        Me.lst_linked_OpenLDAP.ScrollAlwaysVisible = True
        Me.lst_linked_OpenLDAP.Size = New System.Drawing.Size(218, 30)
        Me.lst_linked_OpenLDAP.TabIndex = 113
        '
        'chk_linked
        '
        Me.chk_linked.AutoSize = True
        Me.chk_linked.Location = New System.Drawing.Point(10, 36)
        Me.chk_linked.Name = "chk_linked"
        Me.chk_linked.Size = New System.Drawing.Size(278, 17)
        Me.chk_linked.TabIndex = 112
        Me.chk_linked.Text = "Activate automatic value handling for linked attributes"
        Me.chk_linked.UseVisualStyleBackColor = True
        '
        'lbl_linked_3
        '
        Me.lbl_linked_3.AutoSize = True
        Me.lbl_linked_3.Location = New System.Drawing.Point(144, 80)
        Me.lbl_linked_3.Name = "lbl_linked_3"
        Me.lbl_linked_3.Size = New System.Drawing.Size(68, 13)
        Me.lbl_linked_3.TabIndex = 110
        Me.lbl_linked_3.Text = "Linked Pairs:"
        '
        'btn_linked_generic
        '
        Me.btn_linked_generic.Location = New System.Drawing.Point(30, 337)
        Me.btn_linked_generic.Name = "btn_linked_generic"
        Me.btn_linked_generic.Size = New System.Drawing.Size(108, 23)
        Me.btn_linked_generic.TabIndex = 109
        Me.btn_linked_generic.Text = " Generic LDAP"
        Me.btn_linked_generic.UseVisualStyleBackColor = True
        '
        'btn_linked_DirX
        '
        Me.btn_linked_DirX.BackgroundImage = My.Resources.Resources.Icon_DirX
        Me.btn_linked_DirX.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_linked_DirX.Location = New System.Drawing.Point(30, 251)
        Me.btn_linked_DirX.Name = "btn_linked_DirX"
        Me.btn_linked_DirX.Size = New System.Drawing.Size(108, 23)
        Me.btn_linked_DirX.TabIndex = 108
        Me.btn_linked_DirX.Text = "DirX"
        Me.btn_linked_DirX.UseVisualStyleBackColor = True
        '
        'btn_linked_E55
        '
        Me.btn_linked_E55.BackgroundImage = My.Resources.Resources.Icon_55
        Me.btn_linked_E55.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_linked_E55.Location = New System.Drawing.Point(30, 294)
        Me.btn_linked_E55.Name = "btn_linked_E55"
        Me.btn_linked_E55.Size = New System.Drawing.Size(108, 23)
        Me.btn_linked_E55.TabIndex = 107
        Me.btn_linked_E55.Text = "   Exchange 5.x"
        Me.btn_linked_E55.UseVisualStyleBackColor = True
        '
        'btn_linked_iPlanet
        '
        Me.btn_linked_iPlanet.BackgroundImage = My.Resources.Resources.Icon_iPlanet
        Me.btn_linked_iPlanet.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_linked_iPlanet.Location = New System.Drawing.Point(30, 208)
        Me.btn_linked_iPlanet.Name = "btn_linked_iPlanet"
        Me.btn_linked_iPlanet.Size = New System.Drawing.Size(108, 23)
        Me.btn_linked_iPlanet.TabIndex = 106
        Me.btn_linked_iPlanet.Text = "iPlanet"
        Me.btn_linked_iPlanet.UseVisualStyleBackColor = True
        '
        'btn_linked_eDir
        '
        Me.btn_linked_eDir.BackgroundImage = CType(resources.GetObject("btn_linked_eDir.BackgroundImage"), System.Drawing.Image)
        Me.btn_linked_eDir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_linked_eDir.Location = New System.Drawing.Point(30, 165)
        Me.btn_linked_eDir.Name = "btn_linked_eDir"
        Me.btn_linked_eDir.Size = New System.Drawing.Size(108, 23)
        Me.btn_linked_eDir.TabIndex = 105
        Me.btn_linked_eDir.Text = "eDirectory"
        Me.btn_linked_eDir.UseVisualStyleBackColor = True
        '
        'btn_linked_ADS
        '
        Me.btn_linked_ADS.BackgroundImage = My.Resources.Resources.Icon_ADS
        Me.btn_linked_ADS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_linked_ADS.Location = New System.Drawing.Point(30, 122)
        Me.btn_linked_ADS.Name = "btn_linked_ADS"
        Me.btn_linked_ADS.Size = New System.Drawing.Size(108, 23)
        Me.btn_linked_ADS.TabIndex = 104
        Me.btn_linked_ADS.Text = "Active Directory"
        Me.btn_linked_ADS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_linked_ADS.UseVisualStyleBackColor = True
        '
        'btn_linked_OpenLDAP
        '
        Me.btn_linked_OpenLDAP.BackgroundImage = My.Resources.Resources.Icon_OpenLDAP
        Me.btn_linked_OpenLDAP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_linked_OpenLDAP.Location = New System.Drawing.Point(30, 79)
        Me.btn_linked_OpenLDAP.Name = "btn_linked_OpenLDAP"
        Me.btn_linked_OpenLDAP.Size = New System.Drawing.Size(108, 23)
        Me.btn_linked_OpenLDAP.TabIndex = 103
        Me.btn_linked_OpenLDAP.Text = "OpenLDAP"
        Me.btn_linked_OpenLDAP.UseVisualStyleBackColor = True
        '
        'lbl_linked_2
        '
        Me.lbl_linked_2.Location = New System.Drawing.Point(27, 56)
        Me.lbl_linked_2.Name = "lbl_linked_2"
        Me.lbl_linked_2.Size = New System.Drawing.Size(326, 18)
        Me.lbl_linked_2.TabIndex = 71
        Me.lbl_linked_2.Text = "You can configure linked attribute pairs for different environments:"
        '
        'lbl_linked_1
        '
        Me.lbl_linked_1.AutoSize = True
        Me.lbl_linked_1.Location = New System.Drawing.Point(6, 15)
        Me.lbl_linked_1.Name = "lbl_linked_1"
        Me.lbl_linked_1.Size = New System.Drawing.Size(86, 13)
        Me.lbl_linked_1.TabIndex = 70
        Me.lbl_linked_1.Text = "Linked Attributes"
        '
        'ctx_loadattr
        '
        Me.ctx_loadattr.Name = "ctx_load"
        Me.ctx_loadattr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ctx_loadattr.ShowImageMargin = False
        Me.ctx_loadattr.Size = New System.Drawing.Size(36, 4)
        '
        'tt
        '
        Me.tt.AutoPopDelay = 5000
        Me.tt.InitialDelay = 1200
        Me.tt.ReshowDelay = 100
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 178)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Bitmap Image / Photo Attributes"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox3.Location = New System.Drawing.Point(63, 188)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(385, 3)
        Me.GroupBox3.TabIndex = 41
        Me.GroupBox3.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(342, 200)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 23)
        Me.Button1.TabIndex = 39
        Me.Button1.Text = "Bitmap Attribs"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(9, 198)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(320, 31)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "You can configure the binary attributes which are handled as bitmap images (for e" & _
            "xample user photos)"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(342, 324)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(100, 23)
        Me.Button3.TabIndex = 35
        Me.Button3.Text = "Binary Option Attribs"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(9, 322)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(320, 31)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "You can configure the attributes which needs to be set with option ';binary' in t" & _
            "he LDAP requests"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 302)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(117, 13)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Binary Option Attributes"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox7.Location = New System.Drawing.Point(63, 312)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(385, 3)
        Me.GroupBox7.TabIndex = 37
        Me.GroupBox7.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(410, 134)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "bytes"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(342, 136)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(62, 20)
        Me.TextBox1.TabIndex = 33
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 139)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(323, 13)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "Salt length for cryptographic  hash algorithmns like SMD5 or SSHA:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 119)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 13)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Password Attributes"
        '
        'GroupBox8
        '
        Me.GroupBox8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox8.Location = New System.Drawing.Point(63, 129)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(385, 3)
        Me.GroupBox8.TabIndex = 31
        Me.GroupBox8.TabStop = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(342, 73)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Interval Attribs"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(9, 71)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(320, 31)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "You can configure the [Large Integer] attributes which are handled as [MS Time In" & _
            "tervals]: Ticks (100 Nanosecs)"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(342, 37)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(100, 23)
        Me.Button5.TabIndex = 2
        Me.Button5.Text = "Datetime Attribs"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(9, 35)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(320, 31)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "You can configure the [Large Integer] attributes which are handled as [MS DateTim" & _
            "e]: Ticks since 01/01/1600 12:00 AM"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(135, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Microsoft Interval Attributes"
        '
        'GroupBox9
        '
        Me.GroupBox9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox9.Location = New System.Drawing.Point(63, 25)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(385, 3)
        Me.GroupBox9.TabIndex = 11
        Me.GroupBox9.TabStop = False
        '
        'dlg_options
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(467, 451)
        Me.Controls.Add(Me.pnl_buttons)
        Me.Controls.Add(Me.tbc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_options"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.pnl_buttons.ResumeLayout(False)
        Me.ctx_prof.ResumeLayout(False)
        Me.tab_colors.ResumeLayout(False)
        Me.tab_colors.PerformLayout()
        Me.tab_dialogs.ResumeLayout(False)
        Me.tab_dialogs.PerformLayout()
        Me.tab_syntaxes.ResumeLayout(False)
        Me.tab_syntaxes.PerformLayout()
        Me.tab_containers.ResumeLayout(False)
        Me.tab_containers.PerformLayout()
        Me.tab_ldap_settings.ResumeLayout(False)
        Me.tab_ldap_settings.PerformLayout()
        Me.tab_attributes.ResumeLayout(False)
        Me.tab_attributes.PerformLayout()
        Me.tab_objects.ResumeLayout(False)
        Me.tab_objects.PerformLayout()
        Me.tab_general.ResumeLayout(False)
        Me.tab_general.PerformLayout()
        Me.tbc.ResumeLayout(False)
        Me.tab_linked.ResumeLayout(False)
        Me.tab_linked.PerformLayout()
        Me.ResumeLayout(False)
    End Sub
End Class
