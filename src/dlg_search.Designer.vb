<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_search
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
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lbl_base = New System.Windows.Forms.Label
        Me.txt_base = New System.Windows.Forms.TextBox
        Me.btn_base = New System.Windows.Forms.Button
        Me.chk_gc = New System.Windows.Forms.CheckBox
        Me.lbl_filter = New System.Windows.Forms.Label
        Me.txt_filter = New System.Windows.Forms.TextBox
        Me.btn_construct = New System.Windows.Forms.Button
        Me.btn_factory = New System.Windows.Forms.Button
        Me.btn_load_list = New System.Windows.Forms.Button
        Me.lbl_scope = New System.Windows.Forms.Label
        Me.rdb_subtree = New System.Windows.Forms.RadioButton
        Me.rdb_onelevel = New System.Windows.Forms.RadioButton
        Me.btn_search = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lbl_base
        '
        Me.lbl_base.AutoSize = True
        Me.lbl_base.Location = New System.Drawing.Point(12, 9)
        Me.lbl_base.Name = "lbl_base"
        Me.lbl_base.Size = New System.Drawing.Size(69, 13)
        Me.lbl_base.TabIndex = 0
        Me.lbl_base.Text = "Search base:"
        '
        'txt_base
        '
        Me.txt_base.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_base.Location = New System.Drawing.Point(12, 27)
        Me.txt_base.Name = "txt_base"
        Me.txt_base.Size = New System.Drawing.Size(396, 20)
        Me.txt_base.TabIndex = 1
        '
        'btn_base
        '
        Me.btn_base.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_base.Location = New System.Drawing.Point(414, 26)
        Me.btn_base.Name = "btn_base"
        Me.btn_base.Size = New System.Drawing.Size(29, 22)
        Me.btn_base.TabIndex = 2
        Me.btn_base.Text = "..."
        Me.tt.SetToolTip(Me.btn_base, "Choose the search base from the tree")
        '
        'chk_gc
        '
        Me.chk_gc.AutoSize = True
        Me.chk_gc.Location = New System.Drawing.Point(12, 53)
        Me.chk_gc.Name = "chk_gc"
        Me.chk_gc.Size = New System.Drawing.Size(233, 17)
        Me.chk_gc.TabIndex = 3
        Me.chk_gc.Text = "Search the whole forest (Global Catalog)"
        '
        'lbl_filter
        '
        Me.lbl_filter.AutoSize = True
        Me.lbl_filter.Location = New System.Drawing.Point(12, 78)
        Me.lbl_filter.Name = "lbl_filter"
        Me.lbl_filter.Size = New System.Drawing.Size(61, 13)
        Me.lbl_filter.TabIndex = 4
        Me.lbl_filter.Text = "LDAP filter:"
        '
        'txt_filter
        '
        Me.txt_filter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_filter.Location = New System.Drawing.Point(12, 96)
        Me.txt_filter.Multiline = True
        Me.txt_filter.Name = "txt_filter"
        Me.txt_filter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_filter.Size = New System.Drawing.Size(431, 80)
        Me.txt_filter.TabIndex = 5
        '
        'btn_construct
        '
        Me.btn_construct.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_construct.Location = New System.Drawing.Point(12, 182)
        Me.btn_construct.Name = "btn_construct"
        Me.btn_construct.Size = New System.Drawing.Size(67, 23)
        Me.btn_construct.TabIndex = 6
        Me.btn_construct.Text = "Construct"
        Me.tt.SetToolTip(Me.btn_construct, "Edit the filter as a tree of AND, OR and NOT")
        '
        'btn_factory
        '
        Me.btn_factory.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_factory.Location = New System.Drawing.Point(85, 182)
        Me.btn_factory.Name = "btn_factory"
        Me.btn_factory.Size = New System.Drawing.Size(90, 23)
        Me.btn_factory.TabIndex = 7
        Me.btn_factory.Text = "Factory Filter"
        Me.tt.SetToolTip(Me.btn_factory, "Use the filter of the Filter Factory")
        '
        'btn_load_list
        '
        Me.btn_load_list.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_load_list.Image = My.Resources.Resources.Arrow_Down_System
        Me.btn_load_list.Location = New System.Drawing.Point(181, 182)
        Me.btn_load_list.Name = "btn_load_list"
        Me.btn_load_list.Size = New System.Drawing.Size(24, 23)
        Me.btn_load_list.TabIndex = 8
        Me.tt.SetToolTip(Me.btn_load_list, "Saved LDAP filters")
        '
        'lbl_scope
        '
        Me.lbl_scope.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_scope.AutoSize = True
        Me.lbl_scope.Location = New System.Drawing.Point(12, 216)
        Me.lbl_scope.Name = "lbl_scope"
        Me.lbl_scope.Size = New System.Drawing.Size(41, 13)
        Me.lbl_scope.TabIndex = 9
        Me.lbl_scope.Text = "Scope:"
        '
        'rdb_subtree
        '
        Me.rdb_subtree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_subtree.AutoSize = True
        Me.rdb_subtree.Checked = True
        Me.rdb_subtree.Location = New System.Drawing.Point(62, 214)
        Me.rdb_subtree.Name = "rdb_subtree"
        Me.rdb_subtree.Size = New System.Drawing.Size(114, 17)
        Me.rdb_subtree.TabIndex = 10
        Me.rdb_subtree.TabStop = True
        Me.rdb_subtree.Text = "All levels (subtree)"
        '
        'rdb_onelevel
        '
        Me.rdb_onelevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_onelevel.AutoSize = True
        Me.rdb_onelevel.Location = New System.Drawing.Point(186, 214)
        Me.rdb_onelevel.Name = "rdb_onelevel"
        Me.rdb_onelevel.Size = New System.Drawing.Size(96, 17)
        Me.rdb_onelevel.TabIndex = 11
        Me.rdb_onelevel.Text = "One level only"
        '
        'btn_search
        '
        Me.btn_search.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_search.Location = New System.Drawing.Point(287, 240)
        Me.btn_search.Name = "btn_search"
        Me.btn_search.Size = New System.Drawing.Size(75, 23)
        Me.btn_search.TabIndex = 12
        Me.btn_search.Text = "&Search"
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(368, 240)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 13
        Me.btn_cancel.Text = "Cancel"
        '
        'dlg_search
        '
        Me.AcceptButton = Me.btn_search
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(455, 275)
        Me.Controls.Add(Me.lbl_base)
        Me.Controls.Add(Me.txt_base)
        Me.Controls.Add(Me.btn_base)
        Me.Controls.Add(Me.chk_gc)
        Me.Controls.Add(Me.lbl_filter)
        Me.Controls.Add(Me.txt_filter)
        Me.Controls.Add(Me.btn_construct)
        Me.Controls.Add(Me.btn_factory)
        Me.Controls.Add(Me.btn_load_list)
        Me.Controls.Add(Me.lbl_scope)
        Me.Controls.Add(Me.rdb_subtree)
        Me.Controls.Add(Me.rdb_onelevel)
        Me.Controls.Add(Me.btn_search)
        Me.Controls.Add(Me.btn_cancel)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(420, 260)
        Me.Name = "dlg_search"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "LDAP Search"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_base As System.Windows.Forms.Label
    Friend WithEvents txt_base As System.Windows.Forms.TextBox
    Friend WithEvents btn_base As System.Windows.Forms.Button
    Friend WithEvents chk_gc As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_filter As System.Windows.Forms.Label
    Friend WithEvents txt_filter As System.Windows.Forms.TextBox
    Friend WithEvents btn_construct As System.Windows.Forms.Button
    Friend WithEvents btn_factory As System.Windows.Forms.Button
    Friend WithEvents btn_load_list As System.Windows.Forms.Button
    Friend WithEvents lbl_scope As System.Windows.Forms.Label
    Friend WithEvents rdb_subtree As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_onelevel As System.Windows.Forms.RadioButton
    Friend WithEvents btn_search As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents tt As System.Windows.Forms.ToolTip
End Class
