Partial Class dlg_filterfac_edit
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.line_1 = New System.Windows.Forms.GroupBox
        Me.line_2 = New System.Windows.Forms.GroupBox
        Me.lbl_oldfilter_header = New System.Windows.Forms.Label
        Me.lbl_oldfilter = New System.Windows.Forms.Label
        Me.rdb_or = New System.Windows.Forms.RadioButton
        Me.rdb_and = New System.Windows.Forms.RadioButton
        Me.chk_replace = New System.Windows.Forms.CheckBox
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel
        Me.pnl_filter_settings = New System.Windows.Forms.Panel
        Me.pnl_bottom = New System.Windows.Forms.Panel
        Me.btn_global = New System.Windows.Forms.Button
        Me.btn_factory = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.btn_ok = New System.Windows.Forms.Button
        Me.txt_filter = New System.Windows.Forms.TextBox
        Me.pnl_top_insert = New System.Windows.Forms.TableLayoutPanel
        Me.utc_date = New System.Windows.Forms.DateTimePicker
        Me.utc_time = New System.Windows.Forms.DateTimePicker
        Me.lbl_date_header1 = New System.Windows.Forms.Label
        Me.lbl_date_header2 = New System.Windows.Forms.Label
        Me.editHex = New System.Windows.Forms.TextBox
        Me.lbl_editint_dec = New System.Windows.Forms.Label
        Me.lbl_editint_hex = New System.Windows.Forms.Label
        Me.lbl_editint_bin = New System.Windows.Forms.Label
        Me.txt_editint_dec = New System.Windows.Forms.TextBox
        Me.editInt = New System.Windows.Forms.Panel
        Me.rdb_int_and = New System.Windows.Forms.RadioButton
        Me.pnl_editInt_bits = New System.Windows.Forms.Panel
        Me.chk_int_15 = New System.Windows.Forms.CheckBox
        Me.mnu_bit = New System.Windows.Forms.MenuStrip
        Me.mnu_bit_button = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00000001 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00000002 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00000004 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00000008 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00000010 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00000020 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00000040 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00000080 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00000100 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00000200 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00000400 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00000800 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00001000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00002000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00004000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00008000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00010000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00020000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00040000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00080000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00100000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00200000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00400000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_00800000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_01000000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_02000000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_04000000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_08000000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_10000000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_20000000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_40000000 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_bit_80000000 = New System.Windows.Forms.ToolStripMenuItem
        Me.lbl_bitpos_08 = New System.Windows.Forms.Label
        Me.lbl_bit_1024 = New System.Windows.Forms.Label
        Me.lbl_bit_256 = New System.Windows.Forms.Label
        Me.lbl_bitpos_04 = New System.Windows.Forms.Label
        Me.lbl_bit_64 = New System.Windows.Forms.Label
        Me.chk_int_04 = New System.Windows.Forms.CheckBox
        Me.lbl_bit_4096 = New System.Windows.Forms.Label
        Me.lbl_bit_pts1 = New System.Windows.Forms.Label
        Me.lbl_bit_32 = New System.Windows.Forms.Label
        Me.chk_int_03 = New System.Windows.Forms.CheckBox
        Me.chk_int_11 = New System.Windows.Forms.CheckBox
        Me.lbl_bitpos_01 = New System.Windows.Forms.Label
        Me.chk_int_12 = New System.Windows.Forms.CheckBox
        Me.chk_int_05 = New System.Windows.Forms.CheckBox
        Me.lbl_bit_16 = New System.Windows.Forms.Label
        Me.lbl_bit_08 = New System.Windows.Forms.Label
        Me.lbl_bitpos_16 = New System.Windows.Forms.Label
        Me.chk_int_02 = New System.Windows.Forms.CheckBox
        Me.lbl_bit_pts3 = New System.Windows.Forms.Label
        Me.lbl_bit_32768 = New System.Windows.Forms.Label
        Me.chk_int_10 = New System.Windows.Forms.CheckBox
        Me.chk_int_06 = New System.Windows.Forms.CheckBox
        Me.lbl_bit_value = New System.Windows.Forms.Label
        Me.lbl_bit_01 = New System.Windows.Forms.Label
        Me.lbl_bit_pts2 = New System.Windows.Forms.Label
        Me.chk_int_01 = New System.Windows.Forms.CheckBox
        Me.chk_int_13 = New System.Windows.Forms.CheckBox
        Me.lbl_bit_pts4 = New System.Windows.Forms.Label
        Me.lbl_bit_04 = New System.Windows.Forms.Label
        Me.chk_int_07 = New System.Windows.Forms.CheckBox
        Me.lbl_bit_pos = New System.Windows.Forms.Label
        Me.lbl_bitpos_12 = New System.Windows.Forms.Label
        Me.chk_int_08 = New System.Windows.Forms.CheckBox
        Me.chk_int_09 = New System.Windows.Forms.CheckBox
        Me.lbl_bit_02 = New System.Windows.Forms.Label
        Me.chk_int_00 = New System.Windows.Forms.CheckBox
        Me.chk_int_14 = New System.Windows.Forms.CheckBox
        Me.chk_int_bitwise = New System.Windows.Forms.CheckBox
        Me.rdb_int_or = New System.Windows.Forms.RadioButton
        Me.txt_editint_bin = New System.Windows.Forms.TextBox
        Me.txt_editint_hex = New System.Windows.Forms.TextBox
        Me.editDate = New System.Windows.Forms.Panel
        Me.cmb_datetime = New System.Windows.Forms.ComboBox
        Me.btn_datetime_now = New System.Windows.Forms.Button
        Me.pnl_date = New System.Windows.Forms.Panel
        Me.lbl_date = New System.Windows.Forms.Label
        Me.bit_blink_timer = New System.Windows.Forms.Timer(Me.components)
        Me.editBool = New System.Windows.Forms.Panel
        Me.rdb_false = New System.Windows.Forms.RadioButton
        Me.rdb_true = New System.Windows.Forms.RadioButton
        Me.editLong = New System.Windows.Forms.Panel
        Me.lbl_editLong_hex = New System.Windows.Forms.Label
        Me.txt_editLong_hex = New System.Windows.Forms.TextBox
        Me.txt_editLong_low = New System.Windows.Forms.TextBox
        Me.lbl_editLong_dec = New System.Windows.Forms.Label
        Me.lbl_editLong_low = New System.Windows.Forms.Label
        Me.lbl_editLong_high = New System.Windows.Forms.Label
        Me.txt_editLong_high = New System.Windows.Forms.TextBox
        Me.txt_editLong_dec = New System.Windows.Forms.TextBox
        Me.editNovEmail = New System.Windows.Forms.Panel
        Me.cmb_novemail_tag = New System.Windows.Forms.ComboBox
        Me.lbl_novemail_str = New System.Windows.Forms.Label
        Me.lbl_novemail_tag = New System.Windows.Forms.Label
        Me.txt_novemail_adr = New System.Windows.Forms.TextBox
        Me.lbl_novpath_name = New System.Windows.Forms.Label
        Me.lbl_novpath_tag = New System.Windows.Forms.Label
        Me.txt_novpath_name = New System.Windows.Forms.TextBox
        Me.lbl_novpath_str = New System.Windows.Forms.Label
        Me.txt_novpath_str = New System.Windows.Forms.TextBox
        Me.editNovPath = New System.Windows.Forms.TableLayoutPanel
        Me.cmb_novpath_tag = New System.Windows.Forms.ComboBox
        Me.btn_novpath_browse = New System.Windows.Forms.Button
        Me.editNovTypedName = New System.Windows.Forms.TableLayoutPanel
        Me.txt_novtypedname_interval = New System.Windows.Forms.TextBox
        Me.txt_novtypedname_level = New System.Windows.Forms.TextBox
        Me.btn_novtypedname_browse = New System.Windows.Forms.Button
        Me.lbl_novtypedname_obj = New System.Windows.Forms.Label
        Me.lbl_novtypedname_interval = New System.Windows.Forms.Label
        Me.lbl_novtypedname_level = New System.Windows.Forms.Label
        Me.txt_novtypedname_obj = New System.Windows.Forms.TextBox
        Me.editNovBacklink = New System.Windows.Forms.TableLayoutPanel
        Me.btn_editnovbacklink_browse = New System.Windows.Forms.Button
        Me.lbl_editnovbacklink_obj = New System.Windows.Forms.Label
        Me.txt_editnovbacklink_obj = New System.Windows.Forms.TextBox
        Me.lbl_editnovbacklink_remote = New System.Windows.Forms.Label
        Me.txt_editnovbacklink_remote = New System.Windows.Forms.TextBox
        Me.editNovTimeStamp = New System.Windows.Forms.TableLayoutPanel
        Me.txt_novtimestamp_eventid = New System.Windows.Forms.TextBox
        Me.txt_novtimestamp_repnum = New System.Windows.Forms.TextBox
        Me.lbl_novtimestmap_1 = New System.Windows.Forms.Label
        Me.lbl_novtimestmap_3 = New System.Windows.Forms.Label
        Me.lbl_novtimestmap_2 = New System.Windows.Forms.Label
        Me.datetime_novtimestmap_date = New System.Windows.Forms.DateTimePicker
        Me.datetime_novtimestamp_time = New System.Windows.Forms.DateTimePicker
        Me.editNovObjectACL = New System.Windows.Forms.TableLayoutPanel
        Me.pnl_nov_acl_attr = New System.Windows.Forms.TableLayoutPanel
        Me.btn_nov_acl_select = New System.Windows.Forms.Button
        Me.txt_nov_acl_attr = New System.Windows.Forms.TextBox
        Me.pnl_nov_acl_btn = New System.Windows.Forms.Panel
        Me.pnl_nov_acl_trust = New System.Windows.Forms.TableLayoutPanel
        Me.btn_nov_acl_br = New System.Windows.Forms.Button
        Me.cmb_nov_acl_wk = New System.Windows.Forms.ComboBox
        Me.lbl_nov_acl_trustee = New System.Windows.Forms.Label
        Me.txt_nov_acl_trustee = New System.Windows.Forms.TextBox
        Me.lbl_nov_acl_scope = New System.Windows.Forms.Label
        Me.lbl_nov_acl_attr = New System.Windows.Forms.Label
        Me.lbl_nov_acl_priv = New System.Windows.Forms.Label
        Me.chk_nov_acl_scope = New System.Windows.Forms.CheckBox
        Me.pnl_po = New System.Windows.Forms.Panel
        Me.chk_po_i = New System.Windows.Forms.CheckBox
        Me.chk_po_c = New System.Windows.Forms.CheckBox
        Me.chk_po_b = New System.Windows.Forms.CheckBox
        Me.chk_po_d = New System.Windows.Forms.CheckBox
        Me.chk_po_s = New System.Windows.Forms.CheckBox
        Me.chk_po_r = New System.Windows.Forms.CheckBox
        Me.pnl_pa = New System.Windows.Forms.Panel
        Me.chk_pa_i = New System.Windows.Forms.CheckBox
        Me.chk_pa_r = New System.Windows.Forms.CheckBox
        Me.chk_pa_s = New System.Windows.Forms.CheckBox
        Me.chk_pa_c = New System.Windows.Forms.CheckBox
        Me.chk_pa_a = New System.Windows.Forms.CheckBox
        Me.chk_pa_w = New System.Windows.Forms.CheckBox
        Me.btn_op = New System.Windows.Forms.Button
        Me.btn_browse = New System.Windows.Forms.Button
        Me.editDN = New System.Windows.Forms.Panel
        Me.ctx_operator = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btn_op_eq = New System.Windows.Forms.ToolStripButton
        Me.btn_op_neq = New System.Windows.Forms.ToolStripButton
        Me.btn_op_less = New System.Windows.Forms.ToolStripButton
        Me.btn_op_lesseq = New System.Windows.Forms.ToolStripButton
        Me.btn_op_gt = New System.Windows.Forms.ToolStripButton
        Me.btn_op_gteq = New System.Windows.Forms.ToolStripButton
        Me.btn_op_approx = New System.Windows.Forms.ToolStripButton
        Me.btn_op_exists = New System.Windows.Forms.ToolStripButton
        Me.btn_op_notexists = New System.Windows.Forms.ToolStripButton
        Me.editMSDNWith = New System.Windows.Forms.TableLayoutPanel
        Me.btn_msdnwith_browse = New System.Windows.Forms.Button
        Me.lbl_msdnwith_dn = New System.Windows.Forms.Label
        Me.txt_msdnwith_dn = New System.Windows.Forms.TextBox
        Me.lbl_msdnwith_with = New System.Windows.Forms.Label
        Me.txt_msdnwith_with = New System.Windows.Forms.TextBox
        Me.editMSDateInterval = New System.Windows.Forms.Panel
        Me.cmb_msdatetime = New System.Windows.Forms.ComboBox
        Me.pnl_MSDateInterval = New System.Windows.Forms.Panel
        Me.lbl_MSDateInterval = New System.Windows.Forms.Label
        Me.btn_msdatetime_now = New System.Windows.Forms.Button
        Me.lbl_msdate_header2 = New System.Windows.Forms.Label
        Me.msdatetime_time = New System.Windows.Forms.DateTimePicker
        Me.lbl_msdate_header1 = New System.Windows.Forms.Label
        Me.btn_msdatetime_never = New System.Windows.Forms.Button
        Me.btn_msdatetime_null = New System.Windows.Forms.Button
        Me.msdatetime_date = New System.Windows.Forms.DateTimePicker
        Me.editGUID = New System.Windows.Forms.Panel
        Me.btn_guid_br = New System.Windows.Forms.Button
        Me.lbl_guid1 = New System.Windows.Forms.Label
        Me.txt_guid = New System.Windows.Forms.TextBox
        Me.editMSIntervalInterval = New System.Windows.Forms.Panel
        Me.btn_msinterval_never = New System.Windows.Forms.Button
        Me.lbl_MSIntervalInterval = New System.Windows.Forms.Label
        Me.txt_msinterval_secs = New System.Windows.Forms.TextBox
        Me.lbl_msinterval_secs = New System.Windows.Forms.Label
        Me.txt_msinterval_mins = New System.Windows.Forms.TextBox
        Me.lbl_msinterval_mins = New System.Windows.Forms.Label
        Me.txt_msinterval_hours = New System.Windows.Forms.TextBox
        Me.lbl_msinterval_hours = New System.Windows.Forms.Label
        Me.txt_msinterval_days = New System.Windows.Forms.TextBox
        Me.lbl_msinterval_days = New System.Windows.Forms.Label
        Me.pnl_top_edit = New System.Windows.Forms.TableLayoutPanel
        Me.lbl_att_header = New System.Windows.Forms.Label
        Me.cmb = New System.Windows.Forms.ComboBox
        Me.editSID = New System.Windows.Forms.Panel
        Me.btn_sid_br = New System.Windows.Forms.Button
        Me.cmb_sid = New System.Windows.Forms.ComboBox
        Me.lbl_sid = New System.Windows.Forms.Label
        Me.txt_sid = New System.Windows.Forms.TextBox
        Me.rdb_useraccountcontrol_and = New System.Windows.Forms.RadioButton
        Me.rdb_useraccountcontrol_or = New System.Windows.Forms.RadioButton
        Me.editADuserAccountControl = New System.Windows.Forms.Panel
        Me.chk_userAccountControl_rodc = New System.Windows.Forms.CheckBox
        Me.rdb_useraccountcontrol_value = New System.Windows.Forms.RadioButton
        Me.sep_useraccontControl = New System.Windows.Forms.GroupBox
        Me.chk_userAccountControl_dc = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_tempduplicate = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_trustedfordelegauth = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_des = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_trustedfordelegation = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_smartcard = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_pwdnotexpire = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_trust = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_pwdexpired = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_nopreauth = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_notdelegated = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_mns = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_ws = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_pwdreversible = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_pwdcantchange = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_pwdnotrquired = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_lockout = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_homedir = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_normal = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_disabled = New System.Windows.Forms.CheckBox
        Me.chk_userAccountControl_script = New System.Windows.Forms.CheckBox
        Me.editADgroupType = New System.Windows.Forms.Panel
        Me.rdb_groupType_or = New System.Windows.Forms.RadioButton
        Me.chk_groupType_system = New System.Windows.Forms.CheckBox
        Me.rdb_groupType_and = New System.Windows.Forms.RadioButton
        Me.grp_groupType_type = New System.Windows.Forms.GroupBox
        Me.lbl_groupType_distribution = New System.Windows.Forms.Label
        Me.chk_groupType_security = New System.Windows.Forms.CheckBox
        Me.rdb_groupType_value = New System.Windows.Forms.RadioButton
        Me.grp_groupType_scope = New System.Windows.Forms.GroupBox
        Me.chk_groupType_auth_query = New System.Windows.Forms.CheckBox
        Me.chk_groupType_auth_basic = New System.Windows.Forms.CheckBox
        Me.chk_groupType_domlocal = New System.Windows.Forms.CheckBox
        Me.chk_groupType_global = New System.Windows.Forms.CheckBox
        Me.chk_groupType_universal = New System.Windows.Forms.CheckBox
        Me.sep_groupType = New System.Windows.Forms.GroupBox
        Me.editADsamAccountType = New System.Windows.Forms.Panel
        Me.rdb_samAccountType_appquery = New System.Windows.Forms.RadioButton
        Me.rdb_samAccountType_aliasnonecure = New System.Windows.Forms.RadioButton
        Me.rdb_samAccountType_alias = New System.Windows.Forms.RadioButton
        Me.rdb_samAccountType_appbasic = New System.Windows.Forms.RadioButton
        Me.rdb_samAccountType_trust = New System.Windows.Forms.RadioButton
        Me.rdb_samAccountType_machine = New System.Windows.Forms.RadioButton
        Me.rdb_samAccountType_groupnonsecure = New System.Windows.Forms.RadioButton
        Me.rdb_samAccountType_user = New System.Windows.Forms.RadioButton
        Me.rdb_samAccountType_group = New System.Windows.Forms.RadioButton
        Me.editADsystemFlags = New System.Windows.Forms.Panel
        Me.lbl_systemflags_rdn = New System.Windows.Forms.Label
        Me.lbl_systemflags_operational = New System.Windows.Forms.Label
        Me.lbl_systemflags_constructed2 = New System.Windows.Forms.Label
        Me.chk_systemflags_rdn = New System.Windows.Forms.CheckBox
        Me.chk_systemflags_operational = New System.Windows.Forms.CheckBox
        Me.lbl_systemflags_constructed3 = New System.Windows.Forms.Label
        Me.lbl_systemflags_cfgrename = New System.Windows.Forms.Label
        Me.chk_systemflags_cfgrename = New System.Windows.Forms.CheckBox
        Me.lbl_systemflags_cfgmove = New System.Windows.Forms.Label
        Me.chk_systemflags_cfgmove = New System.Windows.Forms.CheckBox
        Me.lbl_systemflags_cfgmoverest = New System.Windows.Forms.Label
        Me.chk_systemflags_cfgmoverest = New System.Windows.Forms.CheckBox
        Me.lbl_systemflags_nodelete = New System.Windows.Forms.Label
        Me.lbl_systemflags_base = New System.Windows.Forms.Label
        Me.chk_systemflags_base = New System.Windows.Forms.CheckBox
        Me.lbl_systemflags_noreplicate2 = New System.Windows.Forms.Label
        Me.lbl_systemflags_gc2 = New System.Windows.Forms.Label
        Me.chk_systemflags_nodelete = New System.Windows.Forms.CheckBox
        Me.lbl_systemflags_constructed1 = New System.Windows.Forms.Label
        Me.chk_systemflags_constructed = New System.Windows.Forms.CheckBox
        Me.lbl_systemflags_gc1 = New System.Windows.Forms.Label
        Me.lbl_systemflags_immediatedelete = New System.Windows.Forms.Label
        Me.chk_systemflags_gc = New System.Windows.Forms.CheckBox
        Me.lbl_systemflags_norename = New System.Windows.Forms.Label
        Me.lbl_systemflags_noreplicate1 = New System.Windows.Forms.Label
        Me.chk_systemflags_immediatedelete = New System.Windows.Forms.CheckBox
        Me.lbl_systemflags_noreplicate3 = New System.Windows.Forms.Label
        Me.lbl_systemflags_gc3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.rdb_systemFlags_or = New System.Windows.Forms.RadioButton
        Me.chk_systemflags_norename = New System.Windows.Forms.CheckBox
        Me.rdb_systemFlags_and = New System.Windows.Forms.RadioButton
        Me.rdb_systemFlags_value = New System.Windows.Forms.RadioButton
        Me.sep_systemflags = New System.Windows.Forms.GroupBox
        Me.chk_systemflags_noreplicate = New System.Windows.Forms.CheckBox
        Me.chk_systemflags_nomove = New System.Windows.Forms.CheckBox
        Me.lbl_systemflags_nomove = New System.Windows.Forms.Label
        Me.editADsearchFlags = New System.Windows.Forms.Panel
        Me.chk_searchFlags_rodc = New System.Windows.Forms.CheckBox
        Me.chk_searchFlags_confidential = New System.Windows.Forms.CheckBox
        Me.chk_searchFlags_noaudit = New System.Windows.Forms.CheckBox
        Me.chk_searchFlags_anr = New System.Windows.Forms.CheckBox
        Me.chk_searchFlags_vlv = New System.Windows.Forms.CheckBox
        Me.chk_searchFlags_tuple = New System.Windows.Forms.CheckBox
        Me.chk_searchFlags_preserve = New System.Windows.Forms.CheckBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.rdb_searchFlags_or = New System.Windows.Forms.RadioButton
        Me.chk_searchFlags_idxcont = New System.Windows.Forms.CheckBox
        Me.rdb_searchFlags_and = New System.Windows.Forms.RadioButton
        Me.rdb_searchFlags_value = New System.Windows.Forms.RadioButton
        Me.sep_searchFlags = New System.Windows.Forms.GroupBox
        Me.chk_searchFlags_copy = New System.Windows.Forms.CheckBox
        Me.chk_searchFlags_idx = New System.Windows.Forms.CheckBox
        Me.editObjectClass = New System.Windows.Forms.Panel
        Me.cmb_objclass = New System.Windows.Forms.ComboBox
        Me.lbl_editobjclass_1 = New System.Windows.Forms.Label
        Me.pnl_main.SuspendLayout()
        Me.pnl_filter_settings.SuspendLayout()
        Me.pnl_bottom.SuspendLayout()
        Me.pnl_top_insert.SuspendLayout()
        Me.editInt.SuspendLayout()
        Me.pnl_editInt_bits.SuspendLayout()
        Me.mnu_bit.SuspendLayout()
        Me.editDate.SuspendLayout()
        Me.pnl_date.SuspendLayout()
        Me.editBool.SuspendLayout()
        Me.editLong.SuspendLayout()
        Me.editNovEmail.SuspendLayout()
        Me.editNovPath.SuspendLayout()
        Me.editNovTypedName.SuspendLayout()
        Me.editNovBacklink.SuspendLayout()
        Me.editNovTimeStamp.SuspendLayout()
        Me.editNovObjectACL.SuspendLayout()
        Me.pnl_nov_acl_attr.SuspendLayout()
        Me.pnl_nov_acl_btn.SuspendLayout()
        Me.pnl_nov_acl_trust.SuspendLayout()
        Me.pnl_po.SuspendLayout()
        Me.pnl_pa.SuspendLayout()
        Me.editDN.SuspendLayout()
        Me.ctx_operator.SuspendLayout()
        Me.editMSDNWith.SuspendLayout()
        Me.editMSDateInterval.SuspendLayout()
        Me.pnl_MSDateInterval.SuspendLayout()
        Me.editGUID.SuspendLayout()
        Me.editMSIntervalInterval.SuspendLayout()
        Me.pnl_top_edit.SuspendLayout()
        Me.editSID.SuspendLayout()
        Me.editADuserAccountControl.SuspendLayout()
        Me.editADgroupType.SuspendLayout()
        Me.grp_groupType_type.SuspendLayout()
        Me.grp_groupType_scope.SuspendLayout()
        Me.editADsamAccountType.SuspendLayout()
        Me.editADsystemFlags.SuspendLayout()
        Me.editADsearchFlags.SuspendLayout()
        Me.editObjectClass.SuspendLayout()
        Me.SuspendLayout()
        '
        'line_1
        '
        Me.line_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.line_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.line_1.Location = New System.Drawing.Point(3, 19)
        Me.line_1.Name = "line_1"
        Me.line_1.Size = New System.Drawing.Size(416, 3)
        Me.line_1.TabIndex = 1
        Me.line_1.TabStop = False
        '
        'line_2
        '
        Me.line_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.line_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.line_2.Location = New System.Drawing.Point(3, 191)
        Me.line_2.Name = "line_2"
        Me.line_2.Size = New System.Drawing.Size(416, 3)
        Me.line_2.TabIndex = 4
        Me.line_2.TabStop = False
        '
        'lbl_oldfilter_header
        '
        Me.lbl_oldfilter_header.AutoSize = True
        Me.lbl_oldfilter_header.Location = New System.Drawing.Point(3, 0)
        Me.lbl_oldfilter_header.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl_oldfilter_header.Name = "lbl_oldfilter_header"
        Me.lbl_oldfilter_header.Size = New System.Drawing.Size(69, 13)
        Me.lbl_oldfilter_header.TabIndex = 0
        Me.lbl_oldfilter_header.Text = "Current Filter:"
        Me.lbl_oldfilter_header.UseMnemonic = False
        '
        'lbl_oldfilter
        '
        Me.lbl_oldfilter.AutoEllipsis = True
        Me.lbl_oldfilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_oldfilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_oldfilter.Location = New System.Drawing.Point(72, 0)
        Me.lbl_oldfilter.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lbl_oldfilter.Name = "lbl_oldfilter"
        Me.lbl_oldfilter.Size = New System.Drawing.Size(78, 18)
        Me.lbl_oldfilter.TabIndex = 1
        Me.lbl_oldfilter.Text = "Factory Filter"
        Me.lbl_oldfilter.UseMnemonic = False
        '
        'rdb_or
        '
        Me.rdb_or.AutoSize = True
        Me.rdb_or.Location = New System.Drawing.Point(192, 21)
        Me.rdb_or.Name = "rdb_or"
        Me.rdb_or.Size = New System.Drawing.Size(140, 17)
        Me.rdb_or.TabIndex = 2
        Me.rdb_or.TabStop = True
        Me.rdb_or.Text = "Current filter OR this one"
        Me.rdb_or.UseVisualStyleBackColor = True
        '
        'rdb_and
        '
        Me.rdb_and.AutoSize = True
        Me.rdb_and.Location = New System.Drawing.Point(45, 21)
        Me.rdb_and.Name = "rdb_and"
        Me.rdb_and.Size = New System.Drawing.Size(147, 17)
        Me.rdb_and.TabIndex = 1
        Me.rdb_and.TabStop = True
        Me.rdb_and.Text = "Current filter AND this one"
        Me.rdb_and.UseVisualStyleBackColor = True
        '
        'chk_replace
        '
        Me.chk_replace.AutoSize = True
        Me.chk_replace.Checked = True
        Me.chk_replace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_replace.Location = New System.Drawing.Point(6, 2)
        Me.chk_replace.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.chk_replace.Name = "chk_replace"
        Me.chk_replace.Size = New System.Drawing.Size(195, 17)
        Me.chk_replace.TabIndex = 0
        Me.chk_replace.Text = "Replace current  filter in filter factory"
        Me.chk_replace.UseVisualStyleBackColor = True
        '
        'pnl_main
        '
        Me.pnl_main.ColumnCount = 1
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.Controls.Add(Me.pnl_filter_settings, 0, 2)
        Me.pnl_main.Controls.Add(Me.pnl_bottom, 0, 6)
        Me.pnl_main.Controls.Add(Me.line_2, 0, 4)
        Me.pnl_main.Controls.Add(Me.line_1, 0, 1)
        Me.pnl_main.Controls.Add(Me.txt_filter, 0, 3)
        Me.pnl_main.Location = New System.Drawing.Point(9, 9)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.RowCount = 7
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnl_main.Size = New System.Drawing.Size(422, 350)
        Me.pnl_main.TabIndex = 17
        '
        'pnl_filter_settings
        '
        Me.pnl_filter_settings.Controls.Add(Me.rdb_or)
        Me.pnl_filter_settings.Controls.Add(Me.chk_replace)
        Me.pnl_filter_settings.Controls.Add(Me.rdb_and)
        Me.pnl_filter_settings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_filter_settings.Location = New System.Drawing.Point(0, 26)
        Me.pnl_filter_settings.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_filter_settings.Name = "pnl_filter_settings"
        Me.pnl_filter_settings.Size = New System.Drawing.Size(422, 43)
        Me.pnl_filter_settings.TabIndex = 0
        '
        'pnl_bottom
        '
        Me.pnl_bottom.Controls.Add(Me.btn_global)
        Me.pnl_bottom.Controls.Add(Me.btn_factory)
        Me.pnl_bottom.Controls.Add(Me.btn_cancel)
        Me.pnl_bottom.Controls.Add(Me.btn_ok)
        Me.pnl_bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_bottom.Location = New System.Drawing.Point(0, 320)
        Me.pnl_bottom.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_bottom.Name = "pnl_bottom"
        Me.pnl_bottom.Size = New System.Drawing.Size(422, 30)
        Me.pnl_bottom.TabIndex = 0
        '
        'btn_global
        '
        Me.btn_global.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_global.Location = New System.Drawing.Point(85, 4)
        Me.btn_global.Name = "btn_global"
        Me.btn_global.Size = New System.Drawing.Size(83, 23)
        Me.btn_global.TabIndex = 0
        Me.btn_global.Text = "Global Search"
        Me.btn_global.UseVisualStyleBackColor = True
        '
        'btn_factory
        '
        Me.btn_factory.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_factory.Location = New System.Drawing.Point(174, 4)
        Me.btn_factory.Name = "btn_factory"
        Me.btn_factory.Size = New System.Drawing.Size(83, 23)
        Me.btn_factory.TabIndex = 1
        Me.btn_factory.Text = "Open Factory"
        Me.btn_factory.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(344, 4)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 3
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.Location = New System.Drawing.Point(263, 4)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.TabIndex = 2
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'txt_filter
        '
        Me.txt_filter.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.txt_filter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_filter.Location = New System.Drawing.Point(3, 72)
        Me.txt_filter.Multiline = True
        Me.txt_filter.Name = "txt_filter"
        Me.txt_filter.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt_filter.Size = New System.Drawing.Size(416, 113)
        Me.txt_filter.TabIndex = 2
        '
        'pnl_top_insert
        '
        Me.pnl_top_insert.ColumnCount = 2
        Me.pnl_top_insert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnl_top_insert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_top_insert.Controls.Add(Me.lbl_oldfilter, 1, 0)
        Me.pnl_top_insert.Controls.Add(Me.lbl_oldfilter_header, 0, 0)
        Me.pnl_top_insert.Location = New System.Drawing.Point(188, 102)
        Me.pnl_top_insert.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.pnl_top_insert.Name = "pnl_top_insert"
        Me.pnl_top_insert.RowCount = 1
        Me.pnl_top_insert.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_top_insert.Size = New System.Drawing.Size(153, 18)
        Me.pnl_top_insert.TabIndex = 0
        Me.pnl_top_insert.Visible = False
        '
        'utc_date
        '
        Me.utc_date.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.utc_date.Location = New System.Drawing.Point(73, 47)
        Me.utc_date.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.utc_date.Name = "utc_date"
        Me.utc_date.Size = New System.Drawing.Size(200, 20)
        Me.utc_date.TabIndex = 0
        '
        'utc_time
        '
        Me.utc_time.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.utc_time.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.utc_time.Location = New System.Drawing.Point(73, 73)
        Me.utc_time.Name = "utc_time"
        Me.utc_time.ShowUpDown = True
        Me.utc_time.Size = New System.Drawing.Size(200, 20)
        Me.utc_time.TabIndex = 1
        '
        'lbl_date_header1
        '
        Me.lbl_date_header1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_date_header1.AutoSize = True
        Me.lbl_date_header1.Location = New System.Drawing.Point(7, 50)
        Me.lbl_date_header1.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lbl_date_header1.Name = "lbl_date_header1"
        Me.lbl_date_header1.Size = New System.Drawing.Size(62, 13)
        Me.lbl_date_header1.TabIndex = 2
        Me.lbl_date_header1.Text = "Date value:"
        '
        'lbl_date_header2
        '
        Me.lbl_date_header2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_date_header2.AutoSize = True
        Me.lbl_date_header2.Location = New System.Drawing.Point(7, 77)
        Me.lbl_date_header2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_date_header2.Name = "lbl_date_header2"
        Me.lbl_date_header2.Size = New System.Drawing.Size(62, 13)
        Me.lbl_date_header2.TabIndex = 3
        Me.lbl_date_header2.Text = "Time value:"
        '
        'editHex
        '
        Me.editHex.Location = New System.Drawing.Point(445, 106)
        Me.editHex.Multiline = True
        Me.editHex.Name = "editHex"
        Me.editHex.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.editHex.Size = New System.Drawing.Size(148, 74)
        Me.editHex.TabIndex = 10
        Me.editHex.Visible = False
        '
        'lbl_editint_dec
        '
        Me.lbl_editint_dec.AutoSize = True
        Me.lbl_editint_dec.Location = New System.Drawing.Point(2, 8)
        Me.lbl_editint_dec.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_editint_dec.Name = "lbl_editint_dec"
        Me.lbl_editint_dec.Size = New System.Drawing.Size(48, 13)
        Me.lbl_editint_dec.TabIndex = 6
        Me.lbl_editint_dec.Text = "Decimal:"
        '
        'lbl_editint_hex
        '
        Me.lbl_editint_hex.AutoSize = True
        Me.lbl_editint_hex.Location = New System.Drawing.Point(266, 8)
        Me.lbl_editint_hex.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_editint_hex.Name = "lbl_editint_hex"
        Me.lbl_editint_hex.Size = New System.Drawing.Size(29, 13)
        Me.lbl_editint_hex.TabIndex = 7
        Me.lbl_editint_hex.Text = "Hex:"
        '
        'lbl_editint_bin
        '
        Me.lbl_editint_bin.AutoSize = True
        Me.lbl_editint_bin.Location = New System.Drawing.Point(10, 39)
        Me.lbl_editint_bin.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_editint_bin.Name = "lbl_editint_bin"
        Me.lbl_editint_bin.Size = New System.Drawing.Size(39, 13)
        Me.lbl_editint_bin.TabIndex = 8
        Me.lbl_editint_bin.Text = "Binary:"
        '
        'txt_editint_dec
        '
        Me.txt_editint_dec.Location = New System.Drawing.Point(55, 5)
        Me.txt_editint_dec.Name = "txt_editint_dec"
        Me.txt_editint_dec.Size = New System.Drawing.Size(202, 20)
        Me.txt_editint_dec.TabIndex = 0
        '
        'editInt
        '
        Me.editInt.Controls.Add(Me.rdb_int_and)
        Me.editInt.Controls.Add(Me.pnl_editInt_bits)
        Me.editInt.Controls.Add(Me.lbl_editint_dec)
        Me.editInt.Controls.Add(Me.chk_int_bitwise)
        Me.editInt.Controls.Add(Me.rdb_int_or)
        Me.editInt.Controls.Add(Me.lbl_editint_bin)
        Me.editInt.Controls.Add(Me.txt_editint_bin)
        Me.editInt.Controls.Add(Me.txt_editint_dec)
        Me.editInt.Controls.Add(Me.lbl_editint_hex)
        Me.editInt.Controls.Add(Me.txt_editint_hex)
        Me.editInt.Location = New System.Drawing.Point(9, 388)
        Me.editInt.Name = "editInt"
        Me.editInt.Size = New System.Drawing.Size(454, 125)
        Me.editInt.TabIndex = 3
        Me.editInt.Visible = False
        '
        'rdb_int_and
        '
        Me.rdb_int_and.AutoSize = True
        Me.rdb_int_and.Checked = True
        Me.rdb_int_and.Location = New System.Drawing.Point(328, 38)
        Me.rdb_int_and.Name = "rdb_int_and"
        Me.rdb_int_and.Size = New System.Drawing.Size(56, 17)
        Me.rdb_int_and.TabIndex = 4
        Me.rdb_int_and.TabStop = True
        Me.rdb_int_and.Text = "All Bits"
        Me.rdb_int_and.UseVisualStyleBackColor = True
        Me.rdb_int_and.Visible = False
        '
        'pnl_editInt_bits
        '
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_15)
        Me.pnl_editInt_bits.Controls.Add(Me.mnu_bit)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bitpos_08)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_1024)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_256)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bitpos_04)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_64)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_04)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_4096)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_pts1)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_32)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_03)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_11)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bitpos_01)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_12)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_05)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_16)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_08)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bitpos_16)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_02)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_pts3)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_32768)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_10)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_06)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_value)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_01)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_pts2)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_01)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_13)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_pts4)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_04)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_07)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_pos)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bitpos_12)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_08)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_09)
        Me.pnl_editInt_bits.Controls.Add(Me.lbl_bit_02)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_00)
        Me.pnl_editInt_bits.Controls.Add(Me.chk_int_14)
        Me.pnl_editInt_bits.Location = New System.Drawing.Point(2, 57)
        Me.pnl_editInt_bits.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_editInt_bits.Name = "pnl_editInt_bits"
        Me.pnl_editInt_bits.Size = New System.Drawing.Size(448, 65)
        Me.pnl_editInt_bits.TabIndex = 9
        '
        'chk_int_15
        '
        Me.chk_int_15.AutoSize = True
        Me.chk_int_15.Location = New System.Drawing.Point(54, 12)
        Me.chk_int_15.Name = "chk_int_15"
        Me.chk_int_15.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_15.TabIndex = 1
        Me.chk_int_15.UseVisualStyleBackColor = True
        '
        'mnu_bit
        '
        Me.mnu_bit.Dock = System.Windows.Forms.DockStyle.None
        Me.mnu_bit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_bit_button})
        Me.mnu_bit.Location = New System.Drawing.Point(17, 4)
        Me.mnu_bit.Name = "mnu_bit"
        Me.mnu_bit.Size = New System.Drawing.Size(32, 28)
        Me.mnu_bit.TabIndex = 0
        Me.mnu_bit.Text = "MenuStrip1"
        '
        'mnu_bit_button
        '
        Me.mnu_bit_button.AutoSize = False
        Me.mnu_bit_button.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_bit_00000001, Me.mnu_bit_00000002, Me.mnu_bit_00000004, Me.mnu_bit_00000008, Me.mnu_bit_00000010, Me.mnu_bit_00000020, Me.mnu_bit_00000040, Me.mnu_bit_00000080, Me.mnu_bit_00000100, Me.mnu_bit_00000200, Me.mnu_bit_00000400, Me.mnu_bit_00000800, Me.mnu_bit_00001000, Me.mnu_bit_00002000, Me.mnu_bit_00004000, Me.mnu_bit_00008000, Me.mnu_bit_00010000, Me.mnu_bit_00020000, Me.mnu_bit_00040000, Me.mnu_bit_00080000, Me.mnu_bit_00100000, Me.mnu_bit_00200000, Me.mnu_bit_00400000, Me.mnu_bit_00800000, Me.mnu_bit_01000000, Me.mnu_bit_02000000, Me.mnu_bit_04000000, Me.mnu_bit_08000000, Me.mnu_bit_10000000, Me.mnu_bit_20000000, Me.mnu_bit_40000000, Me.mnu_bit_80000000})
        Me.mnu_bit_button.Image = My.Resources.Resources.Cmd_BackGrey
        Me.mnu_bit_button.Name = "mnu_bit_button"
        Me.mnu_bit_button.ShowShortcutKeys = False
        Me.mnu_bit_button.Size = New System.Drawing.Size(24, 24)
        '
        'mnu_bit_00000001
        '
        Me.mnu_bit_00000001.Name = "mnu_bit_00000001"
        Me.mnu_bit_00000001.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00000001.Text = "0x0000 0001"
        Me.mnu_bit_00000001.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'mnu_bit_00000002
        '
        Me.mnu_bit_00000002.Name = "mnu_bit_00000002"
        Me.mnu_bit_00000002.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00000002.Text = "0x0000 0002"
        '
        'mnu_bit_00000004
        '
        Me.mnu_bit_00000004.Name = "mnu_bit_00000004"
        Me.mnu_bit_00000004.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00000004.Text = "0x0000 0004"
        '
        'mnu_bit_00000008
        '
        Me.mnu_bit_00000008.Name = "mnu_bit_00000008"
        Me.mnu_bit_00000008.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00000008.Text = "0x0000 0008"
        '
        'mnu_bit_00000010
        '
        Me.mnu_bit_00000010.Name = "mnu_bit_00000010"
        Me.mnu_bit_00000010.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00000010.Text = "0x0000 0010"
        '
        'mnu_bit_00000020
        '
        Me.mnu_bit_00000020.Name = "mnu_bit_00000020"
        Me.mnu_bit_00000020.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00000020.Text = "0x0000 0020"
        '
        'mnu_bit_00000040
        '
        Me.mnu_bit_00000040.Name = "mnu_bit_00000040"
        Me.mnu_bit_00000040.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00000040.Text = "0x0000 0040"
        '
        'mnu_bit_00000080
        '
        Me.mnu_bit_00000080.Name = "mnu_bit_00000080"
        Me.mnu_bit_00000080.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00000080.Text = "0x0000 0080"
        '
        'mnu_bit_00000100
        '
        Me.mnu_bit_00000100.Name = "mnu_bit_00000100"
        Me.mnu_bit_00000100.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00000100.Text = "0x0000 0100"
        '
        'mnu_bit_00000200
        '
        Me.mnu_bit_00000200.Name = "mnu_bit_00000200"
        Me.mnu_bit_00000200.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00000200.Text = "0x0000 0200"
        '
        'mnu_bit_00000400
        '
        Me.mnu_bit_00000400.Name = "mnu_bit_00000400"
        Me.mnu_bit_00000400.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00000400.Text = "0x0000 0400"
        '
        'mnu_bit_00000800
        '
        Me.mnu_bit_00000800.Name = "mnu_bit_00000800"
        Me.mnu_bit_00000800.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00000800.Text = "0x0000 0800"
        '
        'mnu_bit_00001000
        '
        Me.mnu_bit_00001000.Name = "mnu_bit_00001000"
        Me.mnu_bit_00001000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00001000.Text = "0x0000 1000"
        '
        'mnu_bit_00002000
        '
        Me.mnu_bit_00002000.Name = "mnu_bit_00002000"
        Me.mnu_bit_00002000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00002000.Text = "0x0000 2000"
        '
        'mnu_bit_00004000
        '
        Me.mnu_bit_00004000.Name = "mnu_bit_00004000"
        Me.mnu_bit_00004000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00004000.Text = "0x0000 4000"
        '
        'mnu_bit_00008000
        '
        Me.mnu_bit_00008000.Name = "mnu_bit_00008000"
        Me.mnu_bit_00008000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00008000.Text = "0x0000 8000"
        '
        'mnu_bit_00010000
        '
        Me.mnu_bit_00010000.Name = "mnu_bit_00010000"
        Me.mnu_bit_00010000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00010000.Text = "0x0001 0000"
        '
        'mnu_bit_00020000
        '
        Me.mnu_bit_00020000.Name = "mnu_bit_00020000"
        Me.mnu_bit_00020000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00020000.Text = "0x0002 0000"
        '
        'mnu_bit_00040000
        '
        Me.mnu_bit_00040000.Name = "mnu_bit_00040000"
        Me.mnu_bit_00040000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00040000.Text = "0x0004 0000"
        '
        'mnu_bit_00080000
        '
        Me.mnu_bit_00080000.Name = "mnu_bit_00080000"
        Me.mnu_bit_00080000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00080000.Text = "0x0008 0000"
        '
        'mnu_bit_00100000
        '
        Me.mnu_bit_00100000.Name = "mnu_bit_00100000"
        Me.mnu_bit_00100000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00100000.Text = "0x0010 0000"
        '
        'mnu_bit_00200000
        '
        Me.mnu_bit_00200000.Name = "mnu_bit_00200000"
        Me.mnu_bit_00200000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00200000.Text = "0x0020 0000"
        '
        'mnu_bit_00400000
        '
        Me.mnu_bit_00400000.Name = "mnu_bit_00400000"
        Me.mnu_bit_00400000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00400000.Text = "0x0040 0000"
        '
        'mnu_bit_00800000
        '
        Me.mnu_bit_00800000.Name = "mnu_bit_00800000"
        Me.mnu_bit_00800000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_00800000.Text = "0x0080 0000"
        '
        'mnu_bit_01000000
        '
        Me.mnu_bit_01000000.Name = "mnu_bit_01000000"
        Me.mnu_bit_01000000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_01000000.Text = "0x0100 0000"
        '
        'mnu_bit_02000000
        '
        Me.mnu_bit_02000000.Name = "mnu_bit_02000000"
        Me.mnu_bit_02000000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_02000000.Text = "0x0200 0000"
        '
        'mnu_bit_04000000
        '
        Me.mnu_bit_04000000.Name = "mnu_bit_04000000"
        Me.mnu_bit_04000000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_04000000.Text = "0x0400 0000"
        '
        'mnu_bit_08000000
        '
        Me.mnu_bit_08000000.Name = "mnu_bit_08000000"
        Me.mnu_bit_08000000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_08000000.Text = "0x0800 0000"
        '
        'mnu_bit_10000000
        '
        Me.mnu_bit_10000000.Name = "mnu_bit_10000000"
        Me.mnu_bit_10000000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_10000000.Text = "0x1000 0000"
        '
        'mnu_bit_20000000
        '
        Me.mnu_bit_20000000.Name = "mnu_bit_20000000"
        Me.mnu_bit_20000000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_20000000.Text = "0x2000 0000"
        '
        'mnu_bit_40000000
        '
        Me.mnu_bit_40000000.Name = "mnu_bit_40000000"
        Me.mnu_bit_40000000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_40000000.Text = "0x4000 0000"
        '
        'mnu_bit_80000000
        '
        Me.mnu_bit_80000000.Name = "mnu_bit_80000000"
        Me.mnu_bit_80000000.Size = New System.Drawing.Size(148, 22)
        Me.mnu_bit_80000000.Text = "0x8000 0000"
        '
        'lbl_bitpos_08
        '
        Me.lbl_bitpos_08.AutoSize = True
        Me.lbl_bitpos_08.Location = New System.Drawing.Point(256, 49)
        Me.lbl_bitpos_08.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bitpos_08.Name = "lbl_bitpos_08"
        Me.lbl_bitpos_08.Size = New System.Drawing.Size(13, 13)
        Me.lbl_bitpos_08.TabIndex = 36
        Me.lbl_bitpos_08.Text = "8"
        '
        'lbl_bit_1024
        '
        Me.lbl_bit_1024.AutoSize = True
        Me.lbl_bit_1024.Location = New System.Drawing.Point(176, 33)
        Me.lbl_bit_1024.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_1024.Name = "lbl_bit_1024"
        Me.lbl_bit_1024.Size = New System.Drawing.Size(31, 13)
        Me.lbl_bit_1024.TabIndex = 22
        Me.lbl_bit_1024.Text = "1024"
        '
        'lbl_bit_256
        '
        Me.lbl_bit_256.AutoSize = True
        Me.lbl_bit_256.Location = New System.Drawing.Point(226, 33)
        Me.lbl_bit_256.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_256.Name = "lbl_bit_256"
        Me.lbl_bit_256.Size = New System.Drawing.Size(25, 13)
        Me.lbl_bit_256.TabIndex = 24
        Me.lbl_bit_256.Text = "256"
        '
        'lbl_bitpos_04
        '
        Me.lbl_bitpos_04.AutoSize = True
        Me.lbl_bitpos_04.Location = New System.Drawing.Point(356, 49)
        Me.lbl_bitpos_04.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bitpos_04.Name = "lbl_bitpos_04"
        Me.lbl_bitpos_04.Size = New System.Drawing.Size(13, 13)
        Me.lbl_bitpos_04.TabIndex = 37
        Me.lbl_bitpos_04.Text = "4"
        '
        'lbl_bit_64
        '
        Me.lbl_bit_64.AutoSize = True
        Me.lbl_bit_64.Location = New System.Drawing.Point(276, 33)
        Me.lbl_bit_64.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_64.Name = "lbl_bit_64"
        Me.lbl_bit_64.Size = New System.Drawing.Size(19, 13)
        Me.lbl_bit_64.TabIndex = 26
        Me.lbl_bit_64.Text = "64"
        '
        'chk_int_04
        '
        Me.chk_int_04.AutoSize = True
        Me.chk_int_04.Location = New System.Drawing.Point(329, 12)
        Me.chk_int_04.Name = "chk_int_04"
        Me.chk_int_04.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_04.TabIndex = 12
        Me.chk_int_04.UseVisualStyleBackColor = True
        '
        'lbl_bit_4096
        '
        Me.lbl_bit_4096.AutoSize = True
        Me.lbl_bit_4096.Location = New System.Drawing.Point(126, 33)
        Me.lbl_bit_4096.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_4096.Name = "lbl_bit_4096"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub
End Class
