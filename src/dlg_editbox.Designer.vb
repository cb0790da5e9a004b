<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_editbox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_dn = New System.Windows.Forms.Label()
        Me.pnl_att = New System.Windows.Forms.Panel()
        Me.lbl_att = New System.Windows.Forms.Label()
        Me.cmb_att = New System.Windows.Forms.ComboBox()
        Me.lbl_syntax = New System.Windows.Forms.Label()
        Me.pnl_buttons = New System.Windows.Forms.Panel()
        Me.btn_browse = New System.Windows.Forms.Button()
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.pnl_edit = New System.Windows.Forms.Panel()
        Me.txt_value = New System.Windows.Forms.TextBox()
        Me.cmb_bool = New System.Windows.Forms.ComboBox()
        Me.tbl_conv = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_1 = New System.Windows.Forms.Label()
        Me.txt_1 = New System.Windows.Forms.TextBox()
        Me.lbl_2 = New System.Windows.Forms.Label()
        Me.txt_2 = New System.Windows.Forms.TextBox()
        Me.lbl_3 = New System.Windows.Forms.Label()
        Me.txt_3 = New System.Windows.Forms.TextBox()
        Me.pnl_bits = New System.Windows.Forms.FlowLayoutPanel()
        Me.rdb_bits_set = New System.Windows.Forms.RadioButton()
        Me.rdb_bits_add = New System.Windows.Forms.RadioButton()
        Me.rdb_bits_remove = New System.Windows.Forms.RadioButton()
        Me.pnl_time = New System.Windows.Forms.Panel()
        Me.dtp_date = New System.Windows.Forms.DateTimePicker()
        Me.dtp_time = New System.Windows.Forms.DateTimePicker()
        Me.pnl_acl = New System.Windows.Forms.Panel()
        Me.tab_acl = New System.Windows.Forms.TabControl()
        Me.tab_perm = New System.Windows.Forms.TabPage()
        Me.lst_perm = New System.Windows.Forms.ListView()
        Me.chk_perm_inherit = New System.Windows.Forms.CheckBox()
        Me.tab_audit = New System.Windows.Forms.TabPage()
        Me.lst_audit = New System.Windows.Forms.ListView()
        Me.chk_audit_inherit = New System.Windows.Forms.CheckBox()
        Me.pnl_ace_buttons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btn_ace_add = New System.Windows.Forms.Button()
        Me.btn_ace_edit = New System.Windows.Forms.Button()
        Me.btn_ace_remove = New System.Windows.Forms.Button()
        Me.lbl_owner = New System.Windows.Forms.Label()
        Me.pnl_att.SuspendLayout()
        Me.pnl_buttons.SuspendLayout()
        Me.pnl_edit.SuspendLayout()
        Me.tbl_conv.SuspendLayout()
        Me.pnl_bits.SuspendLayout()
        Me.pnl_time.SuspendLayout()
        Me.pnl_acl.SuspendLayout()
        Me.tab_acl.SuspendLayout()
        Me.tab_perm.SuspendLayout()
        Me.tab_audit.SuspendLayout()
        Me.pnl_ace_buttons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_dn
        '
        Me.lbl_dn.AutoEllipsis = True
        Me.lbl_dn.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_dn.Location = New System.Drawing.Point(0, 0)
        Me.lbl_dn.Name = "lbl_dn"
        Me.lbl_dn.Padding = New System.Windows.Forms.Padding(6, 6, 6, 0)
        Me.lbl_dn.Size = New System.Drawing.Size(484, 24)
        Me.lbl_dn.TabIndex = 0
        '
        'pnl_att
        '
        Me.pnl_att.Controls.Add(Me.lbl_att)
        Me.pnl_att.Controls.Add(Me.cmb_att)
        Me.pnl_att.Controls.Add(Me.lbl_syntax)
        Me.pnl_att.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_att.Location = New System.Drawing.Point(0, 24)
        Me.pnl_att.Name = "pnl_att"
        Me.pnl_att.Size = New System.Drawing.Size(484, 32)
        Me.pnl_att.TabIndex = 1
        '
        'lbl_att
        '
        Me.lbl_att.AutoSize = True
        Me.lbl_att.Location = New System.Drawing.Point(6, 9)
        Me.lbl_att.Name = "lbl_att"
        Me.lbl_att.Size = New System.Drawing.Size(52, 13)
        Me.lbl_att.TabIndex = 0
        Me.lbl_att.Text = "Attribute:"
        '
        'cmb_att
        '
        Me.cmb_att.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_att.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmb_att.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_att.Location = New System.Drawing.Point(72, 5)
        Me.cmb_att.Name = "cmb_att"
        Me.cmb_att.Size = New System.Drawing.Size(240, 21)
        Me.cmb_att.Sorted = True
        Me.cmb_att.TabIndex = 1
        '
        'lbl_syntax
        '
        Me.lbl_syntax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_syntax.AutoEllipsis = True
        Me.lbl_syntax.Location = New System.Drawing.Point(318, 9)
        Me.lbl_syntax.Name = "lbl_syntax"
        Me.lbl_syntax.Size = New System.Drawing.Size(160, 13)
        Me.lbl_syntax.TabIndex = 2
        '
        'pnl_buttons
        '
        Me.pnl_buttons.Controls.Add(Me.btn_browse)
        Me.pnl_buttons.Controls.Add(Me.btn_ok)
        Me.pnl_buttons.Controls.Add(Me.btn_cancel)
        Me.pnl_buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_buttons.Location = New System.Drawing.Point(0, 222)
        Me.pnl_buttons.Name = "pnl_buttons"
        Me.pnl_buttons.Size = New System.Drawing.Size(484, 40)
        Me.pnl_buttons.TabIndex = 3
        '
        'btn_browse
        '
        Me.btn_browse.Location = New System.Drawing.Point(6, 8)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(80, 24)
        Me.btn_browse.TabIndex = 2
        Me.btn_browse.Text = "Browse..."
        Me.btn_browse.Visible = False
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.Location = New System.Drawing.Point(312, 8)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(80, 24)
        Me.btn_ok.TabIndex = 0
        Me.btn_ok.Text = "OK"
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(398, 8)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(80, 24)
        Me.btn_cancel.TabIndex = 1
        Me.btn_cancel.Text = "Cancel"
        '
        'pnl_edit
        '
        Me.pnl_edit.Controls.Add(Me.txt_value)
        Me.pnl_edit.Controls.Add(Me.tbl_conv)
        Me.pnl_edit.Controls.Add(Me.pnl_time)
        Me.pnl_edit.Controls.Add(Me.pnl_acl)
        Me.pnl_edit.Controls.Add(Me.cmb_bool)
        Me.pnl_edit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_edit.Location = New System.Drawing.Point(0, 56)
        Me.pnl_edit.Name = "pnl_edit"
        Me.pnl_edit.Padding = New System.Windows.Forms.Padding(6, 2, 6, 0)
        Me.pnl_edit.Size = New System.Drawing.Size(484, 166)
        Me.pnl_edit.TabIndex = 2
        '
        'txt_value
        '
        Me.txt_value.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_value.Multiline = True
        Me.txt_value.Name = "txt_value"
        Me.txt_value.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_value.TabIndex = 0
        '
        'cmb_bool
        '
        Me.cmb_bool.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmb_bool.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_bool.Items.AddRange(New Object() {"TRUE", "FALSE"})
        Me.cmb_bool.Name = "cmb_bool"
        Me.cmb_bool.TabIndex = 1
        '
        'tbl_conv
        '
        Me.tbl_conv.ColumnCount = 2
        Me.tbl_conv.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tbl_conv.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tbl_conv.Controls.Add(Me.lbl_1, 0, 0)
        Me.tbl_conv.Controls.Add(Me.txt_1, 1, 0)
        Me.tbl_conv.Controls.Add(Me.lbl_2, 0, 1)
        Me.tbl_conv.Controls.Add(Me.txt_2, 1, 1)
        Me.tbl_conv.Controls.Add(Me.lbl_3, 0, 2)
        Me.tbl_conv.Controls.Add(Me.txt_3, 1, 2)
        Me.tbl_conv.Controls.Add(Me.pnl_bits, 1, 3)
        Me.tbl_conv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbl_conv.Name = "tbl_conv"
        Me.tbl_conv.RowCount = 4
        Me.tbl_conv.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tbl_conv.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tbl_conv.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tbl_conv.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tbl_conv.TabIndex = 2
        '
        'lbl_1, lbl_2, lbl_3
        '
        Me.lbl_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_1.Name = "lbl_1"
        Me.lbl_1.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.lbl_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_2.Name = "lbl_2"
        Me.lbl_2.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.lbl_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_3.Name = "lbl_3"
        Me.lbl_3.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        '
        'txt_1, txt_2, txt_3
        '
        Me.txt_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_1.Multiline = True
        Me.txt_1.Name = "txt_1"
        Me.txt_1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_1.TabIndex = 0
        Me.txt_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_2.Multiline = True
        Me.txt_2.Name = "txt_2"
        Me.txt_2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_2.TabIndex = 1
        Me.txt_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_3.Multiline = True
        Me.txt_3.Name = "txt_3"
        Me.txt_3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_3.TabIndex = 2
        '
        'pnl_bits
        '
        Me.pnl_bits.Controls.Add(Me.rdb_bits_set)
        Me.pnl_bits.Controls.Add(Me.rdb_bits_add)
        Me.pnl_bits.Controls.Add(Me.rdb_bits_remove)
        Me.pnl_bits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_bits.Name = "pnl_bits"
        Me.pnl_bits.TabIndex = 3
        Me.pnl_bits.Visible = False
        '
        'rdb_bits_set
        '
        Me.rdb_bits_set.AutoSize = True
        Me.rdb_bits_set.Checked = True
        Me.rdb_bits_set.Name = "rdb_bits_set"
        Me.rdb_bits_set.TabIndex = 0
        Me.rdb_bits_set.TabStop = True
        Me.rdb_bits_set.Text = "Set value"
        '
        'rdb_bits_add
        '
        Me.rdb_bits_add.AutoSize = True
        Me.rdb_bits_add.Name = "rdb_bits_add"
        Me.rdb_bits_add.TabIndex = 1
        Me.rdb_bits_add.Text = "Add bits"
        '
        'rdb_bits_remove
        '
        Me.rdb_bits_remove.AutoSize = True
        Me.rdb_bits_remove.Name = "rdb_bits_remove"
        Me.rdb_bits_remove.TabIndex = 2
        Me.rdb_bits_remove.Text = "Remove bits"
        '
        'pnl_time
        '
        Me.pnl_time.Controls.Add(Me.dtp_date)
        Me.pnl_time.Controls.Add(Me.dtp_time)
        Me.pnl_time.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_time.Name = "pnl_time"
        Me.pnl_time.TabIndex = 3
        '
        'dtp_date
        '
        Me.dtp_date.Format = System.Windows.Forms.DateTimePickerFormat.Long
        Me.dtp_date.Location = New System.Drawing.Point(0, 8)
        Me.dtp_date.Name = "dtp_date"
        Me.dtp_date.Size = New System.Drawing.Size(220, 20)
        Me.dtp_date.TabIndex = 0
        '
        'dtp_time
        '
        Me.dtp_time.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtp_time.Location = New System.Drawing.Point(230, 8)
        Me.dtp_time.Name = "dtp_time"
        Me.dtp_time.ShowUpDown = True
        Me.dtp_time.Size = New System.Drawing.Size(110, 20)
        Me.dtp_time.TabIndex = 1
        '
        'pnl_acl
        '
        Me.pnl_acl.Controls.Add(Me.tab_acl)
        Me.pnl_acl.Controls.Add(Me.pnl_ace_buttons)
        Me.pnl_acl.Controls.Add(Me.lbl_owner)
        Me.pnl_acl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_acl.Name = "pnl_acl"
        Me.pnl_acl.TabIndex = 4
        '
        'tab_acl
        '
        Me.tab_acl.Controls.Add(Me.tab_perm)
        Me.tab_acl.Controls.Add(Me.tab_audit)
        Me.tab_acl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_acl.Name = "tab_acl"
        Me.tab_acl.TabIndex = 0
        '
        'tab_perm
        '
        Me.tab_perm.Controls.Add(Me.lst_perm)
        Me.tab_perm.Controls.Add(Me.chk_perm_inherit)
        Me.tab_perm.Name = "tab_perm"
        Me.tab_perm.TabIndex = 0
        Me.tab_perm.Text = "Permissions"
        '
        'lst_perm
        '
        Me.lst_perm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_perm.FullRowSelect = True
        Me.lst_perm.HideSelection = False
        Me.lst_perm.Name = "lst_perm"
        Me.lst_perm.TabIndex = 0
        Me.lst_perm.View = System.Windows.Forms.View.Details
        '
        'chk_perm_inherit
        '
        Me.chk_perm_inherit.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.chk_perm_inherit.Name = "chk_perm_inherit"
        Me.chk_perm_inherit.TabIndex = 1
        Me.chk_perm_inherit.Text = "Include permissions inherited from the parent object"
        '
        'tab_audit
        '
        Me.tab_audit.Controls.Add(Me.lst_audit)
        Me.tab_audit.Controls.Add(Me.chk_audit_inherit)
        Me.tab_audit.Name = "tab_audit"
        Me.tab_audit.TabIndex = 1
        Me.tab_audit.Text = "Auditing"
        '
        'lst_audit
        '
        Me.lst_audit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_audit.FullRowSelect = True
        Me.lst_audit.HideSelection = False
        Me.lst_audit.Name = "lst_audit"
        Me.lst_audit.TabIndex = 0
        Me.lst_audit.View = System.Windows.Forms.View.Details
        '
        'chk_audit_inherit
        '
        Me.chk_audit_inherit.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.chk_audit_inherit.Name = "chk_audit_inherit"
        Me.chk_audit_inherit.TabIndex = 1
        Me.chk_audit_inherit.Text = "Include auditing entries inherited from the parent object"
        '
        'pnl_ace_buttons
        '
        Me.pnl_ace_buttons.Controls.Add(Me.btn_ace_add)
        Me.pnl_ace_buttons.Controls.Add(Me.btn_ace_edit)
        Me.pnl_ace_buttons.Controls.Add(Me.btn_ace_remove)
        Me.pnl_ace_buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_ace_buttons.Name = "pnl_ace_buttons"
        Me.pnl_ace_buttons.Size = New System.Drawing.Size(484, 32)
        Me.pnl_ace_buttons.TabIndex = 1
        '
        'btn_ace_add
        '
        Me.btn_ace_add.Name = "btn_ace_add"
        Me.btn_ace_add.Size = New System.Drawing.Size(80, 24)
        Me.btn_ace_add.TabIndex = 0
        Me.btn_ace_add.Text = "Add..."
        '
        'btn_ace_edit
        '
        Me.btn_ace_edit.Name = "btn_ace_edit"
        Me.btn_ace_edit.Size = New System.Drawing.Size(80, 24)
        Me.btn_ace_edit.TabIndex = 1
        Me.btn_ace_edit.Text = "Edit..."
        '
        'btn_ace_remove
        '
        Me.btn_ace_remove.Name = "btn_ace_remove"
        Me.btn_ace_remove.Size = New System.Drawing.Size(80, 24)
        Me.btn_ace_remove.TabIndex = 2
        Me.btn_ace_remove.Text = "Remove"
        '
        'lbl_owner
        '
        Me.lbl_owner.AutoEllipsis = True
        Me.lbl_owner.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_owner.Name = "lbl_owner"
        Me.lbl_owner.Size = New System.Drawing.Size(484, 20)
        Me.lbl_owner.TabIndex = 2
        '
        'dlg_editbox
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(484, 262)
        Me.Controls.Add(Me.pnl_edit)
        Me.Controls.Add(Me.pnl_buttons)
        Me.Controls.Add(Me.pnl_att)
        Me.Controls.Add(Me.lbl_dn)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(360, 200)
        Me.Name = "dlg_editbox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Attribute Editor"
        Me.pnl_att.ResumeLayout(False)
        Me.pnl_att.PerformLayout()
        Me.pnl_buttons.ResumeLayout(False)
        Me.pnl_edit.ResumeLayout(False)
        Me.pnl_edit.PerformLayout()
        Me.tbl_conv.ResumeLayout(False)
        Me.tbl_conv.PerformLayout()
        Me.pnl_bits.ResumeLayout(False)
        Me.pnl_bits.PerformLayout()
        Me.pnl_time.ResumeLayout(False)
        Me.pnl_acl.ResumeLayout(False)
        Me.tab_acl.ResumeLayout(False)
        Me.tab_perm.ResumeLayout(False)
        Me.tab_audit.ResumeLayout(False)
        Me.pnl_ace_buttons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_dn As System.Windows.Forms.Label
    Friend WithEvents pnl_att As System.Windows.Forms.Panel
    Friend WithEvents lbl_att As System.Windows.Forms.Label
    Friend WithEvents cmb_att As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_syntax As System.Windows.Forms.Label
    Friend WithEvents pnl_buttons As System.Windows.Forms.Panel
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents pnl_edit As System.Windows.Forms.Panel
    Friend WithEvents txt_value As System.Windows.Forms.TextBox
    Friend WithEvents cmb_bool As System.Windows.Forms.ComboBox
    Friend WithEvents tbl_conv As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_1 As System.Windows.Forms.Label
    Friend WithEvents txt_1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_2 As System.Windows.Forms.Label
    Friend WithEvents txt_2 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_3 As System.Windows.Forms.Label
    Friend WithEvents txt_3 As System.Windows.Forms.TextBox
    Friend WithEvents pnl_bits As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents rdb_bits_set As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_bits_add As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_bits_remove As System.Windows.Forms.RadioButton
    Friend WithEvents pnl_time As System.Windows.Forms.Panel
    Friend WithEvents dtp_date As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_time As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnl_acl As System.Windows.Forms.Panel
    Friend WithEvents tab_acl As System.Windows.Forms.TabControl
    Friend WithEvents tab_perm As System.Windows.Forms.TabPage
    Friend WithEvents lst_perm As System.Windows.Forms.ListView
    Friend WithEvents chk_perm_inherit As System.Windows.Forms.CheckBox
    Friend WithEvents tab_audit As System.Windows.Forms.TabPage
    Friend WithEvents lst_audit As System.Windows.Forms.ListView
    Friend WithEvents chk_audit_inherit As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_ace_buttons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btn_ace_add As System.Windows.Forms.Button
    Friend WithEvents btn_ace_edit As System.Windows.Forms.Button
    Friend WithEvents btn_ace_remove As System.Windows.Forms.Button
    Friend WithEvents lbl_owner As System.Windows.Forms.Label
End Class
