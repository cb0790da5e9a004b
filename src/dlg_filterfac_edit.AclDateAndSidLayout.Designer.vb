Partial Class dlg_filterfac_edit
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur wird vom Windows Form-Designer benötigt.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_filterfac_edit))
        '
        'cmb_nov_acl_wk
        '
        Me.cmb_nov_acl_wk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_nov_acl_wk.FormattingEnabled = True
        Me.cmb_nov_acl_wk.Items.AddRange(New Object() {"[Root]", "[Public]", "[Creator]", "[Self]", "[Inheritance Mask]"})
        Me.cmb_nov_acl_wk.Location = New System.Drawing.Point(3, 3)
        Me.cmb_nov_acl_wk.Name = "cmb_nov_acl_wk"
        Me.cmb_nov_acl_wk.Size = New System.Drawing.Size(165, 21)
        Me.cmb_nov_acl_wk.TabIndex = 0
        '
        'lbl_nov_acl_trustee
        '
        Me.lbl_nov_acl_trustee.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_nov_acl_trustee.AutoSize = True
        Me.lbl_nov_acl_trustee.Location = New System.Drawing.Point(16, 6)
        Me.lbl_nov_acl_trustee.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lbl_nov_acl_trustee.Name = "lbl_nov_acl_trustee"
        Me.lbl_nov_acl_trustee.Size = New System.Drawing.Size(43, 13)
        Me.lbl_nov_acl_trustee.TabIndex = 2
        Me.lbl_nov_acl_trustee.Text = "Trustee"
        '
        'txt_nov_acl_trustee
        '
        Me.txt_nov_acl_trustee.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_nov_acl_trustee.Location = New System.Drawing.Point(65, 3)
        Me.txt_nov_acl_trustee.Multiline = True
        Me.txt_nov_acl_trustee.Name = "txt_nov_acl_trustee"
        Me.txt_nov_acl_trustee.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_nov_acl_trustee.Size = New System.Drawing.Size(246, 76)
        Me.txt_nov_acl_trustee.TabIndex = 0
        '
        'lbl_nov_acl_scope
        '
        Me.lbl_nov_acl_scope.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_nov_acl_scope.AutoSize = True
        Me.lbl_nov_acl_scope.Location = New System.Drawing.Point(3, 204)
        Me.lbl_nov_acl_scope.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.lbl_nov_acl_scope.Name = "lbl_nov_acl_scope"
        Me.lbl_nov_acl_scope.Size = New System.Drawing.Size(56, 13)
        Me.lbl_nov_acl_scope.TabIndex = 5
        Me.lbl_nov_acl_scope.Text = "Inheritable"
        '
        'lbl_nov_acl_attr
        '
        Me.lbl_nov_acl_attr.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_nov_acl_attr.AutoSize = True
        Me.lbl_nov_acl_attr.Location = New System.Drawing.Point(13, 128)
        Me.lbl_nov_acl_attr.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_nov_acl_attr.Name = "lbl_nov_acl_attr"
        Me.lbl_nov_acl_attr.Size = New System.Drawing.Size(46, 13)
        Me.lbl_nov_acl_attr.TabIndex = 3
        Me.lbl_nov_acl_attr.Text = "Attribute"
        '
        'lbl_nov_acl_priv
        '
        Me.lbl_nov_acl_priv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_nov_acl_priv.AutoSize = True
        Me.lbl_nov_acl_priv.Location = New System.Drawing.Point(7, 151)
        Me.lbl_nov_acl_priv.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_nov_acl_priv.Name = "lbl_nov_acl_priv"
        Me.lbl_nov_acl_priv.Size = New System.Drawing.Size(52, 13)
        Me.lbl_nov_acl_priv.TabIndex = 4
        Me.lbl_nov_acl_priv.Text = "Privileges"
        '
        'chk_nov_acl_scope
        '
        Me.chk_nov_acl_scope.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chk_nov_acl_scope.AutoSize = True
        Me.chk_nov_acl_scope.Location = New System.Drawing.Point(71, 204)
        Me.chk_nov_acl_scope.Margin = New System.Windows.Forms.Padding(9, 3, 3, 3)
        Me.chk_nov_acl_scope.Name = "chk_nov_acl_scope"
        Me.chk_nov_acl_scope.Size = New System.Drawing.Size(15, 14)
        Me.chk_nov_acl_scope.TabIndex = 4
        Me.chk_nov_acl_scope.UseVisualStyleBackColor = True
        '
        'pnl_po
        '
        Me.pnl_po.Controls.Add(Me.chk_po_i)
        Me.pnl_po.Controls.Add(Me.chk_po_c)
        Me.pnl_po.Controls.Add(Me.chk_po_b)
        Me.pnl_po.Controls.Add(Me.chk_po_d)
        Me.pnl_po.Controls.Add(Me.chk_po_s)
        Me.pnl_po.Controls.Add(Me.chk_po_r)
        Me.pnl_po.Location = New System.Drawing.Point(25, 212)
        Me.pnl_po.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_po.Name = "pnl_po"
        Me.pnl_po.Size = New System.Drawing.Size(252, 50)
        Me.pnl_po.TabIndex = 3
        Me.pnl_po.Visible = False
        '
        'chk_po_i
        '
        Me.chk_po_i.AutoSize = True
        Me.chk_po_i.Location = New System.Drawing.Point(170, 28)
        Me.chk_po_i.Name = "chk_po_i"
        Me.chk_po_i.Size = New System.Drawing.Size(75, 17)
        Me.chk_po_i.TabIndex = 5
        Me.chk_po_i.Text = "InheritCTL"
        Me.chk_po_i.UseVisualStyleBackColor = True
        '
        'chk_po_c
        '
        Me.chk_po_c.AutoSize = True
        Me.chk_po_c.Location = New System.Drawing.Point(9, 28)
        Me.chk_po_c.Name = "chk_po_c"
        Me.chk_po_c.Size = New System.Drawing.Size(57, 17)
        Me.chk_po_c.TabIndex = 3
        Me.chk_po_c.Text = "Create"
        Me.chk_po_c.UseVisualStyleBackColor = True
        '
        'chk_po_b
        '
        Me.chk_po_b.AutoSize = True
        Me.chk_po_b.Location = New System.Drawing.Point(9, 5)
        Me.chk_po_b.Name = "chk_po_b"
        Me.chk_po_b.Size = New System.Drawing.Size(61, 17)
        Me.chk_po_b.TabIndex = 0
        Me.chk_po_b.Text = "Browse"
        Me.chk_po_b.UseVisualStyleBackColor = True
        '
        'chk_po_d
        '
        Me.chk_po_d.AutoSize = True
        Me.chk_po_d.Location = New System.Drawing.Point(87, 28)
        Me.chk_po_d.Name = "chk_po_d"
        Me.chk_po_d.Size = New System.Drawing.Size(57, 17)
        Me.chk_po_d.TabIndex = 4
        Me.chk_po_d.Text = "Delete"
        Me.chk_po_d.UseVisualStyleBackColor = True
        '
        'chk_po_s
        '
        Me.chk_po_s.AutoSize = True
        Me.chk_po_s.Location = New System.Drawing.Point(170, 5)
        Me.chk_po_s.Name = "chk_po_s"
        Me.chk_po_s.Size = New System.Drawing.Size(54, 17)
        Me.chk_po_s.TabIndex = 2
        Me.chk_po_s.Text = "Super"
        Me.chk_po_s.UseVisualStyleBackColor = True
        '
        'chk_po_r
        '
        Me.chk_po_r.AutoSize = True
        Me.chk_po_r.Location = New System.Drawing.Point(87, 5)
        Me.chk_po_r.Name = "chk_po_r"
        Me.chk_po_r.Size = New System.Drawing.Size(66, 17)
        Me.chk_po_r.TabIndex = 1
        Me.chk_po_r.Text = "Rename"
        Me.chk_po_r.UseVisualStyleBackColor = True
        '
        'pnl_pa
        '
        Me.pnl_pa.Controls.Add(Me.chk_pa_i)
        Me.pnl_pa.Controls.Add(Me.chk_pa_r)
        Me.pnl_pa.Controls.Add(Me.chk_pa_s)
        Me.pnl_pa.Controls.Add(Me.chk_pa_c)
        Me.pnl_pa.Controls.Add(Me.chk_pa_a)
        Me.pnl_pa.Controls.Add(Me.chk_pa_w)
        Me.pnl_pa.Location = New System.Drawing.Point(24, 270)
        Me.pnl_pa.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_pa.Name = "pnl_pa"
        Me.pnl_pa.Size = New System.Drawing.Size(252, 50)
        Me.pnl_pa.TabIndex = 3
        Me.pnl_pa.Visible = False
        '
        'chk_pa_i
        '
        Me.chk_pa_i.AutoSize = True
        Me.chk_pa_i.Location = New System.Drawing.Point(171, 28)
        Me.chk_pa_i.Name = "chk_pa_i"
        Me.chk_pa_i.Size = New System.Drawing.Size(75, 17)
        Me.chk_pa_i.TabIndex = 5
        Me.chk_pa_i.Text = "InheritCTL"
        Me.chk_pa_i.UseVisualStyleBackColor = True
        '
        'chk_pa_r
        '
        Me.chk_pa_r.AutoSize = True
        Me.chk_pa_r.Location = New System.Drawing.Point(9, 5)
        Me.chk_pa_r.Name = "chk_pa_r"
        Me.chk_pa_r.Size = New System.Drawing.Size(52, 17)
        Me.chk_pa_r.TabIndex = 0
        Me.chk_pa_r.Text = "Read"
        Me.chk_pa_r.UseVisualStyleBackColor = True
        '
        'chk_pa_s
        '
        Me.chk_pa_s.AutoSize = True
        Me.chk_pa_s.Location = New System.Drawing.Point(171, 5)
        Me.chk_pa_s.Name = "chk_pa_s"
        Me.chk_pa_s.Size = New System.Drawing.Size(54, 17)
        Me.chk_pa_s.TabIndex = 2
        Me.chk_pa_s.Text = "Super"
        Me.chk_pa_s.UseVisualStyleBackColor = True
        '
        'chk_pa_c
        '
        Me.chk_pa_c.AutoSize = True
        Me.chk_pa_c.Location = New System.Drawing.Point(87, 5)
        Me.chk_pa_c.Name = "chk_pa_c"
        Me.chk_pa_c.Size = New System.Drawing.Size(68, 17)
        Me.chk_pa_c.TabIndex = 1
        Me.chk_pa_c.Text = "Compare"
        Me.chk_pa_c.UseVisualStyleBackColor = True
        '
        'chk_pa_a
        '
        Me.chk_pa_a.AutoSize = True
        Me.chk_pa_a.Location = New System.Drawing.Point(87, 28)
        Me.chk_pa_a.Name = "chk_pa_a"
        Me.chk_pa_a.Size = New System.Drawing.Size(63, 17)
        Me.chk_pa_a.TabIndex = 4
        Me.chk_pa_a.Text = "AddSelf"
        Me.chk_pa_a.UseVisualStyleBackColor = True
        '
        'chk_pa_w
        '
        Me.chk_pa_w.AutoSize = True
        Me.chk_pa_w.Location = New System.Drawing.Point(9, 28)
        Me.chk_pa_w.Name = "chk_pa_w"
        Me.chk_pa_w.Size = New System.Drawing.Size(51, 17)
        Me.chk_pa_w.TabIndex = 3
        Me.chk_pa_w.Text = "Write"
        Me.chk_pa_w.UseVisualStyleBackColor = True
        '
        'btn_op
        '
        Me.btn_op.Location = New System.Drawing.Point(3, 18)
        Me.btn_op.Name = "btn_op"
        Me.btn_op.Size = New System.Drawing.Size(29, 21)
        Me.btn_op.TabIndex = 0
        Me.btn_op.Text = "Op"
        Me.btn_op.UseVisualStyleBackColor = True
        '
        'btn_browse
        '
        Me.btn_browse.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_browse.Location = New System.Drawing.Point(207, 5)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(75, 23)
        Me.btn_browse.TabIndex = 0
        Me.btn_browse.Text = "Browse"
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'editDN
        '
        Me.editDN.Controls.Add(Me.btn_browse)
        Me.editDN.Location = New System.Drawing.Point(24, 125)
        Me.editDN.Margin = New System.Windows.Forms.Padding(0)
        Me.editDN.Name = "editDN"
        Me.editDN.Size = New System.Drawing.Size(285, 32)
        Me.editDN.TabIndex = 16
        Me.editDN.Visible = False
        '
        'ctx_operator
        '
        Me.ctx_operator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_op_eq, Me.btn_op_neq, Me.btn_op_less, Me.btn_op_lesseq, Me.btn_op_gt, Me.btn_op_gteq, Me.btn_op_approx, Me.btn_op_exists, Me.btn_op_notexists})
        Me.ctx_operator.Name = "ctx_settings"
        Me.ctx_operator.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ctx_operator.ShowImageMargin = False
        Me.ctx_operator.Size = New System.Drawing.Size(141, 211)
        '
        'btn_op_eq
        '
        Me.btn_op_eq.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_op_eq.Image = CType(resources.GetObject("btn_op_eq.Image"), System.Drawing.Image)
        Me.btn_op_eq.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_op_eq.Name = "btn_op_eq"
        Me.btn_op_eq.Size = New System.Drawing.Size(101, 20)
        Me.btn_op_eq.Text = "equal                "
        Me.btn_op_eq.Visible = False
        '
        'btn_op_neq
        '
        Me.btn_op_neq.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_op_neq.Image = My.Resources.Resources.Cmd_Op_NotEq
        Me.btn_op_neq.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_op_neq.Name = "btn_op_neq"
        Me.btn_op_neq.Size = New System.Drawing.Size(102, 20)
        Me.btn_op_neq.Text = "not equal          "
        Me.btn_op_neq.Visible = False
        '
        'btn_op_less
        '
        Me.btn_op_less.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_op_less.Image = CType(resources.GetObject("btn_op_less.Image"), System.Drawing.Image)
        Me.btn_op_less.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_op_less.Name = "btn_op_less"
        Me.btn_op_less.Size = New System.Drawing.Size(102, 20)
        Me.btn_op_less.Text = "less                   "
        Me.btn_op_less.Visible = False
        '
        'btn_op_lesseq
        '
        Me.btn_op_lesseq.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_op_lesseq.Image = My.Resources.Resources.Cmd_Op_LeEq
        Me.btn_op_lesseq.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_op_lesseq.Name = "btn_op_lesseq"
        Me.btn_op_lesseq.Size = New System.Drawing.Size(102, 20)
        Me.btn_op_lesseq.Text = "less or equal     "
        Me.btn_op_lesseq.Visible = False
        '
        'btn_op_gt
        '
        Me.btn_op_gt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_op_gt.Image = CType(resources.GetObject("btn_op_gt.Image"), System.Drawing.Image)
        Me.btn_op_gt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_op_gt.Name = "btn_op_gt"
        Me.btn_op_gt.Size = New System.Drawing.Size(102, 20)
        Me.btn_op_gt.Text = "greater             "
        Me.btn_op_gt.Visible = False
        '
        'btn_op_gteq
        '
        Me.btn_op_gteq.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_op_gteq.Image = My.Resources.Resources.Cmd_Op_GtEq
        Me.btn_op_gteq.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_op_gteq.Name = "btn_op_gteq"
        Me.btn_op_gteq.Size = New System.Drawing.Size(105, 20)
        Me.btn_op_gteq.Text = "greater or equal"
        Me.btn_op_gteq.Visible = False
        '
        'btn_op_approx
        '
        Me.btn_op_approx.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_op_approx.Image = My.Resources.Resources.Cmd_Op_Approx
        Me.btn_op_approx.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_op_approx.Name = "btn_op_approx"
        Me.btn_op_approx.Size = New System.Drawing.Size(104, 20)
        Me.btn_op_approx.Text = "approximity       "
        Me.btn_op_approx.ToolTipText = "=   equal"
        Me.btn_op_approx.Visible = False
        '
        'btn_op_exists
        '
        Me.btn_op_exists.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_op_exists.Image = My.Resources.Resources.Cmd_Op_Exists
        Me.btn_op_exists.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_op_exists.Name = "btn_op_exists"
        Me.btn_op_exists.Size = New System.Drawing.Size(103, 20)
        Me.btn_op_exists.Text = "exists                "
        Me.btn_op_exists.Visible = False
        '
        'btn_op_notexists
        '
        Me.btn_op_notexists.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_op_notexists.Image = My.Resources.Resources.Cmd_Op_NotExists
        Me.btn_op_notexists.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_op_notexists.Name = "btn_op_notexists"
        Me.btn_op_notexists.Size = New System.Drawing.Size(104, 20)
        Me.btn_op_notexists.Text = "doesnt exist      "
        Me.btn_op_notexists.Visible = False
        '
        'editMSDNWith
        '
        Me.editMSDNWith.ColumnCount = 2
        Me.editMSDNWith.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.editMSDNWith.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.editMSDNWith.Controls.Add(Me.btn_msdnwith_browse, 1, 2)
        Me.editMSDNWith.Controls.Add(Me.lbl_msdnwith_dn, 0, 1)
        Me.editMSDNWith.Controls.Add(Me.txt_msdnwith_dn, 1, 1)
        Me.editMSDNWith.Controls.Add(Me.lbl_msdnwith_with, 0, 0)
        Me.editMSDNWith.Controls.Add(Me.txt_msdnwith_with, 1, 0)
        Me.editMSDNWith.Location = New System.Drawing.Point(884, 79)
        Me.editMSDNWith.Name = "editMSDNWith"
        Me.editMSDNWith.RowCount = 3
        Me.editMSDNWith.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.editMSDNWith.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.editMSDNWith.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.editMSDNWith.Size = New System.Drawing.Size(285, 99)
        Me.editMSDNWith.TabIndex = 5
        Me.editMSDNWith.Visible = False
        '
        'btn_msdnwith_browse
        '
        Me.btn_msdnwith_browse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_msdnwith_browse.Location = New System.Drawing.Point(207, 73)
        Me.btn_msdnwith_browse.Name = "btn_msdnwith_browse"
        Me.btn_msdnwith_browse.Size = New System.Drawing.Size(75, 23)
        Me.btn_msdnwith_browse.TabIndex = 2
        Me.btn_msdnwith_browse.Text = "Browse"
        Me.btn_msdnwith_browse.UseVisualStyleBackColor = True
        '
        'lbl_msdnwith_dn
        '
        Me.lbl_msdnwith_dn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_msdnwith_dn.AutoSize = True
        Me.lbl_msdnwith_dn.Location = New System.Drawing.Point(8, 41)
        Me.lbl_msdnwith_dn.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lbl_msdnwith_dn.Name = "lbl_msdnwith_dn"
        Me.lbl_msdnwith_dn.Size = New System.Drawing.Size(38, 13)
        Me.lbl_msdnwith_dn.TabIndex = 4
        Me.lbl_msdnwith_dn.Text = "Object"
        '
        'txt_msdnwith_dn
        '
        Me.txt_msdnwith_dn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_msdnwith_dn.Location = New System.Drawing.Point(52, 38)
        Me.txt_msdnwith_dn.Multiline = True
        Me.txt_msdnwith_dn.Name = "txt_msdnwith_dn"
        Me.txt_msdnwith_dn.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_msdnwith_dn.Size = New System.Drawing.Size(230, 29)
        Me.txt_msdnwith_dn.TabIndex = 1
        '
        'lbl_msdnwith_with
        '
        Me.lbl_msdnwith_with.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_msdnwith_with.AutoSize = True
        Me.lbl_msdnwith_with.Location = New System.Drawing.Point(16, 6)
        Me.lbl_msdnwith_with.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lbl_msdnwith_with.Name = "lbl_msdnwith_with"
        Me.lbl_msdnwith_with.Size = New System.Drawing.Size(30, 13)
        Me.lbl_msdnwith_with.TabIndex = 3
        Me.lbl_msdnwith_with.Text = "Data"
        '
        'txt_msdnwith_with
        '
        Me.txt_msdnwith_with.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_msdnwith_with.Location = New System.Drawing.Point(52, 3)
        Me.txt_msdnwith_with.Multiline = True
        Me.txt_msdnwith_with.Name = "txt_msdnwith_with"
        Me.txt_msdnwith_with.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_msdnwith_with.Size = New System.Drawing.Size(230, 29)
        Me.txt_msdnwith_with.TabIndex = 0
        '
        'editMSDateInterval
        '
        Me.editMSDateInterval.Controls.Add(Me.cmb_msdatetime)
        Me.editMSDateInterval.Controls.Add(Me.pnl_MSDateInterval)
        Me.editMSDateInterval.Controls.Add(Me.btn_msdatetime_now)
        Me.editMSDateInterval.Controls.Add(Me.lbl_msdate_header2)
        Me.editMSDateInterval.Controls.Add(Me.msdatetime_time)
        Me.editMSDateInterval.Controls.Add(Me.lbl_msdate_header1)
        Me.editMSDateInterval.Controls.Add(Me.btn_msdatetime_never)
        Me.editMSDateInterval.Controls.Add(Me.btn_msdatetime_null)
        Me.editMSDateInterval.Controls.Add(Me.msdatetime_date)
        Me.editMSDateInterval.Location = New System.Drawing.Point(903, 93)
        Me.editMSDateInterval.Name = "editMSDateInterval"
        Me.editMSDateInterval.Size = New System.Drawing.Size(295, 132)
        Me.editMSDateInterval.TabIndex = 6
        Me.editMSDateInterval.Visible = False
        '
        'cmb_msdatetime
        '
        Me.cmb_msdatetime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_msdatetime.DropDownWidth = 130
        Me.cmb_msdatetime.FormattingEnabled = True
        Me.cmb_msdatetime.Items.AddRange(New Object() {"Yesterday midnight", "Today midnight", "--------------------", "1 hour before", "1 day before", "1 week before", "1 month before", "3 months before", "6 months before", "1 year before", "--------------------", "1 hour ahead", "1 day ahead", "1 week ahead", "1 month ahead", "3 months ahead", "6 months ahead", "1 year ahead"})
        Me.cmb_msdatetime.Location = New System.Drawing.Point(176, 39)
        Me.cmb_msdatetime.Name = "cmb_msdatetime"
        Me.cmb_msdatetime.Size = New System.Drawing.Size(96, 21)
        Me.cmb_msdatetime.TabIndex = 20
        '
        'pnl_MSDateInterval
        '
        Me.pnl_MSDateInterval.Controls.Add(Me.lbl_MSDateInterval)
        Me.pnl_MSDateInterval.Location = New System.Drawing.Point(72, 67)
        Me.pnl_MSDateInterval.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_MSDateInterval.Name = "pnl_MSDateInterval"
        Me.pnl_MSDateInterval.Size = New System.Drawing.Size(213, 62)
        Me.pnl_MSDateInterval.TabIndex = 18
        '
        'lbl_MSDateInterval
        '
        Me.lbl_MSDateInterval.Location = New System.Drawing.Point(12, 14)
        Me.lbl_MSDateInterval.Name = "lbl_MSDateInterval"
        Me.lbl_MSDateInterval.Size = New System.Drawing.Size(183, 29)
        Me.lbl_MSDateInterval.TabIndex = 0
        Me.lbl_MSDateInterval.Text = "The current time interval value is out of range and cannot be shown here."
        '
        'btn_msdatetime_now
        '
        Me.btn_msdatetime_now.Location = New System.Drawing.Point(176, 8)
        Me.btn_msdatetime_now.Name = "btn_msdatetime_now"
        Me.btn_msdatetime_now.Size = New System.Drawing.Size(96, 23)
        Me.btn_msdatetime_now.TabIndex = 19
        Me.btn_msdatetime_now.Text = "Set to ""Now"""
        Me.btn_msdatetime_now.UseVisualStyleBackColor = True
        '
        'lbl_msdate_header2
        '
        Me.lbl_msdate_header2.AutoSize = True
        Me.lbl_msdate_header2.Location = New System.Drawing.Point(8, 102)
        Me.lbl_msdate_header2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_msdate_header2.Name = "lbl_msdate_header2"
        Me.lbl_msdate_header2.Size = New System.Drawing.Size(62, 13)
        Me.lbl_msdate_header2.TabIndex = 3
        Me.lbl_msdate_header2.Text = "Time value:"
        '
        'msdatetime_time
        '
        Me.msdatetime_time.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.msdatetime_time.Location = New System.Drawing.Point(74, 98)
        Me.msdatetime_time.Name = "msdatetime_time"
        Me.msdatetime_time.ShowUpDown = True
        Me.msdatetime_time.Size = New System.Drawing.Size(198, 20)
        Me.msdatetime_time.TabIndex = 1
        '
        'lbl_msdate_header1
        '
        Me.lbl_msdate_header1.AutoSize = True
        Me.lbl_msdate_header1.Location = New System.Drawing.Point(8, 75)
        Me.lbl_msdate_header1.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lbl_msdate_header1.Name = "lbl_msdate_header1"
        Me.lbl_msdate_header1.Size = New System.Drawing.Size(62, 13)
        Me.lbl_msdate_header1.TabIndex = 2
        Me.lbl_msdate_header1.Text = "Date value:"
        '
        'btn_msdatetime_never
        '
        Me.btn_msdatetime_never.Location = New System.Drawing.Point(74, 8)
        Me.btn_msdatetime_never.Name = "btn_msdatetime_never"
        Me.btn_msdatetime_never.Size = New System.Drawing.Size(96, 23)
        Me.btn_msdatetime_never.TabIndex = 18
        Me.btn_msdatetime_never.Text = "Set to ""Never"""
        Me.btn_msdatetime_never.UseVisualStyleBackColor = True
        '
        'btn_msdatetime_null
        '
        Me.btn_msdatetime_null.Location = New System.Drawing.Point(74, 37)
        Me.btn_msdatetime_null.Name = "btn_msdatetime_null"
        Me.btn_msdatetime_null.Size = New System.Drawing.Size(96, 23)
        Me.btn_msdatetime_null.TabIndex = 19
        Me.btn_msdatetime_null.Text = "Set to ""No Date"""
        Me.btn_msdatetime_null.UseVisualStyleBackColor = True
        '
        'msdatetime_date
        '
        Me.msdatetime_date.Location = New System.Drawing.Point(74, 72)
        Me.msdatetime_date.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.msdatetime_date.Name = "msdatetime_date"
        Me.msdatetime_date.Size = New System.Drawing.Size(198, 20)
        Me.msdatetime_date.TabIndex = 0
        '
        'editGUID
        '
        Me.editGUID.Controls.Add(Me.btn_guid_br)
        Me.editGUID.Controls.Add(Me.lbl_guid1)
        Me.editGUID.Controls.Add(Me.txt_guid)
        Me.editGUID.Location = New System.Drawing.Point(813, 12)
        Me.editGUID.Name = "editGUID"
        Me.editGUID.Size = New System.Drawing.Size(370, 68)
        Me.editGUID.TabIndex = 48
        Me.editGUID.Visible = False
        '
        'btn_guid_br
        '
        Me.btn_guid_br.Location = New System.Drawing.Point(285, 35)
        Me.btn_guid_br.Name = "btn_guid_br"
        Me.btn_guid_br.Size = New System.Drawing.Size(75, 23)
        Me.btn_guid_br.TabIndex = 26
        Me.btn_guid_br.Text = "Browse"
        Me.btn_guid_br.UseVisualStyleBackColor = True
        '
        'lbl_guid1
        '
        Me.lbl_guid1.AutoSize = True
        Me.lbl_guid1.Location = New System.Drawing.Point(1, 13)
        Me.lbl_guid1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_guid1.Name = "lbl_guid1"
        Me.lbl_guid1.Size = New System.Drawing.Size(37, 13)
        Me.lbl_guid1.TabIndex = 0
        Me.lbl_guid1.Text = "GUID:"
        '
        'txt_guid
        '
        Me.txt_guid.Location = New System.Drawing.Point(38, 10)
        Me.txt_guid.Name = "txt_guid"
        Me.txt_guid.Size = New System.Drawing.Size(322, 20)
        Me.txt_guid.TabIndex = 0
        '
        'editMSIntervalInterval
        '
        Me.editMSIntervalInterval.Controls.Add(Me.btn_msinterval_never)
        Me.editMSIntervalInterval.Controls.Add(Me.lbl_MSIntervalInterval)
        Me.editMSIntervalInterval.Controls.Add(Me.txt_msinterval_secs)
        Me.editMSIntervalInterval.Controls.Add(Me.lbl_msinterval_secs)
        Me.editMSIntervalInterval.Controls.Add(Me.txt_msinterval_mins)
        Me.editMSIntervalInterval.Controls.Add(Me.lbl_msinterval_mins)
        Me.editMSIntervalInterval.Controls.Add(Me.txt_msinterval_hours)
        Me.editMSIntervalInterval.Controls.Add(Me.lbl_msinterval_hours)
        Me.editMSIntervalInterval.Controls.Add(Me.txt_msinterval_days)
        Me.editMSIntervalInterval.Controls.Add(Me.lbl_msinterval_days)
        Me.editMSIntervalInterval.Location = New System.Drawing.Point(852, 50)
        Me.editMSIntervalInterval.Margin = New System.Windows.Forms.Padding(0)
        Me.editMSIntervalInterval.Name = "editMSIntervalInterval"
        Me.editMSIntervalInterval.Size = New System.Drawing.Size(325, 113)
        Me.editMSIntervalInterval.TabIndex = 11
        Me.editMSIntervalInterval.Visible = False
        '
        'btn_msinterval_never
        '
        Me.btn_msinterval_never.Location = New System.Drawing.Point(197, 18)
        Me.btn_msinterval_never.Name = "btn_msinterval_never"
        Me.btn_msinterval_never.Size = New System.Drawing.Size(98, 23)
        Me.btn_msinterval_never.TabIndex = 19
        Me.btn_msinterval_never.Text = "Set to ""Never"""
        Me.btn_msinterval_never.UseVisualStyleBackColor = True
        '
        'lbl_MSIntervalInterval
        '
        Me.lbl_MSIntervalInterval.Location = New System.Drawing.Point(183, 43)
        Me.lbl_MSIntervalInterval.Name = "lbl_MSIntervalInterval"
        Me.lbl_MSIntervalInterval.Size = New System.Drawing.Size(131, 59)
        Me.lbl_MSIntervalInterval.TabIndex = 19
        Me.lbl_MSIntervalInterval.Text = "The current time interval value is out of range and cannot be shown here."
        Me.lbl_MSIntervalInterval.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_msinterval_secs
        '
        Me.txt_msinterval_secs.Location = New System.Drawing.Point(65, 83)
        Me.txt_msinterval_secs.Name = "txt_msinterval_secs"
        Me.txt_msinterval_secs.Size = New System.Drawing.Size(72, 20)
        Me.txt_msinterval_secs.TabIndex = 28
        '
        'lbl_msinterval_secs
        '
        Me.lbl_msinterval_secs.AutoSize = True
        Me.lbl_msinterval_secs.Location = New System.Drawing.Point(12, 84)
        Me.lbl_msinterval_secs.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lbl_msinterval_secs.Name = "lbl_msinterval_secs"
        Me.lbl_msinterval_secs.Size = New System.Drawing.Size(52, 13)
        Me.lbl_msinterval_secs.TabIndex = 27
        Me.lbl_msinterval_secs.Text = "Seconds:"
        '
        'txt_msinterval_mins
        '
        Me.txt_msinterval_mins.Location = New System.Drawing.Point(65, 55)
        Me.txt_msinterval_mins.Name = "txt_msinterval_mins"
        Me.txt_msinterval_mins.Size = New System.Drawing.Size(72, 20)
        Me.txt_msinterval_mins.TabIndex = 26
        '
        'lbl_msinterval_mins
        '
        Me.lbl_msinterval_mins.AutoSize = True
        Me.lbl_msinterval_mins.Location = New System.Drawing.Point(12, 58)
        Me.lbl_msinterval_mins.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lbl_msinterval_mins.Name = "lbl_msinterval_mins"
        Me.lbl_msinterval_mins.Size = New System.Drawing.Size(47, 13)
        Me.lbl_msinterval_mins.TabIndex = 25
        Me.lbl_msinterval_mins.Text = "Minutes:"
        '
        'txt_msinterval_hours
        '
        Me.txt_msinterval_hours.Location = New System.Drawing.Point(65, 31)
        Me.txt_msinterval_hours.Name = "txt_msinterval_hours"
        Me.txt_msinterval_hours.Size = New System.Drawing.Size(72, 20)
        Me.txt_msinterval_hours.TabIndex = 24
        '
        'lbl_msinterval_hours
        '
        Me.lbl_msinterval_hours.AutoSize = True
        Me.lbl_msinterval_hours.Location = New System.Drawing.Point(12, 34)
        Me.lbl_msinterval_hours.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lbl_msinterval_hours.Name = "lbl_msinterval_hours"
        Me.lbl_msinterval_hours.Size = New System.Drawing.Size(38, 13)
        Me.lbl_msinterval_hours.TabIndex = 23
        Me.lbl_msinterval_hours.Text = "Hours:"
        '
        'txt_msinterval_days
        '
        Me.txt_msinterval_days.Location = New System.Drawing.Point(65, 5)
        Me.txt_msinterval_days.Name = "txt_msinterval_days"
        Me.txt_msinterval_days.Size = New System.Drawing.Size(72, 20)
        Me.txt_msinterval_days.TabIndex = 22
        '
        'lbl_msinterval_days
        '
        Me.lbl_msinterval_days.AutoSize = True
        Me.lbl_msinterval_days.Location = New System.Drawing.Point(12, 8)
        Me.lbl_msinterval_days.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lbl_msinterval_days.Name = "lbl_msinterval_days"
        Me.lbl_msinterval_days.Size = New System.Drawing.Size(34, 13)
        Me.lbl_msinterval_days.TabIndex = 21
        Me.lbl_msinterval_days.Text = "Days:"
        '
        'pnl_top_edit
        '
        Me.pnl_top_edit.ColumnCount = 2
        Me.pnl_top_edit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnl_top_edit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_top_edit.Controls.Add(Me.lbl_att_header, 0, 0)
        Me.pnl_top_edit.Controls.Add(Me.cmb, 1, 0)
        Me.pnl_top_edit.Location = New System.Drawing.Point(24, 97)
        Me.pnl_top_edit.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.pnl_top_edit.Name = "pnl_top_edit"
        Me.pnl_top_edit.RowCount = 1
        Me.pnl_top_edit.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_top_edit.Size = New System.Drawing.Size(146, 24)
        Me.pnl_top_edit.TabIndex = 0
        Me.pnl_top_edit.Visible = False
        '
        'lbl_att_header
        '
        Me.lbl_att_header.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl_att_header.AutoSize = True
        Me.lbl_att_header.Location = New System.Drawing.Point(3, 5)
        Me.lbl_att_header.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl_att_header.Name = "lbl_att_header"
        Me.lbl_att_header.Size = New System.Drawing.Size(49, 13)
        Me.lbl_att_header.TabIndex = 0
        Me.lbl_att_header.Text = "Attribute:"
        Me.lbl_att_header.UseMnemonic = False
        '
        'cmb
        '
        Me.cmb.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb.Location = New System.Drawing.Point(55, 3)
        Me.cmb.Name = "cmb"
        Me.cmb.Size = New System.Drawing.Size(88, 21)
        Me.cmb.TabIndex = 1
        '
        'editSID
        '
        Me.editSID.Controls.Add(Me.btn_sid_br)
        Me.editSID.Controls.Add(Me.cmb_sid)
        Me.editSID.Controls.Add(Me.lbl_sid)
        Me.editSID.Controls.Add(Me.txt_sid)
        Me.editSID.Location = New System.Drawing.Point(827, 37)
        Me.editSID.Name = "editSID"
        Me.editSID.Size = New System.Drawing.Size(370, 78)
        Me.editSID.TabIndex = 26
        Me.editSID.Visible = False
        '
        'btn_sid_br
        '
        Me.btn_sid_br.Location = New System.Drawing.Point(285, 35)
        Me.btn_sid_br.Name = "btn_sid_br"
        Me.btn_sid_br.Size = New System.Drawing.Size(75, 23)
        Me.btn_sid_br.TabIndex = 26
        Me.btn_sid_br.Text = "Browse"
        Me.btn_sid_br.UseVisualStyleBackColor = True
        '
        'cmb_sid
        '
        Me.cmb_sid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_sid.DropDownWidth = 130
        Me.cmb_sid.FormattingEnabled = True
        Me.cmb_sid.Location = New System.Drawing.Point(45, 36)
        Me.cmb_sid.Name = "cmb_sid"
        Me.cmb_sid.Size = New System.Drawing.Size(234, 21)
        Me.cmb_sid.TabIndex = 22
        '
        'lbl_sid
        '
        Me.lbl_sid.AutoSize = True
        Me.lbl_sid.Location = New System.Drawing.Point(1, 13)
        Me.lbl_sid.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_sid.Name = "lbl_sid"
        Me.lbl_sid.Size = New System.Drawing.Size(38, 13)
        Me.lbl_sid.TabIndex = 0
        Me.lbl_sid.Text = "SSDL:"
        '
        'txt_sid
        '
        Me.txt_sid.Location = New System.Drawing.Point(45, 10)
        Me.txt_sid.Name = "txt_sid"
        Me.txt_sid.Size = New System.Drawing.Size(315, 20)
        Me.txt_sid.TabIndex = 0
        '
        'rdb_useraccountcontrol_and
        '
        Me.rdb_useraccountcontrol_and.AutoSize = True
        Me.rdb_useraccountcontrol_and.Location = New System.Drawing.Point(99, 314)
        Me.rdb_useraccountcontrol_and.Name = "rdb_useraccountcontrol_and"
        Me.rdb_useraccountcontrol_and.Size = New System.Drawing.Size(119, 17)
        Me.rdb_useraccountcontrol_and.TabIndex = 40
        Me.rdb_useraccountcontrol_and.Text = "All these bits are set"
        Me.rdb_useraccountcontrol_and.UseVisualStyleBackColor = True
        '
        'rdb_useraccountcontrol_or
        '
        Me.rdb_useraccountcontrol_or.AutoSize = True
        Me.rdb_useraccountcontrol_or.Location = New System.Drawing.Point(224, 314)
        Me.rdb_useraccountcontrol_or.Name = "rdb_useraccountcontrol_or"
        Me.rdb_useraccountcontrol_or.Size = New System.Drawing.Size(130, 17)
        Me.rdb_useraccountcontrol_or.TabIndex = 41
        Me.rdb_useraccountcontrol_or.Text = "Any of these bits is set"
        Me.rdb_useraccountcontrol_or.UseVisualStyleBackColor = True
        '
        'editADuserAccountControl
        '
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_rodc)
        Me.editADuserAccountControl.Controls.Add(Me.rdb_useraccountcontrol_value)
        Me.editADuserAccountControl.Controls.Add(Me.sep_useraccontControl)
        Me.editADuserAccountControl.Controls.Add(Me.rdb_useraccountcontrol_or)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_dc)
        Me.editADuserAccountControl.Controls.Add(Me.rdb_useraccountcontrol_and)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_tempduplicate)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_trustedfordelegauth)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_des)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_trustedfordelegation)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_smartcard)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_pwdnotexpire)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_trust)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_pwdexpired)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_nopreauth)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_notdelegated)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_mns)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_ws)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_pwdreversible)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_pwdcantchange)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_pwdnotrquired)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_lockout)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_homedir)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_normal)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_disabled)
        Me.editADuserAccountControl.Controls.Add(Me.chk_userAccountControl_script)
        Me.editADuserAccountControl.Location = New System.Drawing.Point(1451, 263)
        Me.editADuserAccountControl.Margin = New System.Windows.Forms.Padding(0)
        Me.editADuserAccountControl.Name = "editADuserAccountControl"
        Me.editADuserAccountControl.Size = New System.Drawing.Size(363, 338)
        Me.editADuserAccountControl.TabIndex = 42
        Me.editADuserAccountControl.Visible = False
        '
        'chk_userAccountControl_rodc
        '
        Me.chk_userAccountControl_rodc.AutoSize = True
        Me.chk_userAccountControl_rodc.Location = New System.Drawing.Point(11, 105)
        Me.chk_userAccountControl_rodc.Name = "chk_userAccountControl_rodc"
        Me.chk_userAccountControl_rodc.Size = New System.Drawing.Size(99, 17)
        Me.chk_userAccountControl_rodc.TabIndex = 43
        Me.chk_userAccountControl_rodc.Text = "RODC account"
        Me.chk_userAccountControl_rodc.UseVisualStyleBackColor = True
        '
        'rdb_useraccountcontrol_value
        '
        Me.rdb_useraccountcontrol_value.AutoSize = True
        Me.rdb_useraccountcontrol_value.Location = New System.Drawing.Point(11, 314)
        Me.rdb_useraccountcontrol_value.Name = "rdb_useraccountcontrol_value"
        Me.rdb_useraccountcontrol_value.Size = New System.Drawing.Size(82, 17)
        Me.rdb_useraccountcontrol_value.TabIndex = 42
        Me.rdb_useraccountcontrol_value.Text = "Exact Value"
        Me.rdb_useraccountcontrol_value.UseVisualStyleBackColor = True
        '
        'sep_useraccontControl
        '
        Me.sep_useraccontControl.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.sep_useraccontControl.Location = New System.Drawing.Point(3, 309)
        Me.sep_useraccontControl.Name = "sep_useraccontControl"
        Me.sep_useraccontControl.Size = New System.Drawing.Size(354, 3)
        Me.sep_useraccontControl.TabIndex = 39
        Me.sep_useraccontControl.TabStop = False
        '
        'chk_userAccountControl_dc
        '
        Me.chk_userAccountControl_dc.AutoSize = True
        Me.chk_userAccountControl_dc.Location = New System.Drawing.Point(11, 59)
        Me.chk_userAccountControl_dc.Name = "chk_userAccountControl_dc"
        Me.chk_userAccountControl_dc.Size = New System.Drawing.Size(150, 17)
        Me.chk_userAccountControl_dc.TabIndex = 20
        Me.chk_userAccountControl_dc.Text = "Domain controller account"
        Me.chk_userAccountControl_dc.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_tempduplicate
        '
        Me.chk_userAccountControl_tempduplicate.AutoSize = True
        Me.chk_userAccountControl_tempduplicate.Location = New System.Drawing.Point(190, 59)
        Me.chk_userAccountControl_tempduplicate.Name = "chk_userAccountControl_tempduplicate"
        Me.chk_userAccountControl_tempduplicate.Size = New System.Drawing.Size(164, 17)
        Me.chk_userAccountControl_tempduplicate.TabIndex = 19
        Me.chk_userAccountControl_tempduplicate.Text = "Temporary duplicate account"
        Me.chk_userAccountControl_tempduplicate.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_trustedfordelegauth
        '
        Me.chk_userAccountControl_trustedfordelegauth.AutoSize = True
        Me.chk_userAccountControl_trustedfordelegauth.Location = New System.Drawing.Point(11, 259)
        Me.chk_userAccountControl_trustedfordelegauth.Name = "chk_userAccountControl_trustedfordelegauth"
        Me.chk_userAccountControl_trustedfordelegauth.Size = New System.Drawing.Size(153, 17)
        Me.chk_userAccountControl_trustedfordelegauth.TabIndex = 18
        Me.chk_userAccountControl_trustedfordelegauth.Text = "Trusted for delegation auth"
        Me.chk_userAccountControl_trustedfordelegauth.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_des
        '
        Me.chk_userAccountControl_des.AutoSize = True
        Me.chk_userAccountControl_des.Location = New System.Drawing.Point(190, 236)
        Me.chk_userAccountControl_des.Name = "chk_userAccountControl_des"
        Me.chk_userAccountControl_des.Size = New System.Drawing.Size(117, 17)
        Me.chk_userAccountControl_des.TabIndex = 17
        Me.chk_userAccountControl_des.Text = "Use DES keys only"
        Me.chk_userAccountControl_des.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_trustedfordelegation
        '
        Me.chk_userAccountControl_trustedfordelegation.AutoSize = True
        Me.chk_userAccountControl_trustedfordelegation.Location = New System.Drawing.Point(11, 236)
        Me.chk_userAccountControl_trustedfordelegation.Name = "chk_userAccountControl_trustedfordelegation"
        Me.chk_userAccountControl_trustedfordelegation.Size = New System.Drawing.Size(129, 17)
        Me.chk_userAccountControl_trustedfordelegation.TabIndex = 16
        Me.chk_userAccountControl_trustedfordelegation.Text = "Trusted for delegation"
        Me.chk_userAccountControl_trustedfordelegation.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_smartcard
        '
        Me.chk_userAccountControl_smartcard.AutoSize = True
        Me.chk_userAccountControl_smartcard.Location = New System.Drawing.Point(190, 213)
        Me.chk_userAccountControl_smartcard.Name = "chk_userAccountControl_smartcard"
        Me.chk_userAccountControl_smartcard.Size = New System.Drawing.Size(115, 17)
        Me.chk_userAccountControl_smartcard.TabIndex = 15
        Me.chk_userAccountControl_smartcard.Text = "Smartcard required"
        Me.chk_userAccountControl_smartcard.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_pwdnotexpire
        '
        Me.chk_userAccountControl_pwdnotexpire.AutoSize = True
        Me.chk_userAccountControl_pwdnotexpire.Location = New System.Drawing.Point(11, 157)
        Me.chk_userAccountControl_pwdnotexpire.Name = "chk_userAccountControl_pwdnotexpire"
        Me.chk_userAccountControl_pwdnotexpire.Size = New System.Drawing.Size(138, 17)
        Me.chk_userAccountControl_pwdnotexpire.TabIndex = 14
        Me.chk_userAccountControl_pwdnotexpire.Text = "Password doesnt expire"
        Me.chk_userAccountControl_pwdnotexpire.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_trust
        '
        Me.chk_userAccountControl_trust.AutoSize = True
        Me.chk_userAccountControl_trust.Location = New System.Drawing.Point(11, 82)
        Me.chk_userAccountControl_trust.Name = "chk_userAccountControl_trust"
        Me.chk_userAccountControl_trust.Size = New System.Drawing.Size(146, 17)
        Me.chk_userAccountControl_trust.TabIndex = 13
        Me.chk_userAccountControl_trust.Text = "Interdomain trust account"
        Me.chk_userAccountControl_trust.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_pwdexpired
        '
        Me.chk_userAccountControl_pwdexpired.AutoSize = True
        Me.chk_userAccountControl_pwdexpired.Location = New System.Drawing.Point(190, 157)
        Me.chk_userAccountControl_pwdexpired.Name = "chk_userAccountControl_pwdexpired"
        Me.chk_userAccountControl_pwdexpired.Size = New System.Drawing.Size(109, 17)
        Me.chk_userAccountControl_pwdexpired.TabIndex = 12
        Me.chk_userAccountControl_pwdexpired.Text = "Password expired"
        Me.chk_userAccountControl_pwdexpired.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_nopreauth
        '
        Me.chk_userAccountControl_nopreauth.AutoSize = True
        Me.chk_userAccountControl_nopreauth.Location = New System.Drawing.Point(190, 259)
        Me.chk_userAccountControl_nopreauth.Name = "chk_userAccountControl_nopreauth"
        Me.chk_userAccountControl_nopreauth.Size = New System.Drawing.Size(166, 17)
        Me.chk_userAccountControl_nopreauth.TabIndex = 11
        Me.chk_userAccountControl_nopreauth.Text = "Kerberos preauth not required"
        Me.chk_userAccountControl_nopreauth.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_notdelegated
        '
        Me.chk_userAccountControl_notdelegated.AutoSize = True
        Me.chk_userAccountControl_notdelegated.Location = New System.Drawing.Point(11, 213)
        Me.chk_userAccountControl_notdelegated.Name = "chk_userAccountControl_notdelegated"
        Me.chk_userAccountControl_notdelegated.Size = New System.Drawing.Size(93, 17)
        Me.chk_userAccountControl_notdelegated.TabIndex = 10
        Me.chk_userAccountControl_notdelegated.Text = "Not delegated"
        Me.chk_userAccountControl_notdelegated.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_mns
        '
        Me.chk_userAccountControl_mns.AutoSize = True
        Me.chk_userAccountControl_mns.Location = New System.Drawing.Point(190, 82)
        Me.chk_userAccountControl_mns.Name = "chk_userAccountControl_mns"
        Me.chk_userAccountControl_mns.Size = New System.Drawing.Size(127, 17)
        Me.chk_userAccountControl_mns.TabIndex = 9
        Me.chk_userAccountControl_mns.Text = "Cluster MNS account"
        Me.chk_userAccountControl_mns.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_ws
        '
        Me.chk_userAccountControl_ws.AutoSize = True
        Me.chk_userAccountControl_ws.Location = New System.Drawing.Point(190, 36)
        Me.chk_userAccountControl_ws.Name = "chk_userAccountControl_ws"
        Me.chk_userAccountControl_ws.Size = New System.Drawing.Size(109, 17)
        Me.chk_userAccountControl_ws.TabIndex = 8
        Me.chk_userAccountControl_ws.Text = "Machine account"
        Me.chk_userAccountControl_ws.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_pwdreversible
        '
        Me.chk_userAccountControl_pwdreversible.AutoSize = True
        Me.chk_userAccountControl_pwdreversible.Location = New System.Drawing.Point(11, 180)
        Me.chk_userAccountControl_pwdreversible.Name = "chk_userAccountControl_pwdreversible"
        Me.chk_userAccountControl_pwdreversible.Size = New System.Drawing.Size(215, 17)
        Me.chk_userAccountControl_pwdreversible.TabIndex = 7
        Me.chk_userAccountControl_pwdreversible.Text = "Password stored in reversible encryption"
        Me.chk_userAccountControl_pwdreversible.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_pwdcantchange
        '
        Me.chk_userAccountControl_pwdcantchange.AutoSize = True
        Me.chk_userAccountControl_pwdcantchange.Location = New System.Drawing.Point(190, 134)
        Me.chk_userAccountControl_pwdcantchange.Name = "chk_userAccountControl_pwdcantchange"
        Me.chk_userAccountControl_pwdcantchange.Size = New System.Drawing.Size(168, 17)
        Me.chk_userAccountControl_pwdcantchange.TabIndex = 6
        Me.chk_userAccountControl_pwdcantchange.Text = "Password cannot be changed"
        Me.chk_userAccountControl_pwdcantchange.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_pwdnotrquired
        '
        Me.chk_userAccountControl_pwdnotrquired.AutoSize = True
    End Sub
End Class
