<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_editbox_ace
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim pnl_hide As System.Windows.Forms.Panel
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_editbox_ace))
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.lbl_trustee = New System.Windows.Forms.Label()
        Me.img_lst = New System.Windows.Forms.ImageList(Me.components)
        Me.rdb_grant = New System.Windows.Forms.RadioButton()
        Me.pnl_perm = New System.Windows.Forms.Panel()
        Me.rdb_deny = New System.Windows.Forms.RadioButton()
        Me.pnl_audit = New System.Windows.Forms.Panel()
        Me.rdb_sucfail = New System.Windows.Forms.RadioButton()
        Me.rdb_success = New System.Windows.Forms.RadioButton()
        Me.rdb_failure = New System.Windows.Forms.RadioButton()
        Me.txt_trustee = New System.Windows.Forms.RichTextBox()
        Me.btn_browse = New System.Windows.Forms.Button()
        Me.chk_createchild = New System.Windows.Forms.CheckBox()
        Me.chk_deletechild = New System.Windows.Forms.CheckBox()
        Me.chk_list = New System.Windows.Forms.CheckBox()
        Me.chk_readprop = New System.Windows.Forms.CheckBox()
        Me.chk_validated = New System.Windows.Forms.CheckBox()
        Me.cmb_att = New System.Windows.Forms.ComboBox()
        Me.cmb_ctrlaccess = New System.Windows.Forms.ComboBox()
        Me.cmb_child = New System.Windows.Forms.ComboBox()
        Me.cmb_validated = New System.Windows.Forms.ComboBox()
        Me.lbl_createchild = New System.Windows.Forms.Label()
        Me.lbl_deletechild = New System.Windows.Forms.Label()
        Me.lbl_list = New System.Windows.Forms.Label()
        Me.lbl_validated = New System.Windows.Forms.Label()
        Me.lbl_readprop = New System.Windows.Forms.Label()
        Me.lbl_writeprop = New System.Windows.Forms.Label()
        Me.lbl_deltree = New System.Windows.Forms.Label()
        Me.lbl_listobj = New System.Windows.Forms.Label()
        Me.lbl_ctrlaccess = New System.Windows.Forms.Label()
        Me.lbl_del = New System.Windows.Forms.Label()
        Me.lbl_readctrl = New System.Windows.Forms.Label()
        Me.lbl_writedac = New System.Windows.Forms.Label()
        Me.lbl_owner = New System.Windows.Forms.Label()
        Me.lbl_read = New System.Windows.Forms.Label()
        Me.lbl_write = New System.Windows.Forms.Label()
        Me.lbl_exec = New System.Windows.Forms.Label()
        Me.lbl_all = New System.Windows.Forms.Label()
        Me.chk_writeprop = New System.Windows.Forms.CheckBox()
        Me.chk_deltree = New System.Windows.Forms.CheckBox()
        Me.chk_listobj = New System.Windows.Forms.CheckBox()
        Me.chk_ctrlaccess = New System.Windows.Forms.CheckBox()
        Me.chk_del = New System.Windows.Forms.CheckBox()
        Me.chk_readctrl = New System.Windows.Forms.CheckBox()
        Me.chk_writedac = New System.Windows.Forms.CheckBox()
        Me.chk_owner = New System.Windows.Forms.CheckBox()
        Me.chk_read = New System.Windows.Forms.CheckBox()
        Me.chk_write = New System.Windows.Forms.CheckBox()
        Me.chk_exec = New System.Windows.Forms.CheckBox()
        Me.chk_all = New System.Windows.Forms.CheckBox()
        Me.txt_mask = New System.Windows.Forms.TextBox()
        Me.lbl_mask = New System.Windows.Forms.Label()
        Me.sep = New System.Windows.Forms.GroupBox()
        Me.pnl_prop = New System.Windows.Forms.Panel()
        Me.cmb_prop = New System.Windows.Forms.ComboBox()
        Me.lbl_prop2 = New System.Windows.Forms.Label()
        Me.rdb_prop_directonly = New System.Windows.Forms.RadioButton()
        Me.rdb_prop_childsonly = New System.Windows.Forms.RadioButton()
        Me.rdb_prop_alldirect = New System.Windows.Forms.RadioButton()
        Me.rdb_prop_all = New System.Windows.Forms.RadioButton()
        Me.rdb_prop_obj = New System.Windows.Forms.RadioButton()
        Me.lbl_prop1 = New System.Windows.Forms.Label()
        Me.timer_resolve_singledn = New System.Windows.Forms.Timer(Me.components)
        Me.tt_editDN = New System.Windows.Forms.ToolTip(Me.components)
        Me.txt_hex = New System.Windows.Forms.TextBox()
        Me.lbl_hex = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_read = New System.Windows.Forms.Button()
        Me.btn_write = New System.Windows.Forms.Button()
        Me.btn_full = New System.Windows.Forms.Button()
        Me.stp = New System.Windows.Forms.ToolStrip()
        Me.btn_resolve_dns = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btn_friendly = New System.Windows.Forms.ToolStripStatusLabel()
        pnl_hide = New System.Windows.Forms.Panel()
        Me.pnl_perm.SuspendLayout()
        Me.pnl_audit.SuspendLayout()
        Me.pnl_prop.SuspendLayout()
        Me.stp.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_hide
        '
        pnl_hide.Location = New System.Drawing.Point(51, 186)
        pnl_hide.Name = "pnl_hide"
        pnl_hide.Size = New System.Drawing.Size(70, 4)
        pnl_hide.TabIndex = 61
        '
        'btn_ok
        '
        Me.btn_ok.Location = New System.Drawing.Point(548, 361)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.TabIndex = 58
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(629, 361)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 59
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'lbl_trustee
        '
        Me.lbl_trustee.AutoSize = True
        Me.lbl_trustee.Location = New System.Drawing.Point(8, 101)
        Me.lbl_trustee.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_trustee.Name = "lbl_trustee"
        Me.lbl_trustee.Size = New System.Drawing.Size(46, 13)
        Me.lbl_trustee.TabIndex = 8
        Me.lbl_trustee.Text = "Trustee:"
        '
        'img_lst
        '
        Me.img_lst.ImageStream = CType(resources.GetObject("img_lst.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img_lst.TransparentColor = System.Drawing.Color.Transparent
        Me.img_lst.Images.SetKeyName(0, "Icon_Database.png")
        Me.img_lst.Images.SetKeyName(1, "Icon_Attribut.png")
        Me.img_lst.Images.SetKeyName(2, "Icon_Attribut_Wellknown.png")
        '
        'rdb_grant
        '
        Me.rdb_grant.AutoSize = True
        Me.rdb_grant.Location = New System.Drawing.Point(3, 3)
        Me.rdb_grant.Name = "rdb_grant"
        Me.rdb_grant.Size = New System.Drawing.Size(103, 17)
        Me.rdb_grant.TabIndex = 0
        Me.rdb_grant.Text = "Grant permission"
        Me.rdb_grant.UseVisualStyleBackColor = True
        '
        'pnl_perm
        '
        Me.pnl_perm.Controls.Add(Me.rdb_deny)
        Me.pnl_perm.Controls.Add(Me.rdb_grant)
        Me.pnl_perm.Location = New System.Drawing.Point(11, 8)
        Me.pnl_perm.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_perm.Name = "pnl_perm"
        Me.pnl_perm.Size = New System.Drawing.Size(238, 25)
        Me.pnl_perm.TabIndex = 0
        '
        'rdb_deny
        '
        Me.rdb_deny.Location = New System.Drawing.Point(122, 3)
        Me.rdb_deny.Name = "rdb_deny"
        Me.rdb_deny.Size = New System.Drawing.Size(108, 17)
        Me.rdb_deny.TabIndex = 1
        Me.rdb_deny.Text = "Deny permission"
        Me.rdb_deny.UseVisualStyleBackColor = True
        '
        'pnl_audit
        '
        Me.pnl_audit.Controls.Add(Me.rdb_sucfail)
        Me.pnl_audit.Controls.Add(Me.rdb_success)
        Me.pnl_audit.Controls.Add(Me.rdb_failure)
        Me.pnl_audit.Location = New System.Drawing.Point(11, 8)
        Me.pnl_audit.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_audit.Name = "pnl_audit"
        Me.pnl_audit.Size = New System.Drawing.Size(292, 25)
        Me.pnl_audit.TabIndex = 2
        '
        'rdb_sucfail
        '
        Me.rdb_sucfail.AutoSize = True
        Me.rdb_sucfail.Location = New System.Drawing.Point(190, 3)
        Me.rdb_sucfail.Name = "rdb_sucfail"
        Me.rdb_sucfail.Size = New System.Drawing.Size(73, 17)
        Me.rdb_sucfail.TabIndex = 1
        Me.rdb_sucfail.Text = "Audit both"
        Me.rdb_sucfail.UseVisualStyleBackColor = True
        '
        'rdb_success
        '
        Me.rdb_success.AutoSize = True
        Me.rdb_success.Location = New System.Drawing.Point(3, 3)
        Me.rdb_success.Name = "rdb_success"
        Me.rdb_success.Size = New System.Drawing.Size(93, 17)
        Me.rdb_success.TabIndex = 7
        Me.rdb_success.Text = "Audit Success"
        Me.rdb_success.UseVisualStyleBackColor = True
        '
        'rdb_failure
        '
        Me.rdb_failure.AutoSize = True
        Me.rdb_failure.Location = New System.Drawing.Point(99, 3)
        Me.rdb_failure.Name = "rdb_failure"
        Me.rdb_failure.Size = New System.Drawing.Size(83, 17)
        Me.rdb_failure.TabIndex = 0
        Me.rdb_failure.Text = "Audit Failure"
        Me.rdb_failure.UseVisualStyleBackColor = True
        '
        'txt_trustee
        '
        Me.txt_trustee.Location = New System.Drawing.Point(56, 101)
        Me.txt_trustee.Name = "txt_trustee"
        Me.txt_trustee.Size = New System.Drawing.Size(248, 61)
        Me.txt_trustee.TabIndex = 9
        Me.txt_trustee.Text = ""
        '
        'btn_browse
        '
        Me.btn_browse.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_browse.Location = New System.Drawing.Point(228, 165)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(75, 23)
        Me.btn_browse.TabIndex = 11
        Me.btn_browse.Text = "Browse"
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'chk_createchild
        '
        Me.chk_createchild.AutoSize = True
        Me.chk_createchild.Location = New System.Drawing.Point(469, 101)
        Me.chk_createchild.Name = "chk_createchild"
        Me.chk_createchild.Size = New System.Drawing.Size(82, 17)
        Me.chk_createchild.TabIndex = 27
        Me.chk_createchild.Text = "Create child"
        Me.chk_createchild.UseVisualStyleBackColor = True
        '
        'chk_deletechild
        '
        Me.chk_deletechild.AutoSize = True
        Me.chk_deletechild.Location = New System.Drawing.Point(469, 118)
        Me.chk_deletechild.Name = "chk_deletechild"
        Me.chk_deletechild.Size = New System.Drawing.Size(82, 17)
        Me.chk_deletechild.TabIndex = 28
        Me.chk_deletechild.Text = "Delete child"
        Me.chk_deletechild.UseVisualStyleBackColor = True
        '
        'chk_list
        '
        Me.chk_list.AutoSize = True
        Me.chk_list.Location = New System.Drawing.Point(469, 67)
        Me.chk_list.Name = "chk_list"
        Me.chk_list.Size = New System.Drawing.Size(82, 17)
        Me.chk_list.TabIndex = 23
        Me.chk_list.Text = "List children"
        Me.chk_list.UseVisualStyleBackColor = True
        '
        'chk_readprop
        '
        Me.chk_readprop.AutoSize = True
        Me.chk_readprop.Location = New System.Drawing.Point(469, 33)
        Me.chk_readprop.Name = "chk_readprop"
        Me.chk_readprop.Size = New System.Drawing.Size(93, 17)
        Me.chk_readprop.TabIndex = 18
        Me.chk_readprop.Text = "Read attribute"
        Me.chk_readprop.UseVisualStyleBackColor = True
        '
        'chk_validated
        '
        Me.chk_validated.AutoSize = True
        Me.chk_validated.Location = New System.Drawing.Point(469, 238)
        Me.chk_validated.Name = "chk_validated"
        Me.chk_validated.Size = New System.Drawing.Size(122, 17)
        Me.chk_validated.TabIndex = 46
        Me.chk_validated.Text = "Allow validated write"
        Me.chk_validated.UseVisualStyleBackColor = True
        '
        'cmb_att
        '
        Me.cmb_att.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_att.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmb_att.Enabled = False
        Me.cmb_att.Location = New System.Drawing.Point(560, 40)
        Me.cmb_att.Name = "cmb_att"
        Me.cmb_att.Size = New System.Drawing.Size(143, 21)
        Me.cmb_att.TabIndex = 20
        '
        'cmb_ctrlaccess
        '
        Me.cmb_ctrlaccess.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_ctrlaccess.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmb_ctrlaccess.Enabled = False
        Me.cmb_ctrlaccess.Location = New System.Drawing.Point(561, 167)
        Me.cmb_ctrlaccess.Name = "cmb_ctrlaccess"
        Me.cmb_ctrlaccess.Size = New System.Drawing.Size(143, 21)
        Me.cmb_ctrlaccess.TabIndex = 36
        '
        'cmb_child
        '
        Me.cmb_child.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_child.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmb_child.Enabled = False
        Me.cmb_child.Location = New System.Drawing.Point(552, 107)
        Me.cmb_child.Name = "cmb_child"
        Me.cmb_child.Size = New System.Drawing.Size(153, 21)
        Me.cmb_child.TabIndex = 29
        '
        'cmb_validated
        '
        Me.cmb_validated.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_validated.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmb_validated.Enabled = False
        Me.cmb_validated.Location = New System.Drawing.Point(590, 236)
        Me.cmb_validated.Name = "cmb_validated"
        Me.cmb_validated.Size = New System.Drawing.Size(115, 21)
        Me.cmb_validated.TabIndex = 47
        '
        'lbl_createchild
        '
        Me.lbl_createchild.AutoSize = True
        Me.lbl_createchild.Location = New System.Drawing.Point(318, 102)
        Me.lbl_createchild.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_createchild.Name = "lbl_createchild"
        Me.lbl_createchild.Size = New System.Drawing.Size(129, 13)
        Me.lbl_createchild.TabIndex = 25
        Me.lbl_createchild.Text = "CC: DS_CREATE_CHILD"
        '
        'lbl_deletechild
        '
        Me.lbl_deletechild.AutoSize = True
        Me.lbl_deletechild.Location = New System.Drawing.Point(318, 119)
        Me.lbl_deletechild.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_deletechild.Name = "lbl_deletechild"
        Me.lbl_deletechild.Size = New System.Drawing.Size(129, 13)
        Me.lbl_deletechild.TabIndex = 26
        Me.lbl_deletechild.Text = "DC: DS_DELETE_CHILD"
        '
        'lbl_list
        '
        Me.lbl_list.AutoSize = True
        Me.lbl_list.Location = New System.Drawing.Point(318, 68)
        Me.lbl_list.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_list.Name = "lbl_list"
        Me.lbl_list.Size = New System.Drawing.Size(70, 13)
        Me.lbl_list.TabIndex = 21
        Me.lbl_list.Text = "LC: DS_LIST"
        '
        'lbl_validated
        '
        Me.lbl_validated.AutoSize = True
        Me.lbl_validated.Location = New System.Drawing.Point(318, 239)
        Me.lbl_validated.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_validated.Name = "lbl_validated"
        Me.lbl_validated.Size = New System.Drawing.Size(78, 13)
        Me.lbl_validated.TabIndex = 45
        Me.lbl_validated.Text = "VW: DS_SELF"
        '
        'lbl_readprop
        '
        Me.lbl_readprop.AutoSize = True
        Me.lbl_readprop.Location = New System.Drawing.Point(318, 34)
        Me.lbl_readprop.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_readprop.Name = "lbl_readprop"
        Me.lbl_readprop.Size = New System.Drawing.Size(115, 13)
        Me.lbl_readprop.TabIndex = 16
        Me.lbl_readprop.Text = "RP: DS_READ_PROP"
        '
        'lbl_writeprop
        '
        Me.lbl_writeprop.AutoSize = True
        Me.lbl_writeprop.Location = New System.Drawing.Point(318, 51)
        Me.lbl_writeprop.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_writeprop.Name = "lbl_writeprop"
        Me.lbl_writeprop.Size = New System.Drawing.Size(124, 13)
        Me.lbl_writeprop.TabIndex = 17
        Me.lbl_writeprop.Text = "WP: DS_WRITE_PROP"
        '
        'lbl_deltree
        '
        Me.lbl_deltree.AutoSize = True
        Me.lbl_deltree.Location = New System.Drawing.Point(318, 136)
        Me.lbl_deltree.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_deltree.Name = "lbl_deltree"
        Me.lbl_deltree.Size = New System.Drawing.Size(126, 13)
        Me.lbl_deltree.TabIndex = 30
        Me.lbl_deltree.Text = "DT: DS_DELETE_TREE"
        '
        'lbl_listobj
        '
        Me.lbl_listobj.AutoSize = True
        Me.lbl_listobj.Location = New System.Drawing.Point(318, 86)
        Me.lbl_listobj.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_listobj.Name = "lbl_listobj"
        Me.lbl_listobj.Size = New System.Drawing.Size(118, 13)
        Me.lbl_listobj.TabIndex = 22
        Me.lbl_listobj.Text = "LO: DS_LIST_OBJECT"
        '
        'lbl_ctrlaccess
        '
        Me.lbl_ctrlaccess.AutoSize = True
        Me.lbl_ctrlaccess.Location = New System.Drawing.Point(318, 170)
        Me.lbl_ctrlaccess.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_ctrlaccess.Name = "lbl_ctrlaccess"
        Me.lbl_ctrlaccess.Size = New System.Drawing.Size(148, 13)
        Me.lbl_ctrlaccess.TabIndex = 34
        Me.lbl_ctrlaccess.Text = "CA: DS_CONTROL_ACCESS"
        '
        'lbl_del
        '
        Me.lbl_del.AutoSize = True
        Me.lbl_del.Location = New System.Drawing.Point(318, 153)
        Me.lbl_del.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_del.Name = "lbl_del"
        Me.lbl_del.Size = New System.Drawing.Size(70, 13)
        Me.lbl_del.TabIndex = 32
        Me.lbl_del.Text = "DE: DELETE"
        '
        'lbl_readctrl
        '
        Me.lbl_readctrl.AutoSize = True
        Me.lbl_readctrl.Location = New System.Drawing.Point(318, 187)
        Me.lbl_readctrl.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_readctrl.Name = "lbl_readctrl"
        Me.lbl_readctrl.Size = New System.Drawing.Size(116, 13)
        Me.lbl_readctrl.TabIndex = 37
        Me.lbl_readctrl.Text = "RC: READ_CONTROL"
        '
        'lbl_writedac
        '
        Me.lbl_writedac.AutoSize = True
        Me.lbl_writedac.Location = New System.Drawing.Point(318, 205)
        Me.lbl_writedac.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_writedac.Name = "lbl_writedac"
        Me.lbl_writedac.Size = New System.Drawing.Size(96, 13)
        Me.lbl_writedac.TabIndex = 39
        Me.lbl_writedac.Text = "WD: WRITE_DAC"
        '
        'lbl_owner
        '
        Me.lbl_owner.AutoSize = True
        Me.lbl_owner.Location = New System.Drawing.Point(318, 222)
        Me.lbl_owner.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_owner.Name = "lbl_owner"
        Me.lbl_owner.Size = New System.Drawing.Size(116, 13)
        Me.lbl_owner.TabIndex = 41
        Me.lbl_owner.Text = "WO: WRITE_OWNER"
        '
        'lbl_read
        '
        Me.lbl_read.AutoSize = True
        Me.lbl_read.Location = New System.Drawing.Point(318, 281)
        Me.lbl_read.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_read.Name = "lbl_read"
        Me.lbl_read.Size = New System.Drawing.Size(113, 13)
        Me.lbl_read.TabIndex = 50
        Me.lbl_read.Text = "GR: GENERIC_READ"
        '
        'lbl_write
        '
        Me.lbl_write.AutoSize = True
        Me.lbl_write.Location = New System.Drawing.Point(317, 298)
        Me.lbl_write.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_write.Name = "lbl_write"
        Me.lbl_write.Size = New System.Drawing.Size(122, 13)
        Me.lbl_write.TabIndex = 52
        Me.lbl_write.Text = "GW: GENERIC_WRITE"
        '
        'lbl_exec
        '
        Me.lbl_exec.AutoSize = True
        Me.lbl_exec.Location = New System.Drawing.Point(317, 315)
        Me.lbl_exec.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_exec.Name = "lbl_exec"
        Me.lbl_exec.Size = New System.Drawing.Size(132, 13)
        Me.lbl_exec.TabIndex = 54
        Me.lbl_exec.Text = "GX: GENERIC_EXECUTE"
        '
        'lbl_all
        '
        Me.lbl_all.AutoSize = True
        Me.lbl_all.Location = New System.Drawing.Point(317, 332)
        Me.lbl_all.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_all.Name = "lbl_all"
        Me.lbl_all.Size = New System.Drawing.Size(101, 13)
        Me.lbl_all.TabIndex = 56
        Me.lbl_all.Text = "GA: GENERIC_ALL"
        '
        'chk_writeprop
        '
        Me.chk_writeprop.AutoSize = True
        Me.chk_writeprop.Location = New System.Drawing.Point(469, 50)
        Me.chk_writeprop.Name = "chk_writeprop"
        Me.chk_writeprop.Size = New System.Drawing.Size(92, 17)
        Me.chk_writeprop.TabIndex = 19
        Me.chk_writeprop.Text = "Write attribute"
        Me.chk_writeprop.UseVisualStyleBackColor = True
        '
        'chk_deltree
        '
        Me.chk_deltree.AutoSize = True
        Me.chk_deltree.Location = New System.Drawing.Point(469, 135)
        Me.chk_deltree.Name = "chk_deltree"
        Me.chk_deltree.Size = New System.Drawing.Size(124, 17)
        Me.chk_deltree.TabIndex = 31
        Me.chk_deltree.Text = "Delete entire subtree"
        Me.chk_deltree.UseVisualStyleBackColor = True
        '
        'chk_listobj
        '
        Me.chk_listobj.AutoSize = True
        Me.chk_listobj.Location = New System.Drawing.Point(469, 85)
        Me.chk_listobj.Name = "chk_listobj"
        Me.chk_listobj.Size = New System.Drawing.Size(93, 17)
        Me.chk_listobj.TabIndex = 24
        Me.chk_listobj.Text = "List this object"
        Me.chk_listobj.UseVisualStyleBackColor = True
        '
        'chk_ctrlaccess
        '
        Me.chk_ctrlaccess.AutoSize = True
        Me.chk_ctrlaccess.Location = New System.Drawing.Point(469, 169)
        Me.chk_ctrlaccess.Name = "chk_ctrlaccess"
        Me.chk_ctrlaccess.Size = New System.Drawing.Size(94, 17)
        Me.chk_ctrlaccess.TabIndex = 35
        Me.chk_ctrlaccess.Text = "Extended right"
        Me.chk_ctrlaccess.UseVisualStyleBackColor = True
        '
        'chk_del
        '
        Me.chk_del.AutoSize = True
        Me.chk_del.Location = New System.Drawing.Point(469, 152)
        Me.chk_del.Name = "chk_del"
        Me.chk_del.Size = New System.Drawing.Size(108, 17)
        Me.chk_del.TabIndex = 33
        Me.chk_del.Text = "Delete this object"
        Me.chk_del.UseVisualStyleBackColor = True
        '
        'chk_readctrl
        '
        Me.chk_readctrl.AutoSize = True
        Me.chk_readctrl.Location = New System.Drawing.Point(469, 186)
        Me.chk_readctrl.Name = "chk_readctrl"
        Me.chk_readctrl.Size = New System.Drawing.Size(109, 17)
        Me.chk_readctrl.TabIndex = 38
        Me.chk_readctrl.Text = "Read permissions"
        Me.chk_readctrl.UseVisualStyleBackColor = True
        '
        'chk_writedac
        '
        Me.chk_writedac.AutoSize = True
        Me.chk_writedac.Location = New System.Drawing.Point(469, 204)
        Me.chk_writedac.Name = "chk_writedac"
        Me.chk_writedac.Size = New System.Drawing.Size(108, 17)
        Me.chk_writedac.TabIndex = 40
        Me.chk_writedac.Text = "Write permissions"
        Me.chk_writedac.UseVisualStyleBackColor = True
        '
        'chk_owner
        '
        Me.chk_owner.AutoSize = True
        Me.chk_owner.Location = New System.Drawing.Point(469, 221)
        Me.chk_owner.Name = "chk_owner"
        Me.chk_owner.Size = New System.Drawing.Size(83, 17)
        Me.chk_owner.TabIndex = 42
        Me.chk_owner.Text = "Write owner"
        Me.chk_owner.UseVisualStyleBackColor = True
        '
        'chk_read
        '
        Me.chk_read.AutoSize = True
        Me.chk_read.Location = New System.Drawing.Point(469, 280)
        Me.chk_read.Name = "chk_read"
        Me.chk_read.Size = New System.Drawing.Size(231, 17)
        Me.chk_read.TabIndex = 51
        Me.chk_read.Text = "Read permission and properties, list content"
        Me.chk_read.UseVisualStyleBackColor = True
        '
        'chk_write
        '
        Me.chk_write.AutoSize = True
        Me.chk_write.Location = New System.Drawing.Point(469, 297)
        Me.chk_write.Name = "chk_write"
        Me.chk_write.Size = New System.Drawing.Size(227, 17)
        Me.chk_write.TabIndex = 53
        Me.chk_write.Text = "Write permissions, properties and validated"
        Me.chk_write.UseVisualStyleBackColor = True
        '
        'chk_exec
        '
        Me.chk_exec.AutoSize = True
        Me.chk_exec.Location = New System.Drawing.Point(469, 314)
        Me.chk_exec.Name = "chk_exec"
        Me.chk_exec.Size = New System.Drawing.Size(184, 17)
        Me.chk_exec.TabIndex = 55
        Me.chk_exec.Text = "Read permissions and list content"
        Me.chk_exec.UseVisualStyleBackColor = True
        '
        'chk_all
        '
        Me.chk_all.AutoSize = True
        Me.chk_all.Location = New System.Drawing.Point(469, 331)
        Me.chk_all.Name = "chk_all"
        Me.chk_all.Size = New System.Drawing.Size(70, 17)
        Me.chk_all.TabIndex = 57
        Me.chk_all.Text = "Full rights"
        Me.chk_all.UseVisualStyleBackColor = True
        '
        'txt_mask
        '
        Me.txt_mask.BackColor = System.Drawing.SystemColors.Control
        Me.txt_mask.Location = New System.Drawing.Point(87, 43)
        Me.txt_mask.Name = "txt_mask"
        Me.txt_mask.Size = New System.Drawing.Size(88, 20)
        Me.txt_mask.TabIndex = 2
        '
        'lbl_mask
        '
        Me.lbl_mask.AutoSize = True
        Me.lbl_mask.Location = New System.Drawing.Point(8, 46)
        Me.lbl_mask.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_mask.Name = "lbl_mask"
        Me.lbl_mask.Size = New System.Drawing.Size(73, 13)
        Me.lbl_mask.TabIndex = 1
        Me.lbl_mask.Text = "Access mask:"
        '
        'sep
        '
        Me.sep.Location = New System.Drawing.Point(310, 8)
        Me.sep.Name = "sep"
        Me.sep.Size = New System.Drawing.Size(2, 355)
        Me.sep.TabIndex = 14
        Me.sep.TabStop = False
        '
        'pnl_prop
        '
        Me.pnl_prop.Controls.Add(Me.cmb_prop)
        Me.pnl_prop.Controls.Add(Me.lbl_prop2)
        Me.pnl_prop.Controls.Add(Me.rdb_prop_directonly)
        Me.pnl_prop.Controls.Add(Me.rdb_prop_childsonly)
        Me.pnl_prop.Controls.Add(Me.rdb_prop_alldirect)
        Me.pnl_prop.Controls.Add(Me.rdb_prop_all)
        Me.pnl_prop.Controls.Add(Me.rdb_prop_obj)
        Me.pnl_prop.Location = New System.Drawing.Point(60, 216)
        Me.pnl_prop.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_prop.Name = "pnl_prop"
        Me.pnl_prop.Size = New System.Drawing.Size(243, 150)
        Me.pnl_prop.TabIndex = 13
        '
        'cmb_prop
        '
        Me.cmb_prop.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_prop.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmb_prop.Enabled = False
        Me.cmb_prop.Location = New System.Drawing.Point(5, 113)
        Me.cmb_prop.Name = "cmb_prop"
        Me.cmb_prop.Size = New System.Drawing.Size(194, 21)
        Me.cmb_prop.TabIndex = 5
        '
        'lbl_prop2
        '
        Me.lbl_prop2.AutoSize = True
        Me.lbl_prop2.Location = New System.Drawing.Point(201, 116)
        Me.lbl_prop2.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_prop2.Name = "lbl_prop2"
        Me.lbl_prop2.Size = New System.Drawing.Size(44, 13)
        Me.lbl_prop2.TabIndex = 6
        Me.lbl_prop2.Text = "children"
        '
        'rdb_prop_directonly
        '
        Me.rdb_prop_directonly.Location = New System.Drawing.Point(5, 89)
        Me.rdb_prop_directonly.Name = "rdb_prop_directonly"
        Me.rdb_prop_directonly.Size = New System.Drawing.Size(219, 17)
        Me.rdb_prop_directonly.TabIndex = 4
        Me.rdb_prop_directonly.TabStop = True
        Me.rdb_prop_directonly.Text = "Valid only for direct childs"
        Me.rdb_prop_directonly.UseVisualStyleBackColor = True
        '
        'rdb_prop_childsonly
        '
        Me.rdb_prop_childsonly.Location = New System.Drawing.Point(5, 68)
        Me.rdb_prop_childsonly.Name = "rdb_prop_childsonly"
        Me.rdb_prop_childsonly.Size = New System.Drawing.Size(219, 17)
        Me.rdb_prop_childsonly.TabIndex = 3
        Me.rdb_prop_childsonly.TabStop = True
        Me.rdb_prop_childsonly.Text = "Valid only for childs"
        Me.rdb_prop_childsonly.UseVisualStyleBackColor = True
        '
        'rdb_prop_alldirect
        '
        Me.rdb_prop_alldirect.AutoSize = True
        Me.rdb_prop_alldirect.Location = New System.Drawing.Point(5, 47)
        Me.rdb_prop_alldirect.Name = "rdb_prop_alldirect"
        Me.rdb_prop_alldirect.Size = New System.Drawing.Size(194, 17)
        Me.rdb_prop_alldirect.TabIndex = 2
        Me.rdb_prop_alldirect.TabStop = True
        Me.rdb_prop_alldirect.Text = "Valid for this object and direct childs"
        Me.rdb_prop_alldirect.UseVisualStyleBackColor = True
        '
        'rdb_prop_all
        '
        Me.rdb_prop_all.Location = New System.Drawing.Point(5, 25)
        Me.rdb_prop_all.Name = "rdb_prop_all"
        Me.rdb_prop_all.Size = New System.Drawing.Size(219, 17)
        Me.rdb_prop_all.TabIndex = 1
        Me.rdb_prop_all.TabStop = True
        Me.rdb_prop_all.Text = "Valid for this object and child objects"
        Me.rdb_prop_all.UseVisualStyleBackColor = True
        '
        'rdb_prop_obj
        '
        Me.rdb_prop_obj.AutoSize = True
        Me.rdb_prop_obj.Location = New System.Drawing.Point(5, 4)
        Me.rdb_prop_obj.Name = "rdb_prop_obj"
        Me.rdb_prop_obj.Size = New System.Drawing.Size(136, 17)
        Me.rdb_prop_obj.TabIndex = 0
        Me.rdb_prop_obj.TabStop = True
        Me.rdb_prop_obj.Text = "Valid for this object only"
        Me.rdb_prop_obj.UseVisualStyleBackColor = True
        '
        'lbl_prop1
        '
        Me.lbl_prop1.AutoSize = True
        Me.lbl_prop1.Location = New System.Drawing.Point(8, 198)
        Me.lbl_prop1.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_prop1.Name = "lbl_prop1"
        Me.lbl_prop1.Size = New System.Drawing.Size(67, 13)
        Me.lbl_prop1.TabIndex = 12
        Me.lbl_prop1.Text = "Propagation:"
        '
        'timer_resolve_singledn
        '
        Me.timer_resolve_singledn.Interval = 1000
        Me.timer_resolve_singledn.Tag = "for single DN resolve"
        '
        'txt_hex
        '
        Me.txt_hex.BackColor = System.Drawing.SystemColors.Control
        Me.txt_hex.Location = New System.Drawing.Point(212, 43)
        Me.txt_hex.Name = "txt_hex"
        Me.txt_hex.Size = New System.Drawing.Size(91, 20)
        Me.txt_hex.TabIndex = 4
        '
        'lbl_hex
        '
        Me.lbl_hex.AutoSize = True
        Me.lbl_hex.Location = New System.Drawing.Point(181, 46)
        Me.lbl_hex.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_hex.Name = "lbl_hex"
        Me.lbl_hex.Size = New System.Drawing.Size(29, 13)
        Me.lbl_hex.TabIndex = 3
        Me.lbl_hex.Text = "Hex:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(318, 13)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Single permission flags:"
        '
        'btn_read
        '
        Me.btn_read.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_read.Location = New System.Drawing.Point(56, 68)
        Me.btn_read.Name = "btn_read"
        Me.btn_read.Size = New System.Drawing.Size(75, 23)
        Me.btn_read.TabIndex = 5
        Me.btn_read.Text = "Set ""READ"""
        Me.btn_read.UseVisualStyleBackColor = True
        '
        'btn_write
        '
        Me.btn_write.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_write.Location = New System.Drawing.Point(139, 69)
        Me.btn_write.Name = "btn_write"
        Me.btn_write.Size = New System.Drawing.Size(81, 23)
        Me.btn_write.TabIndex = 6
        Me.btn_write.Text = "Set ""WRITE"""
        Me.btn_write.UseVisualStyleBackColor = True
        '
        'btn_full
        '
        Me.btn_full.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_full.Location = New System.Drawing.Point(228, 69)
        Me.btn_full.Name = "btn_full"
        Me.btn_full.Size = New System.Drawing.Size(75, 23)
        Me.btn_full.TabIndex = 7
        Me.btn_full.Text = "Set ""FULL"""
        Me.btn_full.UseVisualStyleBackColor = True
        '
        'stp
        '
        Me.stp.Dock = System.Windows.Forms.DockStyle.None
        Me.stp.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.stp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_resolve_dns, Me.btn_friendly})
        Me.stp.Location = New System.Drawing.Point(56, 163)
        Me.stp.Name = "stp"
        Me.stp.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.stp.Size = New System.Drawing.Size(49, 25)
        Me.stp.TabIndex = 60
        '
        'btn_resolve_dns
        '
        Me.btn_resolve_dns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btn_resolve_dns.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.btn_resolve_dns.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.btn_resolve_dns.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_resolve_dns.Image = My.Resources.Resources.Cmd_CheckNames
        Me.btn_resolve_dns.Name = "btn_resolve_dns"
        Me.btn_resolve_dns.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btn_resolve_dns.Size = New System.Drawing.Size(23, 20)
        Me.btn_resolve_dns.Text = "Check Names"
        Me.btn_resolve_dns.ToolTipText = "Check Names          F5"
        '
        'btn_friendly
        '
        Me.btn_friendly.AutoToolTip = True
        Me.btn_friendly.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btn_friendly.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.btn_friendly.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.btn_friendly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_friendly.Image = My.Resources.Resources.Cmd_FriendlyNames
        Me.btn_friendly.Name = "btn_friendly"
        Me.btn_friendly.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btn_friendly.Size = New System.Drawing.Size(23, 20)
        Me.btn_friendly.Text = "Show friendly object names"
        Me.btn_friendly.ToolTipText = "Show friendly object names"
        '
        'dlg_editbox_ace
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(716, 396)
        Me.Controls.Add(pnl_hide)
        Me.Controls.Add(Me.stp)
        Me.Controls.Add(Me.btn_full)
        Me.Controls.Add(Me.btn_write)
        Me.Controls.Add(Me.btn_read)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmb_ctrlaccess)
        Me.Controls.Add(Me.lbl_hex)
        Me.Controls.Add(Me.txt_hex)
        Me.Controls.Add(Me.cmb_child)
        Me.Controls.Add(Me.cmb_validated)
        Me.Controls.Add(Me.cmb_att)
        Me.Controls.Add(Me.lbl_prop1)
        Me.Controls.Add(Me.pnl_prop)
        Me.Controls.Add(Me.sep)
        Me.Controls.Add(Me.lbl_mask)
        Me.Controls.Add(Me.txt_mask)
        Me.Controls.Add(Me.chk_createchild)
        Me.Controls.Add(Me.chk_deletechild)
        Me.Controls.Add(Me.chk_list)
        Me.Controls.Add(Me.chk_validated)
        Me.Controls.Add(Me.chk_readprop)
        Me.Controls.Add(Me.chk_writeprop)
        Me.Controls.Add(Me.chk_deltree)
        Me.Controls.Add(Me.chk_listobj)
        Me.Controls.Add(Me.chk_ctrlaccess)
        Me.Controls.Add(Me.chk_del)
        Me.Controls.Add(Me.chk_readctrl)
        Me.Controls.Add(Me.chk_writedac)
        Me.Controls.Add(Me.chk_owner)
        Me.Controls.Add(Me.chk_read)
        Me.Controls.Add(Me.chk_write)
        Me.Controls.Add(Me.chk_exec)
        Me.Controls.Add(Me.chk_all)
        Me.Controls.Add(Me.lbl_all)
        Me.Controls.Add(Me.lbl_exec)
        Me.Controls.Add(Me.lbl_write)
        Me.Controls.Add(Me.lbl_read)
        Me.Controls.Add(Me.lbl_owner)
        Me.Controls.Add(Me.lbl_writedac)
        Me.Controls.Add(Me.lbl_readctrl)
        Me.Controls.Add(Me.lbl_del)
        Me.Controls.Add(Me.lbl_ctrlaccess)
        Me.Controls.Add(Me.lbl_listobj)
        Me.Controls.Add(Me.lbl_deltree)
        Me.Controls.Add(Me.lbl_writeprop)
        Me.Controls.Add(Me.lbl_readprop)
        Me.Controls.Add(Me.lbl_validated)
        Me.Controls.Add(Me.lbl_list)
        Me.Controls.Add(Me.lbl_deletechild)
        Me.Controls.Add(Me.lbl_createchild)
        Me.Controls.Add(Me.btn_browse)
        Me.Controls.Add(Me.txt_trustee)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.lbl_trustee)
        Me.Controls.Add(Me.pnl_perm)
        Me.Controls.Add(Me.pnl_audit)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_editbox_ace"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Access Control Entry Editor"
        Me.pnl_perm.ResumeLayout(False)
        Me.pnl_perm.PerformLayout()
        Me.pnl_audit.ResumeLayout(False)
        Me.pnl_audit.PerformLayout()
        Me.pnl_prop.ResumeLayout(False)
        Me.pnl_prop.PerformLayout()
        Me.stp.ResumeLayout(False)
        Me.stp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_trustee As System.Windows.Forms.Label
    Friend WithEvents img_lst As System.Windows.Forms.ImageList
    Friend WithEvents rdb_grant As System.Windows.Forms.RadioButton
    Friend WithEvents pnl_perm As System.Windows.Forms.Panel
    Friend WithEvents pnl_audit As System.Windows.Forms.Panel
    Friend WithEvents rdb_deny As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_success As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_failure As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_sucfail As System.Windows.Forms.RadioButton
    Friend WithEvents txt_trustee As System.Windows.Forms.RichTextBox
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents chk_createchild As System.Windows.Forms.CheckBox
    Friend WithEvents chk_deletechild As System.Windows.Forms.CheckBox
    Friend WithEvents chk_list As System.Windows.Forms.CheckBox
    Friend WithEvents chk_readprop As System.Windows.Forms.CheckBox
    Friend WithEvents chk_validated As System.Windows.Forms.CheckBox
    Friend WithEvents cmb_att As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_ctrlaccess As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_child As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_validated As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_createchild As System.Windows.Forms.Label
    Friend WithEvents lbl_deletechild As System.Windows.Forms.Label
    Friend WithEvents lbl_list As System.Windows.Forms.Label
    Friend WithEvents lbl_validated As System.Windows.Forms.Label
    Friend WithEvents lbl_readprop As System.Windows.Forms.Label
    Friend WithEvents lbl_writeprop As System.Windows.Forms.Label
    Friend WithEvents lbl_deltree As System.Windows.Forms.Label
    Friend WithEvents lbl_listobj As System.Windows.Forms.Label
    Friend WithEvents lbl_ctrlaccess As System.Windows.Forms.Label
    Friend WithEvents lbl_del As System.Windows.Forms.Label
    Friend WithEvents lbl_readctrl As System.Windows.Forms.Label
    Friend WithEvents lbl_writedac As System.Windows.Forms.Label
    Friend WithEvents lbl_owner As System.Windows.Forms.Label
    Friend WithEvents lbl_read As System.Windows.Forms.Label
    Friend WithEvents lbl_write As System.Windows.Forms.Label
    Friend WithEvents lbl_exec As System.Windows.Forms.Label
    Friend WithEvents lbl_all As System.Windows.Forms.Label
    Friend WithEvents chk_writeprop As System.Windows.Forms.CheckBox
    Friend WithEvents chk_deltree As System.Windows.Forms.CheckBox
    Friend WithEvents chk_listobj As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ctrlaccess As System.Windows.Forms.CheckBox
    Friend WithEvents chk_del As System.Windows.Forms.CheckBox
    Friend WithEvents chk_readctrl As System.Windows.Forms.CheckBox
    Friend WithEvents chk_writedac As System.Windows.Forms.CheckBox
    Friend WithEvents chk_owner As System.Windows.Forms.CheckBox
    Friend WithEvents chk_read As System.Windows.Forms.CheckBox
    Friend WithEvents chk_write As System.Windows.Forms.CheckBox
    Friend WithEvents chk_exec As System.Windows.Forms.CheckBox
    Friend WithEvents chk_all As System.Windows.Forms.CheckBox
    Friend WithEvents txt_mask As System.Windows.Forms.TextBox
    Friend WithEvents lbl_mask As System.Windows.Forms.Label
    Friend WithEvents sep As System.Windows.Forms.GroupBox
    Friend WithEvents pnl_prop As System.Windows.Forms.Panel
    Friend WithEvents rdb_prop_directonly As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_prop_childsonly As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_prop_alldirect As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_prop_all As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_prop_obj As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_prop1 As System.Windows.Forms.Label
    Friend WithEvents lbl_prop2 As System.Windows.Forms.Label
    Friend WithEvents cmb_prop As System.Windows.Forms.ComboBox
    Friend WithEvents timer_resolve_singledn As System.Windows.Forms.Timer
    Friend WithEvents tt_editDN As System.Windows.Forms.ToolTip
    Friend WithEvents txt_hex As System.Windows.Forms.TextBox
    Friend WithEvents lbl_hex As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_read As System.Windows.Forms.Button
    Friend WithEvents btn_write As System.Windows.Forms.Button
    Friend WithEvents btn_full As System.Windows.Forms.Button
    Friend WithEvents stp As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_resolve_dns As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_friendly As System.Windows.Forms.ToolStripStatusLabel
End Class
