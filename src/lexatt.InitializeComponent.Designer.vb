Partial Class lexatt
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(lexatt))
        Me.btn_filter_l = New System.Windows.Forms.ToolStripButton()
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel()
        Me.pnl_bottom = New System.Windows.Forms.TableLayoutPanel()
        Me.stp_bottom = New System.Windows.Forms.StatusStrip()
        Me.lbl_status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_text = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btn_width = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_width_auto = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_width_8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_width_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_width_16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_width_20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_width_32 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_width_64 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.pnl_split = New System.Windows.Forms.SplitContainer()
        Me.pnl_left = New System.Windows.Forms.TableLayoutPanel()
        Me.attLi = New System.Windows.Forms.ListView()
        Me.column_attr = New System.Windows.Forms.ColumnHeader()
        Me.column_value = New System.Windows.Forms.ColumnHeader()
        Me.column_type = New System.Windows.Forms.ColumnHeader()
        Me.column_size = New System.Windows.Forms.ColumnHeader()
        Me.column_single = New System.Windows.Forms.ColumnHeader()
        Me.column_must = New System.Windows.Forms.ColumnHeader()
        Me.column_ro = New System.Windows.Forms.ColumnHeader()
        Me.column_op_idx = New System.Windows.Forms.ColumnHeader()
        Me.ctx_att = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctx_att_edit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_quick = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_filter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_filterdisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_jump = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_sep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctx_att_export = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_sep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctx_att_addattribute = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_addmember = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_removeatt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_empty_value = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_sep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctx_att_cpy_name = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_copy_value = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_sep4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctx_att_sidresolve = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_hex = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_multi = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctx_att_filled = New System.Windows.Forms.ToolStripMenuItem()
        Me.img_att = New System.Windows.Forms.ImageList(Me.components)
        Me.pnl_left_header = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_left = New System.Windows.Forms.Label()
        Me.btn_choose_left = New System.Windows.Forms.Button()
        Me.pic_left = New System.Windows.Forms.PictureBox()
        Me.pnl_left_buttons = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl = New System.Windows.Forms.Label()
        Me.tool_li = New System.Windows.Forms.ToolStrip()
        Me.btn_reload_att = New System.Windows.Forms.ToolStripButton()
        Me.btn_compare = New System.Windows.Forms.ToolStripButton()
        Me.btn_add_attribute_li = New System.Windows.Forms.ToolStripButton()
        Me.btn_add_member_li = New System.Windows.Forms.ToolStripButton()
        Me.btn_att_remove_li = New System.Windows.Forms.ToolStripButton()
        Me.btn_filled = New System.Windows.Forms.ToolStripButton()
        Me.btn_friendly = New System.Windows.Forms.ToolStripButton()
        Me.btn_novdns = New System.Windows.Forms.ToolStripButton()
        Me.btn_hex = New System.Windows.Forms.ToolStripButton()
        Me.btn_multi = New System.Windows.Forms.ToolStripButton()
        Me.btn_only_values = New System.Windows.Forms.ToolStripButton()
        Me.pnl_right = New System.Windows.Forms.TableLayoutPanel()
        Me.tool_re = New System.Windows.Forms.ToolStrip()
        Me.btn_add_attribute_re = New System.Windows.Forms.ToolStripButton()
        Me.btn_add_member_re = New System.Windows.Forms.ToolStripButton()
        Me.btn_att_remove_re = New System.Windows.Forms.ToolStripButton()
        Me.btn_filter_r = New System.Windows.Forms.ToolStripButton()
        Me.pnl_right_header = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_right = New System.Windows.Forms.Label()
        Me.btn_choose_right = New System.Windows.Forms.Button()
        Me.pic_right = New System.Windows.Forms.PictureBox()
        Me.attRe = New System.Windows.Forms.ListView()
        Me.column_cmp_attr = New System.Windows.Forms.ColumnHeader()
        Me.column_cmp_value = New System.Windows.Forms.ColumnHeader()
        Me.column_cmp_size = New System.Windows.Forms.ColumnHeader()
        Me.box = New System.Windows.Forms.TextBox()
        Me.txt_edit = New System.Windows.Forms.TextBox()
        Me.timer_redraw_ascii = New System.Windows.Forms.Timer(Me.components)
        Me.timer_ro_buttons = New System.Windows.Forms.Timer(Me.components)
        Me.txtatt = New System.Windows.Forms.RichTextBox()
        Me.img_lst = New System.Windows.Forms.ImageList(Me.components)
        Me.pnl_main.SuspendLayout()
        Me.pnl_bottom.SuspendLayout()
        Me.stp_bottom.SuspendLayout()
        Me.pnl_split.Panel1.SuspendLayout()
        Me.pnl_split.Panel2.SuspendLayout()
        Me.pnl_split.SuspendLayout()
        Me.pnl_left.SuspendLayout()
        Me.ctx_att.SuspendLayout()
        Me.pnl_left_header.SuspendLayout()
        CType(Me.pic_left, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_left_buttons.SuspendLayout()
        Me.tool_li.SuspendLayout()
        Me.pnl_right.SuspendLayout()
        Me.tool_re.SuspendLayout()
        Me.pnl_right_header.SuspendLayout()
        CType(Me.pic_right, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_filter_l
        '
        Me.btn_filter_l.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_filter_l.Image = CType(resources.GetObject("btn_filter_l.Image"), System.Drawing.Image)
        Me.btn_filter_l.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_filter_l.Name = "btn_filter_l"
        Me.btn_filter_l.Size = New System.Drawing.Size(23, 22)
        Me.btn_filter_l.Text = "Set attribute filter"
        '
        'pnl_main
        '
        Me.pnl_main.ColumnCount = 1
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.Controls.Add(Me.pnl_bottom, 0, 1)
        Me.pnl_main.Controls.Add(Me.pnl_split, 0, 0)
        Me.pnl_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_main.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.RowCount = 2
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnl_main.Size = New System.Drawing.Size(718, 418)
        Me.pnl_main.TabIndex = 0
        '
        'pnl_bottom
        '
        Me.pnl_bottom.ColumnCount = 2
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 84.0!))
        Me.pnl_bottom.Controls.Add(Me.stp_bottom, 0, 0)
        Me.pnl_bottom.Controls.Add(Me.btn_close, 1, 0)
        Me.pnl_bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_bottom.Location = New System.Drawing.Point(0, 388)
        Me.pnl_bottom.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_bottom.Name = "pnl_bottom"
        Me.pnl_bottom.RowCount = 1
        Me.pnl_bottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_bottom.Size = New System.Drawing.Size(718, 30)
        Me.pnl_bottom.TabIndex = 3
        '
        'stp_bottom
        '
        Me.stp_bottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbl_status, Me.lbl_text, Me.btn_width})
        Me.stp_bottom.Location = New System.Drawing.Point(0, 4)
        Me.stp_bottom.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.stp_bottom.Name = "stp_bottom"
        Me.stp_bottom.ShowItemToolTips = True
        Me.stp_bottom.Size = New System.Drawing.Size(634, 24)
        Me.stp_bottom.SizingGrip = False
        Me.stp_bottom.TabIndex = 15
        '
        'lbl_status
        '
        Me.lbl_status.AutoSize = False
        Me.lbl_status.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lbl_status.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lbl_status.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lbl_status.Name = "lbl_status"
        Me.lbl_status.Size = New System.Drawing.Size(140, 19)
        Me.lbl_status.Text = "Status"
        Me.lbl_status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_text
        '
        Me.lbl_text.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lbl_text.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lbl_text.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lbl_text.DoubleClickEnabled = True
        Me.lbl_text.ForeColor = System.Drawing.SystemColors.InactiveCaption
        Me.lbl_text.Name = "lbl_text"
        Me.lbl_text.Size = New System.Drawing.Size(38, 19)
        Me.lbl_text.Text = "TEXT"
        Me.lbl_text.ToolTipText = "Toggle between list and text output"
        '
        'btn_width
        '
        Me.btn_width.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_width.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_width_auto, Me.btn_width_8, Me.btn_width_10, Me.btn_width_16, Me.btn_width_20, Me.btn_width_32, Me.btn_width_64})
        Me.btn_width.Image = My.Resources.Resources.Cmd_Width
        Me.btn_width.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_width.Name = "btn_width"
        Me.btn_width.Size = New System.Drawing.Size(29, 22)
        Me.btn_width.Text = "Set the hex editor width"
        Me.btn_width.ToolTipText = "Set the hex data output width"
        '
        'btn_width_auto
        '
        Me.btn_width_auto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_width_auto.Name = "btn_width_auto"
        Me.btn_width_auto.Size = New System.Drawing.Size(146, 22)
        Me.btn_width_auto.Text = "Automatic"
        '
        'btn_width_8
        '
        Me.btn_width_8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_width_8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_width_8.Name = "btn_width_8"
        Me.btn_width_8.Size = New System.Drawing.Size(146, 22)
        Me.btn_width_8.Text = "8-Bytes lines"
        '
        'btn_width_10
        '
        Me.btn_width_10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_width_10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_width_10.Name = "btn_width_10"
        Me.btn_width_10.Size = New System.Drawing.Size(146, 22)
        Me.btn_width_10.Text = "10-Bytes lines"
        '
        'btn_width_16
        '
        Me.btn_width_16.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_width_16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_width_16.Name = "btn_width_16"
        Me.btn_width_16.Size = New System.Drawing.Size(146, 22)
        Me.btn_width_16.Text = "16-Bytes lines"
        '
        'btn_width_20
        '
        Me.btn_width_20.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_width_20.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_width_20.Name = "btn_width_20"
        Me.btn_width_20.Size = New System.Drawing.Size(146, 22)
        Me.btn_width_20.Text = "20-Bytes lines"
        '
        'btn_width_32
        '
        Me.btn_width_32.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_width_32.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_width_32.Name = "btn_width_32"
        Me.btn_width_32.Size = New System.Drawing.Size(146, 22)
        Me.btn_width_32.Text = "32-Bytes lines"
        '
        'btn_width_64
        '
        Me.btn_width_64.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn_width_64.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_width_64.Name = "btn_width_64"
        Me.btn_width_64.Size = New System.Drawing.Size(146, 22)
        Me.btn_width_64.Text = "64-Bytes lines"
        '
        'btn_close
        '
        Me.btn_close.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_close.Location = New System.Drawing.Point(640, 3)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 23)
        Me.btn_close.TabIndex = 2
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'pnl_split
        '
        Me.pnl_split.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_split.Location = New System.Drawing.Point(3, 3)
        Me.pnl_split.Name = "pnl_split"
        '
        'pnl_split.Panel1
        '
        Me.pnl_split.Panel1.Controls.Add(Me.pnl_left)
        '
        'pnl_split.Panel2
        '
        Me.pnl_split.Panel2.Controls.Add(Me.pnl_right)
        Me.pnl_split.Size = New System.Drawing.Size(712, 382)
        Me.pnl_split.SplitterDistance = 349
        Me.pnl_split.SplitterWidth = 30
        Me.pnl_split.TabIndex = 5
        '
        'pnl_left
        '
        Me.pnl_left.ColumnCount = 1
        Me.pnl_left.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_left.Controls.Add(Me.attLi, 0, 2)
        Me.pnl_left.Controls.Add(Me.pnl_left_header, 0, 0)
        Me.pnl_left.Controls.Add(Me.pnl_left_buttons, 0, 1)
        Me.pnl_left.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_left.Location = New System.Drawing.Point(0, 0)
        Me.pnl_left.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_left.Name = "pnl_left"
        Me.pnl_left.RowCount = 3
        Me.pnl_left.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnl_left.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnl_left.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_left.Size = New System.Drawing.Size(349, 382)
        Me.pnl_left.TabIndex = 3
        '
        'attLi
        '
        Me.attLi.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.column_attr, Me.column_value, Me.column_type, Me.column_size, Me.column_single, Me.column_must, Me.column_ro, Me.column_op_idx})
        Me.attLi.ContextMenuStrip = Me.ctx_att
        Me.attLi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.attLi.FullRowSelect = True
        Me.attLi.HideSelection = False
        Me.attLi.Location = New System.Drawing.Point(3, 58)
        Me.attLi.Name = "attLi"
        Me.attLi.Size = New System.Drawing.Size(343, 321)
        Me.attLi.SmallImageList = Me.img_att
        Me.attLi.TabIndex = 1
        Me.attLi.UseCompatibleStateImageBehavior = False
        Me.attLi.View = System.Windows.Forms.View.Details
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
        Me.ctx_att.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctx_att_edit, Me.ctx_att_quick, Me.ctx_att_filter, Me.ctx_att_filterdisplay, Me.ctx_att_jump, Me.ctx_att_sep1, Me.ctx_att_export, Me.ctx_att_sep2, Me.ctx_att_addattribute, Me.ctx_att_addmember, Me.ctx_att_removeatt, Me.ctx_att_empty_value, Me.ctx_att_sep3, Me.ctx_att_cpy_name, Me.ctx_att_copy_value, Me.ctx_att_sep4, Me.ctx_att_sidresolve, Me.ctx_att_hex, Me.ctx_att_multi, Me.ctx_att_filled})
        Me.ctx_att.Name = "ctx_trv"
        Me.ctx_att.ShowImageMargin = False
        Me.ctx_att.Size = New System.Drawing.Size(207, 380)
        '
        'ctx_att_edit
        '
        Me.ctx_att_edit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctx_att_edit.Name = "ctx_att_edit"
        Me.ctx_att_edit.ShortcutKeyDisplayString = "Enter"
        Me.ctx_att_edit.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_edit.Text = "Edit value"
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
        Me.ctx_att_filter.ShowShortcutKeys = False
        Me.ctx_att_filter.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_filter.Text = "Use in FilterFactory"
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
        Me.ctx_att_jump.ShortcutKeyDisplayString = "Ctrl-J"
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
        Me.ctx_att_export.Text = "Export Attributes"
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
        Me.ctx_att_copy_value.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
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
        Me.ctx_att_hex.ShowShortcutKeys = False
        Me.ctx_att_hex.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_hex.Text = "Toggle Hex / String Output"
        '
        'ctx_att_multi
        '
        Me.ctx_att_multi.Name = "ctx_att_multi"
        Me.ctx_att_multi.ShowShortcutKeys = False
        Me.ctx_att_multi.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_multi.Text = "Toggle Single / Multi Line"
        '
        'ctx_att_filled
        '
        Me.ctx_att_filled.Name = "ctx_att_filled"
        Me.ctx_att_filled.ShowShortcutKeys = False
        Me.ctx_att_filled.Size = New System.Drawing.Size(206, 22)
        Me.ctx_att_filled.Text = "Only Attributes With Values"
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
        'pnl_left_header
        '
        Me.pnl_left_header.ColumnCount = 3
        Me.pnl_left_header.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.pnl_left_header.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_left_header.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnl_left_header.Controls.Add(Me.lbl_left, 1, 0)
        Me.pnl_left_header.Controls.Add(Me.btn_choose_left, 2, 0)
        Me.pnl_left_header.Controls.Add(Me.pic_left, 0, 0)
        Me.pnl_left_header.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_left_header.Location = New System.Drawing.Point(0, 0)
        Me.pnl_left_header.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_left_header.Name = "pnl_left_header"
        Me.pnl_left_header.RowCount = 1
        Me.pnl_left_header.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_left_header.Size = New System.Drawing.Size(349, 30)
        Me.pnl_left_header.TabIndex = 5
        '
        'lbl_left
        '
        Me.lbl_left.AutoSize = True
        Me.lbl_left.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_left.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_left.Location = New System.Drawing.Point(19, 3)
        Me.lbl_left.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_left.Name = "lbl_left"
        Me.lbl_left.Size = New System.Drawing.Size(266, 27)
        Me.lbl_left.TabIndex = 3
        Me.lbl_left.Text = "           " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           "
        Me.lbl_left.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_choose_left
        '
        Me.btn_choose_left.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_choose_left.Location = New System.Drawing.Point(291, 4)
        Me.btn_choose_left.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.btn_choose_left.Name = "btn_choose_left"
        Me.btn_choose_left.Size = New System.Drawing.Size(50, 23)
        Me.btn_choose_left.TabIndex = 4
        Me.btn_choose_left.Text = "Select"
        Me.btn_choose_left.UseVisualStyleBackColor = True
        '
        'pic_left
        '
        Me.pic_left.Location = New System.Drawing.Point(0, 4)
        Me.pic_left.Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.pic_left.Name = "pic_left"
        Me.pic_left.Size = New System.Drawing.Size(16, 26)
        Me.pic_left.TabIndex = 5
        Me.pic_left.TabStop = False
        '
        'pnl_left_buttons
        '
        Me.pnl_left_buttons.ColumnCount = 2
        Me.pnl_left_buttons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnl_left_buttons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_left_buttons.Controls.Add(Me.lbl, 1, 0)
        Me.pnl_left_buttons.Controls.Add(Me.tool_li, 0, 0)
        Me.pnl_left_buttons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_left_buttons.Location = New System.Drawing.Point(0, 30)
        Me.pnl_left_buttons.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_left_buttons.Name = "pnl_left_buttons"
        Me.pnl_left_buttons.RowCount = 1
        Me.pnl_left_buttons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_left_buttons.Size = New System.Drawing.Size(349, 25)
        Me.pnl_left_buttons.TabIndex = 4
        '
        'lbl
        '
        Me.lbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl.AutoSize = True
        Me.lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl.Location = New System.Drawing.Point(302, 3)
        Me.lbl.Margin = New System.Windows.Forms.Padding(12, 3, 3, 0)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(43, 22)
        Me.lbl.TabIndex = 2
        Me.lbl.Text = "           " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           "
        Me.lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tool_li
        '
        Me.tool_li.BackColor = System.Drawing.SystemColors.Control
        Me.tool_li.CanOverflow = False
        Me.tool_li.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tool_li.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tool_li.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_reload_att, Me.btn_compare, Me.btn_add_attribute_li, Me.btn_add_member_li, Me.btn_att_remove_li, Me.btn_filled, Me.btn_friendly, Me.btn_novdns, Me.btn_hex, Me.btn_multi, Me.btn_filter_l, Me.btn_only_values})
        Me.tool_li.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.tool_li.Location = New System.Drawing.Point(8, 0)
        Me.tool_li.Margin = New System.Windows.Forms.Padding(8, 0, 3, 0)
        Me.tool_li.Name = "tool_li"
        Me.tool_li.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tool_li.Size = New System.Drawing.Size(279, 25)
        Me.tool_li.TabIndex = 0
        '
        'btn_reload_att
        '
        Me.btn_reload_att.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_reload_att.Image = My.Resources.Resources.Cmd_Repeat
        Me.btn_reload_att.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_reload_att.Name = "btn_reload_att"
        Me.btn_reload_att.Size = New System.Drawing.Size(23, 22)
        Me.btn_reload_att.Text = "Reload attribute info"
        '
        'btn_compare
        '
        Me.btn_compare.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_compare.Image = My.Resources.Resources.Cmd_Compare
        Me.btn_compare.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_compare.Name = "btn_compare"
        Me.btn_compare.Size = New System.Drawing.Size(23, 22)
        Me.btn_compare.Text = "Compare this object with another"
        '
        'btn_add_attribute_li
        '
        Me.btn_add_attribute_li.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_add_attribute_li.Image = My.Resources.Resources.Cmd_Add_Dark
        Me.btn_add_attribute_li.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_add_attribute_li.Name = "btn_add_attribute_li"
        Me.btn_add_attribute_li.Size = New System.Drawing.Size(23, 22)
        Me.btn_add_attribute_li.Text = "Add new attribute"
        '
        'btn_add_member_li
        '
        Me.btn_add_member_li.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_add_member_li.Image = My.Resources.Resources.Cmd_Add_Multi
        Me.btn_add_member_li.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_add_member_li.Name = "btn_add_member_li"
        Me.btn_add_member_li.Size = New System.Drawing.Size(23, 22)
        Me.btn_add_member_li.Text = "Add attribute element to array"
        '
        'btn_att_remove_li
        '
        Me.btn_att_remove_li.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_remove_li.Image = My.Resources.Resources.Cmd_Delete_Dark
        Me.btn_att_remove_li.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_remove_li.Name = "btn_att_remove_li"
        Me.btn_att_remove_li.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_remove_li.Text = "Remove Attribute"
        '
        'btn_filled
        '
        Me.btn_filled.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_filled.Image = My.Resources.Resources.Cmd_Filled
        Me.btn_filled.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_filled.Name = "btn_filled"
        Me.btn_filled.Size = New System.Drawing.Size(23, 22)
        Me.btn_filled.Text = "Show only Attributes that have values"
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
        'btn_only_values
        '
        Me.btn_only_values.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_only_values.Image = CType(resources.GetObject("btn_only_values.Image"), System.Drawing.Image)
        Me.btn_only_values.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_only_values.Name = "btn_only_values"
        Me.btn_only_values.Size = New System.Drawing.Size(23, 22)
        Me.btn_only_values.Text = "Show only attribute names and values"
        '
        'pnl_right
        '
        Me.pnl_right.ColumnCount = 1
        Me.pnl_right.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_right.Controls.Add(Me.tool_re, 0, 1)
        Me.pnl_right.Controls.Add(Me.pnl_right_header, 0, 0)
        Me.pnl_right.Controls.Add(Me.attRe, 0, 2)
        Me.pnl_right.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_right.Location = New System.Drawing.Point(0, 0)
        Me.pnl_right.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_right.Name = "pnl_right"
        Me.pnl_right.RowCount = 3
        Me.pnl_right.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnl_right.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnl_right.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_right.Size = New System.Drawing.Size(333, 382)
        Me.pnl_right.TabIndex = 5
        '
        'tool_re
        '
        Me.tool_re.BackColor = System.Drawing.SystemColors.Control
        Me.tool_re.CanOverflow = False
        Me.tool_re.Dock = System.Windows.Forms.DockStyle.None
        Me.tool_re.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tool_re.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_add_attribute_re, Me.btn_add_member_re, Me.btn_att_remove_re, Me.btn_filter_r})
        Me.tool_re.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.tool_re.Location = New System.Drawing.Point(8, 30)
        Me.tool_re.Margin = New System.Windows.Forms.Padding(8, 0, 3, 0)
        Me.tool_re.Name = "tool_re"
        Me.tool_re.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tool_re.Size = New System.Drawing.Size(95, 25)
        Me.tool_re.TabIndex = 5
        '
        'btn_add_attribute_re
        '
        Me.btn_add_attribute_re.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_add_attribute_re.Image = My.Resources.Resources.Cmd_Add_Dark
        Me.btn_add_attribute_re.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_add_attribute_re.Name = "btn_add_attribute_re"
        Me.btn_add_attribute_re.Size = New System.Drawing.Size(23, 22)
        Me.btn_add_attribute_re.Text = "Add new attribute"
        '
        'btn_add_member_re
        '
        Me.btn_add_member_re.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_add_member_re.Image = My.Resources.Resources.Cmd_Add_Multi
        Me.btn_add_member_re.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_add_member_re.Name = "btn_add_member_re"
        Me.btn_add_member_re.Size = New System.Drawing.Size(23, 22)
        Me.btn_add_member_re.Text = "Add attribute element to array"
        '
        'btn_att_remove_re
        '
        Me.btn_att_remove_re.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_att_remove_re.Image = My.Resources.Resources.Cmd_Delete_Dark
        Me.btn_att_remove_re.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_att_remove_re.Name = "btn_att_remove_re"
        Me.btn_att_remove_re.Size = New System.Drawing.Size(23, 22)
        Me.btn_att_remove_re.Text = "Remove Attribute"
        '
        'btn_filter_r
        '
        Me.btn_filter_r.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_filter_r.Image = CType(resources.GetObject("btn_filter_r.Image"), System.Drawing.Image)
        Me.btn_filter_r.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_filter_r.Name = "btn_filter_r"
        Me.btn_filter_r.Size = New System.Drawing.Size(23, 22)
        Me.btn_filter_r.Text = "Set attribute filter"
        '
        'pnl_right_header
        '
        Me.pnl_right_header.ColumnCount = 3
        Me.pnl_right_header.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnl_right_header.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_right_header.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.pnl_right_header.Controls.Add(Me.lbl_right, 1, 0)
        Me.pnl_right_header.Controls.Add(Me.btn_choose_right, 0, 0)
        Me.pnl_right_header.Controls.Add(Me.pic_right, 2, 0)
        Me.pnl_right_header.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_right_header.Location = New System.Drawing.Point(0, 0)
        Me.pnl_right_header.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_right_header.Name = "pnl_right_header"
        Me.pnl_right_header.RowCount = 1
        Me.pnl_right_header.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_right_header.Size = New System.Drawing.Size(333, 30)
        Me.pnl_right_header.TabIndex = 6
        '
        'lbl_right
        '
        Me.lbl_right.AutoSize = True
        Me.lbl_right.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_right.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_right.Location = New System.Drawing.Point(64, 3)
        Me.lbl_right.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_right.Name = "lbl_right"
        Me.lbl_right.Size = New System.Drawing.Size(250, 27)
        Me.lbl_right.TabIndex = 4
        Me.lbl_right.Text = "           " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           "
        Me.lbl_right.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_choose_right
        '
        Me.btn_choose_right.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_choose_right.Location = New System.Drawing.Point(8, 4)
        Me.btn_choose_right.Margin = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.btn_choose_right.Name = "btn_choose_right"
        Me.btn_choose_right.Size = New System.Drawing.Size(50, 23)
        Me.btn_choose_right.TabIndex = 4
        Me.btn_choose_right.Text = "Select"
        Me.btn_choose_right.UseVisualStyleBackColor = True
        '
        'pic_right
        '
        Me.pic_right.Location = New System.Drawing.Point(317, 4)
        Me.pic_right.Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.pic_right.Name = "pic_right"
        Me.pic_right.Size = New System.Drawing.Size(16, 26)
        Me.pic_right.TabIndex = 5
        Me.pic_right.TabStop = False
        '
        'attRe
        '
        Me.attRe.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.column_cmp_attr, Me.column_cmp_value, Me.column_cmp_size})
        Me.attRe.ContextMenuStrip = Me.ctx_att
        Me.attRe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.attRe.FullRowSelect = True
        Me.attRe.HideSelection = False
        Me.attRe.Location = New System.Drawing.Point(3, 58)
        Me.attRe.Name = "attRe"
        Me.attRe.Size = New System.Drawing.Size(327, 321)
        Me.attRe.SmallImageList = Me.img_att
        Me.attRe.TabIndex = 2
        Me.attRe.UseCompatibleStateImageBehavior = False
        Me.attRe.View = System.Windows.Forms.View.Details
        '
        'column_cmp_attr
        '
        Me.column_cmp_attr.Text = "Attribute"
        Me.column_cmp_attr.Width = 87
        '
        'column_cmp_value
        '
        Me.column_cmp_value.Text = "Value"
        Me.column_cmp_value.Width = 104
        '
        'column_cmp_size
        '
        Me.column_cmp_size.Text = "Size"
        Me.column_cmp_size.Width = 44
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
        Me.txt_edit.Location = New System.Drawing.Point(318, 98)
        Me.txt_edit.Name = "txt_edit"
        Me.txt_edit.Size = New System.Drawing.Size(100, 20)
        Me.txt_edit.TabIndex = 1
        Me.txt_edit.Text = "Edit Box"
        Me.txt_edit.Visible = False
        '
        'timer_redraw_ascii
        '
        Me.timer_redraw_ascii.Interval = 300
        '
        'timer_ro_buttons
        '
        Me.timer_ro_buttons.Interval = 1000
        '
        'txtatt
        '
        Me.txtatt.Location = New System.Drawing.Point(319, 130)
        Me.txtatt.Name = "txtatt"
        Me.txtatt.Size = New System.Drawing.Size(99, 55)
        Me.txtatt.TabIndex = 2
        Me.txtatt.Text = ""
        Me.txtatt.Visible = False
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
        'lexatt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(718, 418)
        Me.Controls.Add(Me.txtatt)
        Me.Controls.Add(Me.txt_edit)
        Me.Controls.Add(Me.pnl_main)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(300, 170)
        Me.Name = "lexatt"
        Me.Text = "Object Attributes"
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_bottom.ResumeLayout(False)
        Me.pnl_bottom.PerformLayout()
        Me.stp_bottom.ResumeLayout(False)
        Me.stp_bottom.PerformLayout()
        Me.pnl_split.Panel1.ResumeLayout(False)
        Me.pnl_split.Panel2.ResumeLayout(False)
        Me.pnl_split.ResumeLayout(False)
        Me.pnl_left.ResumeLayout(False)
        Me.ctx_att.ResumeLayout(False)
        Me.pnl_left_header.ResumeLayout(False)
        Me.pnl_left_header.PerformLayout()
        CType(Me.pic_left, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_left_buttons.ResumeLayout(False)
        Me.pnl_left_buttons.PerformLayout()
        Me.tool_li.ResumeLayout(False)
        Me.tool_li.PerformLayout()
        Me.pnl_right.ResumeLayout(False)
        Me.pnl_right.PerformLayout()
        Me.tool_re.ResumeLayout(False)
        Me.tool_re.PerformLayout()
        Me.pnl_right_header.ResumeLayout(False)
        Me.pnl_right_header.PerformLayout()
        CType(Me.pic_right, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
