Partial Class dlg_attributes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_attributes))
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel()
        Me.att = New System.Windows.Forms.ListView()
        Me.column_attr = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.column_value = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.column_type = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.column_size = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.column_single = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.column_must = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.column_ro = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.column_op_idx = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ctx_att = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctx_att_edit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_quick = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_sep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctx_add_attribute = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_add_member = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_remove = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_erase_multi = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_erase_member = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_empty_value = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_sep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctx_att_cpy_name = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_copy_value = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_sep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctx_att_hex = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_multi = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_filled = New System.Windows.Forms.ToolStripMenuItem()
        Me.img_att = New System.Windows.Forms.ImageList(Me.components)
        Me.tool = New System.Windows.Forms.ToolStrip()
        Me.btn_add_attribute = New System.Windows.Forms.ToolStripButton()
        Me.btn_add_member = New System.Windows.Forms.ToolStripButton()
        Me.btn_att_remove = New System.Windows.Forms.ToolStripButton()
        Me.btn_filled = New System.Windows.Forms.ToolStripButton()
        Me.btn_friendly = New System.Windows.Forms.ToolStripButton()
        Me.btn_novdns = New System.Windows.Forms.ToolStripButton()
        Me.btn_hex = New System.Windows.Forms.ToolStripButton()
        Me.btn_multi = New System.Windows.Forms.ToolStripButton()
        Me.pnl_bottom = New System.Windows.Forms.TableLayoutPanel()
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.stp_bottom = New System.Windows.Forms.StatusStrip()
        Me.lbl_status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.pnl_rdn = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl = New System.Windows.Forms.Label()
        Me.lbl_objname = New System.Windows.Forms.Label()
        Me.txt_rdn = New System.Windows.Forms.TextBox()
        Me.pnl_objclass = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_objclass = New System.Windows.Forms.Label()
        Me.cmb_class = New System.Windows.Forms.ComboBox()
        Me.box = New System.Windows.Forms.TextBox()
        Me.txt_edit = New System.Windows.Forms.TextBox()
        Me.timer_objectclass = New System.Windows.Forms.Timer(Me.components)
        Me.lst_multi = New System.Windows.Forms.ListView()
        Me.clm_dn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbl_dummy = New System.Windows.Forms.Label()
        Me.img_lst = New System.Windows.Forms.ImageList(Me.components)
        Me.pnl_main.SuspendLayout()
        Me.ctx_att.SuspendLayout()
        Me.tool.SuspendLayout()
        Me.pnl_bottom.SuspendLayout()
        Me.stp_bottom.SuspendLayout()
        Me.pnl_rdn.SuspendLayout()
        Me.pnl_objclass.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_main
        '
        Me.pnl_main.ColumnCount = 1
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.Controls.Add(Me.att, 0, 3)
        Me.pnl_main.Controls.Add(Me.tool, 0, 0)
        Me.pnl_main.Controls.Add(Me.pnl_bottom, 0, 4)
        Me.pnl_main.Controls.Add(Me.pnl_rdn, 0, 2)
        Me.pnl_main.Controls.Add(Me.pnl_objclass, 0, 1)
        Me.pnl_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_main.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.RowCount = 5
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnl_main.Size = New System.Drawing.Size(423, 238)
        Me.pnl_main.TabIndex = 0
        '
        'att
        '
        Me.att.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.column_attr, Me.column_value, Me.column_type, Me.column_size, Me.column_single, Me.column_must, Me.column_ro, Me.column_op_idx})
        Me.att.ContextMenuStrip = Me.ctx_att
        Me.att.Dock = System.Windows.Forms.DockStyle.Fill
        Me.att.FullRowSelect = True
        Me.att.HideSelection = False
        Me.att.Location = New System.Drawing.Point(3, 86)
        Me.att.Name = "att"
        Me.att.Size = New System.Drawing.Size(417, 119)
        Me.att.SmallImageList = Me.img_att
        Me.att.TabIndex = 2
        Me.att.UseCompatibleStateImageBehavior = False
        Me.att.View = System.Windows.Forms.View.Details
        '
        'column_attr
        '
        Me.column_attr.Tag = ""
        Me.column_attr.Text = "Attribute"
        Me.column_attr.Width = 69
        '
        'column_value
        '
        Me.column_value.Text = "Value"
        Me.column_value.Width = 54
        '
        'column_type
        '
        Me.column_type.Text = "Type"
        Me.column_type.Width = 46
        '
        'column_size
        '
        Me.column_size.Text = "Size"
        Me.column_size.Width = 39
        '
        'column_single
        '
        Me.column_single.Text = "Single"
        '
        'column_must
        '
        Me.column_must.Text = "Must"
        Me.column_must.Width = 36
        '
        'column_ro
        '
        Me.column_ro.Text = "R/O"
        '
        'column_op_idx
        '
        Me.column_op_idx.Text = "Op"
        Me.column_op_idx.Width = 27
        '
        'ctx_att
        '
        Me.ctx_att.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctx_att_edit, Me.ctx_att_quick, Me.ctx_att_sep1, Me.ctx_add_attribute, Me.ctx_add_member, Me.ctx_remove, Me.ctx_erase_multi, Me.ctx_erase_member, Me.ctx_empty_value, Me.ctx_att_sep2, Me.ctx_att_cpy_name, Me.ctx_att_copy_value, Me.ctx_att_sep3, Me.ctx_att_hex, Me.ctx_att_multi, Me.ctx_att_filled})
        Me.ctx_att.Name = "ctx_trv"
        Me.ctx_att.ShowImageMargin = False
        Me.ctx_att.Size = New System.Drawing.Size(259, 308)
        '
        'ctx_att_edit
        '
        Me.ctx_att_edit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctx_att_edit.Name = "ctx_att_edit"
        Me.ctx_att_edit.ShortcutKeyDisplayString = "Enter"
        Me.ctx_att_edit.Size = New System.Drawing.Size(258, 22)
        Me.ctx_att_edit.Text = "Edit value"
        '
        'ctx_att_quick
        '
        Me.ctx_att_quick.Name = "ctx_att_quick"
        Me.ctx_att_quick.ShortcutKeyDisplayString = "F2"
        Me.ctx_att_quick.Size = New System.Drawing.Size(258, 22)
        Me.ctx_att_quick.Text = "Quick edit value"
        '
        'ctx_att_sep1
        '
        Me.ctx_att_sep1.Name = "ctx_att_sep1"
        Me.ctx_att_sep1.Size = New System.Drawing.Size(255, 6)
        '
        'ctx_add_attribute
        '
        Me.ctx_add_attribute.Name = "ctx_add_attribute"
        Me.ctx_add_attribute.ShortcutKeyDisplayString = "Ins"
        Me.ctx_add_attribute.Size = New System.Drawing.Size(258, 22)
        Me.ctx_add_attribute.Text = "Add a new attribute"
        '
        'ctx_add_member
        '
        Me.ctx_add_member.Name = "ctx_add_member"
        Me.ctx_add_member.ShortcutKeyDisplayString = "+"
        Me.ctx_add_member.Size = New System.Drawing.Size(258, 22)
        Me.ctx_add_member.Text = "Add array member"
        '
        'ctx_remove
        '
        Me.ctx_remove.Name = "ctx_remove"
        Me.ctx_remove.ShortcutKeyDisplayString = "Del"
        Me.ctx_remove.Size = New System.Drawing.Size(258, 22)
        Me.ctx_remove.Text = "Remove attribute"
        '
        'ctx_erase_multi
        '
        Me.ctx_erase_multi.Name = "ctx_erase_multi"
        Me.ctx_erase_multi.Size = New System.Drawing.Size(258, 22)
        Me.ctx_erase_multi.Text = "Erase entire attribute on all objects"
        '
        'ctx_erase_member
        '
        Me.ctx_erase_member.Name = "ctx_erase_member"
        Me.ctx_erase_member.Size = New System.Drawing.Size(258, 22)
        Me.ctx_erase_member.Text = "Erase single array element on all objects"
        '
        'ctx_empty_value
        '
        Me.ctx_empty_value.Name = "ctx_empty_value"
        Me.ctx_empty_value.Size = New System.Drawing.Size(258, 22)
        Me.ctx_empty_value.Text = "Set empty value"
        '
        'ctx_att_sep2
        '
        Me.ctx_att_sep2.Name = "ctx_att_sep2"
        Me.ctx_att_sep2.Size = New System.Drawing.Size(255, 6)
        '
        'ctx_att_cpy_name
        '
        Me.ctx_att_cpy_name.Name = "ctx_att_cpy_name"
        Me.ctx_att_cpy_name.ShortcutKeyDisplayString = "Ctrl+D"
        Me.ctx_att_cpy_name.Size = New System.Drawing.Size(258, 22)
        Me.ctx_att_cpy_name.Text = "Copy attribute name"
        '
        'ctx_att_copy_value
        '
        Me.ctx_att_copy_value.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ctx_att_copy_value.Name = "ctx_att_copy_value"
        Me.ctx_att_copy_value.ShortcutKeyDisplayString = "Ctrl+C"
        Me.ctx_att_copy_value.Size = New System.Drawing.Size(258, 22)
        Me.ctx_att_copy_value.Text = "Copy attribute value"
        '
        'ctx_att_sep3
        '
        Me.ctx_att_sep3.Name = "ctx_att_sep3"
        Me.ctx_att_sep3.Size = New System.Drawing.Size(255, 6)
        '
        'ctx_att_hex
        '
        Me.ctx_att_hex.Name = "ctx_att_hex"
        Me.ctx_att_hex.ShowShortcutKeys = False
        Me.ctx_att_hex.Size = New System.Drawing.Size(258, 22)
        Me.ctx_att_hex.Text = "Toggle hex / string output"
        '
        'ctx_att_multi
        '
        Me.ctx_att_multi.Name = "ctx_att_multi"
        Me.ctx_att_multi.ShowShortcutKeys = False
        Me.ctx_att_multi.Size = New System.Drawing.Size(258, 22)
        Me.ctx_att_multi.Text = "Toggle single / multi line"
        '
        'ctx_att_filled
        '
        Me.ctx_att_filled.Name = "ctx_att_filled"
        Me.ctx_att_filled.ShowShortcutKeys = False
        Me.ctx_att_filled.Size = New System.Drawing.Size(258, 22)
        Me.ctx_att_filled.Text = "Only attributes with values"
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
        'tool
        '
        Me.tool.BackColor = System.Drawing.SystemColors.Control
        Me.tool.CanOverflow = False
        Me.tool.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tool.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_add_attribute, Me.btn_add_member, Me.btn_att_remove, Me.btn_filled, Me.btn_friendly, Me.btn_novdns, Me.btn_hex, Me.btn_multi})
        Me.tool.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.tool.Location = New System.Drawing.Point(8, 0)
        Me.tool.Margin = New System.Windows.Forms.Padding(8, 0, 3, 0)
        Me.tool.Name = "tool"
        Me.tool.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tool.Size = New System.Drawing.Size(412, 25)
        Me.tool.TabIndex = 0
        '
        'btn_add_attribute
        '
        Me.btn_add_attribute.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_add_attribute.Image = My.Resources.Resources.Cmd_Add_Dark
        Me.btn_add_attribute.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_add_attribute.Name = "btn_add_attribute"
        Me.btn_add_attribute.Size = New System.Drawing.Size(23, 22)
        Me.btn_add_attribute.Text = "Add new attribute"
        '
        'btn_add_member
        '
        Me.btn_add_member.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_add_member.Image = My.Resources.Resources.Cmd_Add_Multi
        Me.btn_add_member.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_add_member.Name = "btn_add_member"
        Me.btn_add_member.Size = New System.Drawing.Size(23, 22)
        Me.btn_add_member.Text = "Add attribute element to array"
        '
        'btn_att_remove
        '
        Me.btn_att_remove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_remove.Image = My.Resources.Resources.Cmd_Delete_Dark
        Me.btn_att_remove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_remove.Name = "btn_att_remove"
        Me.btn_att_remove.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_remove.Text = "Remove Attribute"
        '
        'btn_filled
        '
        Me.btn_filled.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_filled.Image = My.Resources.Resources.Cmd_Filled
        Me.btn_filled.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_filled.Name = "btn_filled"
        Me.btn_filled.Size = New System.Drawing.Size(23, 22)
        Me.btn_filled.Text = "Show only Attributes tat have values"
        '
        'btn_friendly
        '
        Me.btn_friendly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_friendly.Image = CType(resources.GetObject("btn_friendly.Image"), System.Drawing.Image)
        Me.btn_friendly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_friendly.Name = "btn_friendly"
        Me.btn_friendly.Size = New System.Drawing.Size(23, 22)
        Me.btn_friendly.Text = "Show friendly object names"
        '
        'btn_novdns
        '
        Me.btn_novdns.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_novdns.Image = My.Resources.Resources.Cmd_NovDNs
        Me.btn_novdns.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_novdns.Name = "btn_novdns"
        Me.btn_novdns.Size = New System.Drawing.Size(23, 22)
        Me.btn_novdns.Text = "Show distinguished names in Novell notation"
        '
        'btn_hex
        '
        Me.btn_hex.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_hex.Image = My.Resources.Resources.Cmd_Hex
        Me.btn_hex.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_hex.Name = "btn_hex"
        Me.btn_hex.Size = New System.Drawing.Size(23, 22)
        Me.btn_hex.Text = "Show octet attribute as strings"
        Me.btn_hex.ToolTipText = "Show hex output for attributes with hex values"
        '
        'btn_multi
        '
        Me.btn_multi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_multi.Image = My.Resources.Resources.Cmd_Multi
        Me.btn_multi.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_multi.Name = "btn_multi"
        Me.btn_multi.Size = New System.Drawing.Size(23, 22)
        Me.btn_multi.Text = "Show arrays as several lines"
        Me.btn_multi.ToolTipText = "Show multivalued attributes"
        '
        'pnl_bottom
        '
        Me.pnl_bottom.ColumnCount = 3
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 84.0!))
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 84.0!))
        Me.pnl_bottom.Controls.Add(Me.btn_ok, 0, 0)
        Me.pnl_bottom.Controls.Add(Me.stp_bottom, 0, 0)
        Me.pnl_bottom.Controls.Add(Me.btn_cancel, 2, 0)
        Me.pnl_bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_bottom.Location = New System.Drawing.Point(0, 208)
        Me.pnl_bottom.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_bottom.Name = "pnl_bottom"
        Me.pnl_bottom.RowCount = 1
        Me.pnl_bottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_bottom.Size = New System.Drawing.Size(423, 30)
        Me.pnl_bottom.TabIndex = 3
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_ok.Location = New System.Drawing.Point(261, 3)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.TabIndex = 1
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'stp_bottom
        '
        Me.stp_bottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbl_status})
        Me.stp_bottom.Location = New System.Drawing.Point(0, 6)
        Me.stp_bottom.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.stp_bottom.Name = "stp_bottom"
        Me.stp_bottom.ShowItemToolTips = True
        Me.stp_bottom.Size = New System.Drawing.Size(255, 22)
        Me.stp_bottom.SizingGrip = False
        Me.stp_bottom.TabIndex = 0
        '
        'lbl_status
        '
        Me.lbl_status.AutoSize = False
        Me.lbl_status.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lbl_status.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lbl_status.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lbl_status.Name = "lbl_status"
        Me.lbl_status.Size = New System.Drawing.Size(180, 17)
        Me.lbl_status.Text = "Status"
        Me.lbl_status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(345, 3)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 2
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'pnl_rdn
        '
        Me.pnl_rdn.ColumnCount = 3
        Me.pnl_rdn.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 88.0!))
        Me.pnl_rdn.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.pnl_rdn.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.pnl_rdn.Controls.Add(Me.lbl, 2, 0)
        Me.pnl_rdn.Controls.Add(Me.lbl_objname, 0, 0)
        Me.pnl_rdn.Controls.Add(Me.txt_rdn, 1, 0)
        Me.pnl_rdn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_rdn.Location = New System.Drawing.Point(0, 53)
        Me.pnl_rdn.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_rdn.Name = "pnl_rdn"
        Me.pnl_rdn.RowCount = 1
        Me.pnl_rdn.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_rdn.Size = New System.Drawing.Size(423, 30)
        Me.pnl_rdn.TabIndex = 1
        '
        'lbl
        '
        Me.lbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl.AutoEllipsis = True
        Me.lbl.AutoSize = True
        Me.lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl.Location = New System.Drawing.Point(225, 7)
        Me.lbl.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(71, 13)
        Me.lbl.TabIndex = 2
        Me.lbl.Text = "                "
        Me.lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_objname
        '
        Me.lbl_objname.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl_objname.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_objname.Location = New System.Drawing.Point(3, 7)
        Me.lbl_objname.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.lbl_objname.Name = "lbl_objname"
        Me.lbl_objname.Size = New System.Drawing.Size(82, 18)
        Me.lbl_objname.TabIndex = 0
        Me.lbl_objname.Text = "Object name:  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           "
        Me.lbl_objname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_rdn
        '
        Me.txt_rdn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_rdn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_rdn.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_rdn.Location = New System.Drawing.Point(91, 3)
        Me.txt_rdn.Name = "txt_rdn"
        Me.txt_rdn.Size = New System.Drawing.Size(128, 20)
        Me.txt_rdn.TabIndex = 1
        Me.txt_rdn.Text = "CN="
        '
        'pnl_objclass
        '
        Me.pnl_objclass.ColumnCount = 2
        Me.pnl_objclass.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 88.0!))
        Me.pnl_objclass.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_objclass.Controls.Add(Me.lbl_objclass, 0, 0)
        Me.pnl_objclass.Controls.Add(Me.cmb_class, 1, 0)
        Me.pnl_objclass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_objclass.Location = New System.Drawing.Point(0, 25)
        Me.pnl_objclass.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_objclass.Name = "pnl_objclass"
        Me.pnl_objclass.RowCount = 1
        Me.pnl_objclass.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_objclass.Size = New System.Drawing.Size(423, 28)
        Me.pnl_objclass.TabIndex = 0
        '
        'lbl_objclass
        '
        Me.lbl_objclass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_objclass.Location = New System.Drawing.Point(3, 6)
        Me.lbl_objclass.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lbl_objclass.Name = "lbl_objclass"
        Me.lbl_objclass.Size = New System.Drawing.Size(80, 18)
        Me.lbl_objclass.TabIndex = 0
        Me.lbl_objclass.Text = "Objectclass:  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           "
        Me.lbl_objclass.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_class
        '
        Me.cmb_class.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_class.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_class.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_class.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_class.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmb_class.FormattingEnabled = True
        Me.cmb_class.Location = New System.Drawing.Point(91, 3)
        Me.cmb_class.Name = "cmb_class"
        Me.cmb_class.Size = New System.Drawing.Size(329, 21)
        Me.cmb_class.TabIndex = 1
        '
        'box
        '
        Me.box.Dock = System.Windows.Forms.DockStyle.Fill
        Me.box.Location = New System.Drawing.Point(3, 34)
        Me.box.MaxLength = 100000
        Me.box.Multiline = True
        Me.box.Name = "box"
        Me.box.ReadOnly = True
        Me.box.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.box.Size = New System.Drawing.Size(100, 20)
        Me.box.TabIndex = 0
        Me.box.WordWrap = False
        '
        'txt_edit
        '
        Me.txt_edit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_edit.Location = New System.Drawing.Point(445, 98)
        Me.txt_edit.Name = "txt_edit"
        Me.txt_edit.Size = New System.Drawing.Size(100, 20)
        Me.txt_edit.TabIndex = 0
        Me.txt_edit.Text = "Edit Box"
        Me.txt_edit.Visible = False
        '
        'timer_objectclass
        '
        Me.timer_objectclass.Interval = 500
        '
        'lst_multi
        '
        Me.lst_multi.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_dn})
        Me.lst_multi.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lst_multi.Location = New System.Drawing.Point(328, 10)
        Me.lst_multi.Name = "lst_multi"
        Me.lst_multi.Size = New System.Drawing.Size(64, 25)
        Me.lst_multi.TabIndex = 2
        Me.lst_multi.UseCompatibleStateImageBehavior = False
        Me.lst_multi.View = System.Windows.Forms.View.Details
        Me.lst_multi.Visible = False
        '
        'clm_dn
        '
        Me.clm_dn.Text = "Object"
        Me.clm_dn.Width = 0
        '
        'lbl_dummy
        '
        Me.lbl_dummy.AutoSize = True
        Me.lbl_dummy.Location = New System.Drawing.Point(284, 10)
        Me.lbl_dummy.Name = "lbl_dummy"
        Me.lbl_dummy.Size = New System.Drawing.Size(40, 13)
        Me.lbl_dummy.TabIndex = 3
        Me.lbl_dummy.Text = "dummy"
        Me.lbl_dummy.Visible = False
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
        'dlg_attributes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(423, 238)
        Me.Controls.Add(Me.lbl_dummy)
        Me.Controls.Add(Me.lst_multi)
        Me.Controls.Add(Me.txt_edit)
        Me.Controls.Add(Me.pnl_main)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(374, 230)
        Me.Name = "dlg_attributes"
        Me.Text = "Create object"
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_main.PerformLayout()
        Me.ctx_att.ResumeLayout(False)
        Me.tool.ResumeLayout(False)
        Me.tool.PerformLayout()
        Me.pnl_bottom.ResumeLayout(False)
        Me.pnl_bottom.PerformLayout()
        Me.stp_bottom.ResumeLayout(False)
        Me.stp_bottom.PerformLayout()
        Me.pnl_rdn.ResumeLayout(False)
        Me.pnl_rdn.PerformLayout()
        Me.pnl_objclass.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
