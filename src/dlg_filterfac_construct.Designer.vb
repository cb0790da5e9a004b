<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_filterfac_construct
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
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Root")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_filterfac_construct))
        Me.trv = New System.Windows.Forms.TreeView
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.btn_search = New System.Windows.Forms.Button
        Me.btn_ok = New System.Windows.Forms.Button
        Me.btn_parent = New System.Windows.Forms.Button
        Me.btn_edit = New System.Windows.Forms.Button
        Me.btn_move = New System.Windows.Forms.Button
        Me.btn_delete = New System.Windows.Forms.Button
        Me.btn_child = New System.Windows.Forms.Button
        Me.pnl_bottom = New System.Windows.Forms.TableLayoutPanel
        Me.cmb = New System.Windows.Forms.ComboBox
        Me.CV = New System.Windows.Forms.Panel
        Me.rdb_and = New System.Windows.Forms.RadioButton
        Me.rdb_or = New System.Windows.Forms.RadioButton
        Me.rdb_not = New System.Windows.Forms.RadioButton
        Me.rdb_filter = New System.Windows.Forms.RadioButton
        Me.lbl_header = New System.Windows.Forms.Label
        Me.pnl_centre = New System.Windows.Forms.TableLayoutPanel
        Me.pnl_fav_updown = New System.Windows.Forms.TableLayoutPanel
        Me.btn_down = New System.Windows.Forms.Button
        Me.btn_up = New System.Windows.Forms.Button
        Me.pnl_main.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnl_bottom.SuspendLayout()
        Me.CV.SuspendLayout()
        Me.pnl_centre.SuspendLayout()
        Me.pnl_fav_updown.SuspendLayout()
        Me.SuspendLayout()
        '
        'trv
        '
        Me.trv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trv.HideSelection = False
        Me.trv.Location = New System.Drawing.Point(3, 3)
        Me.trv.Name = "trv"
        TreeNode8.BackColor = System.Drawing.Color.Transparent
        TreeNode8.Name = "root"
        TreeNode8.Text = "Root"
        Me.trv.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode8})
        Me.trv.Size = New System.Drawing.Size(592, 180)
        Me.trv.TabIndex = 0
        '
        'pnl_main
        '
        Me.pnl_main.ColumnCount = 1
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.Controls.Add(Me.TableLayoutPanel1, 0, 3)
        Me.pnl_main.Controls.Add(Me.pnl_bottom, 0, 2)
        Me.pnl_main.Controls.Add(Me.lbl_header, 0, 0)
        Me.pnl_main.Controls.Add(Me.pnl_centre, 0, 1)
        Me.pnl_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.RowCount = 4
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.pnl_main.Size = New System.Drawing.Size(628, 257)
        Me.pnl_main.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 9
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.btn_cancel, 8, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn_search, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn_ok, 7, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn_parent, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn_edit, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn_move, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn_delete, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn_child, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 229)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(628, 28)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(554, 3)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(71, 22)
        Me.btn_cancel.TabIndex = 6
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_search
        '
        Me.btn_search.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_search.Location = New System.Drawing.Point(387, 3)
        Me.btn_search.Name = "btn_search"
        Me.btn_search.Size = New System.Drawing.Size(84, 22)
        Me.btn_search.TabIndex = 9
        Me.btn_search.Text = "&Global Search"
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.Location = New System.Drawing.Point(477, 3)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(71, 22)
        Me.btn_ok.TabIndex = 5
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'btn_parent
        '
        Me.btn_parent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_parent.Enabled = False
        Me.btn_parent.Location = New System.Drawing.Point(2, 3)
        Me.btn_parent.Name = "btn_parent"
        Me.btn_parent.Size = New System.Drawing.Size(71, 22)
        Me.btn_parent.TabIndex = 0
        Me.btn_parent.Text = "New &Parent"
        Me.btn_parent.UseVisualStyleBackColor = True
        '
        'btn_edit
        '
        Me.btn_edit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_edit.Enabled = False
        Me.btn_edit.Location = New System.Drawing.Point(310, 3)
        Me.btn_edit.Name = "btn_edit"
        Me.btn_edit.Size = New System.Drawing.Size(71, 22)
        Me.btn_edit.TabIndex = 4
        Me.btn_edit.Text = "&Edit"
        Me.btn_edit.UseVisualStyleBackColor = True
        '
        'btn_move
        '
        Me.btn_move.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_move.Enabled = False
        Me.btn_move.Location = New System.Drawing.Point(156, 3)
        Me.btn_move.Name = "btn_move"
        Me.btn_move.Size = New System.Drawing.Size(71, 22)
        Me.btn_move.TabIndex = 2
        Me.btn_move.Text = "&Move"
        Me.btn_move.UseVisualStyleBackColor = True
        '
        'btn_delete
        '
        Me.btn_delete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_delete.Enabled = False
        Me.btn_delete.Location = New System.Drawing.Point(233, 3)
        Me.btn_delete.Name = "btn_delete"
        Me.btn_delete.Size = New System.Drawing.Size(71, 22)
        Me.btn_delete.TabIndex = 3
        Me.btn_delete.Text = "&Delete"
        Me.btn_delete.UseVisualStyleBackColor = True
        '
        'btn_child
        '
        Me.btn_child.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_child.Enabled = False
        Me.btn_child.Location = New System.Drawing.Point(79, 3)
        Me.btn_child.Name = "btn_child"
        Me.btn_child.Size = New System.Drawing.Size(71, 22)
        Me.btn_child.TabIndex = 1
        Me.btn_child.Text = "New &Child"
        Me.btn_child.UseVisualStyleBackColor = True
        '
        'pnl_bottom
        '
        Me.pnl_bottom.ColumnCount = 3
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 214.0!))
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnl_bottom.Controls.Add(Me.cmb, 1, 0)
        Me.pnl_bottom.Controls.Add(Me.CV, 0, 0)
        Me.pnl_bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_bottom.Location = New System.Drawing.Point(0, 201)
        Me.pnl_bottom.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_bottom.Name = "pnl_bottom"
        Me.pnl_bottom.RowCount = 1
        Me.pnl_bottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_bottom.Size = New System.Drawing.Size(628, 28)
        Me.pnl_bottom.TabIndex = 2
        '
        'cmb
        '
        Me.cmb.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb.Enabled = False
        Me.cmb.FormattingEnabled = True
        Me.cmb.Location = New System.Drawing.Point(217, 3)
        Me.cmb.Name = "cmb"
        Me.cmb.Size = New System.Drawing.Size(378, 21)
        Me.cmb.TabIndex = 1
        '
        'CV
        '
        Me.CV.Controls.Add(Me.rdb_and)
        Me.CV.Controls.Add(Me.rdb_or)
        Me.CV.Controls.Add(Me.rdb_not)
        Me.CV.Controls.Add(Me.rdb_filter)
        Me.CV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CV.Location = New System.Drawing.Point(0, 0)
        Me.CV.Margin = New System.Windows.Forms.Padding(0)
        Me.CV.Name = "CV"
        Me.CV.Size = New System.Drawing.Size(214, 28)
        Me.CV.TabIndex = 0
        '
        'rdb_and
        '
        Me.rdb_and.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_and.AutoSize = True
        Me.rdb_and.Checked = True
        Me.rdb_and.Location = New System.Drawing.Point(8, 6)
        Me.rdb_and.Name = "rdb_and"
        Me.rdb_and.Size = New System.Drawing.Size(48, 17)
        Me.rdb_and.TabIndex = 0
        Me.rdb_and.TabStop = True
        Me.rdb_and.Text = "AND"
        Me.rdb_and.UseVisualStyleBackColor = True
        '
        'rdb_or
        '
        Me.rdb_or.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_or.AutoSize = True
        Me.rdb_or.Location = New System.Drawing.Point(62, 6)
        Me.rdb_or.Name = "rdb_or"
        Me.rdb_or.Size = New System.Drawing.Size(41, 17)
        Me.rdb_or.TabIndex = 1
        Me.rdb_or.TabStop = True
        Me.rdb_or.Text = "OR"
        Me.rdb_or.UseVisualStyleBackColor = True
        '
        'rdb_not
        '
        Me.rdb_not.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_not.AutoSize = True
        Me.rdb_not.Location = New System.Drawing.Point(109, 6)
        Me.rdb_not.Name = "rdb_not"
        Me.rdb_not.Size = New System.Drawing.Size(48, 17)
        Me.rdb_not.TabIndex = 2
        Me.rdb_not.TabStop = True
        Me.rdb_not.Text = "NOT"
        Me.rdb_not.UseVisualStyleBackColor = True
        '
        'rdb_filter
        '
        Me.rdb_filter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_filter.AutoSize = True
        Me.rdb_filter.Location = New System.Drawing.Point(169, 6)
        Me.rdb_filter.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.rdb_filter.Name = "rdb_filter"
        Me.rdb_filter.Size = New System.Drawing.Size(47, 17)
        Me.rdb_filter.TabIndex = 3
        Me.rdb_filter.TabStop = True
        Me.rdb_filter.Text = "Filter"
        Me.rdb_filter.UseVisualStyleBackColor = True
        '
        'lbl_header
        '
        Me.lbl_header.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_header.AutoSize = True
        Me.lbl_header.Location = New System.Drawing.Point(3, 2)
        Me.lbl_header.Name = "lbl_header"
        Me.lbl_header.Size = New System.Drawing.Size(109, 13)
        Me.lbl_header.TabIndex = 0
        Me.lbl_header.Text = "LDAP Filter Structure:"
        '
        'pnl_centre
        '
        Me.pnl_centre.ColumnCount = 2
        Me.pnl_centre.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_centre.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnl_centre.Controls.Add(Me.pnl_fav_updown, 1, 0)
        Me.pnl_centre.Controls.Add(Me.trv, 0, 0)
        Me.pnl_centre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_centre.Location = New System.Drawing.Point(0, 15)
        Me.pnl_centre.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_centre.Name = "pnl_centre"
        Me.pnl_centre.RowCount = 1
        Me.pnl_centre.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_centre.Size = New System.Drawing.Size(628, 186)
        Me.pnl_centre.TabIndex = 1
        '
        'pnl_fav_updown
        '
        Me.pnl_fav_updown.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.pnl_fav_updown.ColumnCount = 1
        Me.pnl_fav_updown.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_fav_updown.Controls.Add(Me.btn_down, 0, 1)
        Me.pnl_fav_updown.Controls.Add(Me.btn_up, 0, 0)
        Me.pnl_fav_updown.Location = New System.Drawing.Point(603, 55)
        Me.pnl_fav_updown.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.pnl_fav_updown.Name = "pnl_fav_updown"
        Me.pnl_fav_updown.RowCount = 2
        Me.pnl_fav_updown.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_fav_updown.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_fav_updown.Size = New System.Drawing.Size(24, 75)
        Me.pnl_fav_updown.TabIndex = 1
        '
        'btn_down
        '
        Me.btn_down.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btn_down.BackgroundImage = CType(resources.GetObject("btn_down.BackgroundImage"), System.Drawing.Image)
        Me.btn_down.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btn_down.Location = New System.Drawing.Point(2, 42)
        Me.btn_down.Margin = New System.Windows.Forms.Padding(2)
        Me.btn_down.Name = "btn_down"
        Me.btn_down.Size = New System.Drawing.Size(19, 28)
        Me.btn_down.TabIndex = 1
        '
        'btn_up
        '
        Me.btn_up.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btn_up.BackgroundImage = CType(resources.GetObject("btn_up.BackgroundImage"), System.Drawing.Image)
        Me.btn_up.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btn_up.Location = New System.Drawing.Point(2, 4)
        Me.btn_up.Margin = New System.Windows.Forms.Padding(2)
        Me.btn_up.Name = "btn_up"
        Me.btn_up.Size = New System.Drawing.Size(19, 28)
        Me.btn_up.TabIndex = 0
        '
        'dlg_filterfac_construct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(628, 257)
        Me.Controls.Add(Me.pnl_main)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(535, 291)
        Me.Name = "dlg_filterfac_construct"
        Me.ShowInTaskbar = False
        Me.Text = "LDAP Filter Construction"
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_main.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnl_bottom.ResumeLayout(False)
        Me.CV.ResumeLayout(False)
        Me.CV.PerformLayout()
        Me.pnl_centre.ResumeLayout(False)
        Me.pnl_fav_updown.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents trv As System.Windows.Forms.TreeView
    Friend WithEvents pnl_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_header As System.Windows.Forms.Label
    Friend WithEvents cmb As System.Windows.Forms.ComboBox
    Friend WithEvents rdb_filter As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_not As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_or As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_and As System.Windows.Forms.RadioButton
    Friend WithEvents btn_child As System.Windows.Forms.Button
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents pnl_bottom As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CV As System.Windows.Forms.Panel
    Friend WithEvents pnl_centre As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_fav_updown As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_down As System.Windows.Forms.Button
    Friend WithEvents btn_up As System.Windows.Forms.Button
    Friend WithEvents btn_delete As System.Windows.Forms.Button
    Friend WithEvents btn_parent As System.Windows.Forms.Button
    Friend WithEvents btn_edit As System.Windows.Forms.Button
    Friend WithEvents btn_move As System.Windows.Forms.Button
    Friend WithEvents btn_search As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
