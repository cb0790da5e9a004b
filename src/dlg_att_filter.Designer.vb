<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_att_filter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_att_filter))
        Me.btn_ok = New System.Windows.Forms.Button
        Me.dlg_save = New System.Windows.Forms.SaveFileDialog
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.dlg_folder = New System.Windows.Forms.FolderBrowserDialog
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
        Me.btn_loadattr_list = New System.Windows.Forms.Button
        Me.ctx_loadattr = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.Location = New System.Drawing.Point(257, 334)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(87, 23)
        Me.btn_ok.TabIndex = 11
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'dlg_save
        '
        Me.dlg_save.DefaultExt = "csv"
        Me.dlg_save.Filter = "CSV Files|*.csv|Excel files|*.xls|All files|*.*"
        Me.dlg_save.SupportMultiDottedExtensions = True
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(351, 334)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(87, 23)
        Me.btn_cancel.TabIndex = 12
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'dlg_folder
        '
        Me.dlg_folder.Description = "Please select folder to store the attribute data files:"
        '
        'rdb_attr_exclude
        '
        Me.rdb_attr_exclude.AutoSize = True
        Me.rdb_attr_exclude.Location = New System.Drawing.Point(15, 83)
        Me.rdb_attr_exclude.Name = "rdb_attr_exclude"
        Me.rdb_attr_exclude.Size = New System.Drawing.Size(237, 17)
        Me.rdb_attr_exclude.TabIndex = 2
        Me.rdb_attr_exclude.Text = "Show all except the following in attribute lists:"
        Me.rdb_attr_exclude.UseVisualStyleBackColor = True
        '
        'rdb_attr_include
        '
        Me.rdb_attr_include.AutoSize = True
        Me.rdb_attr_include.Location = New System.Drawing.Point(15, 60)
        Me.rdb_attr_include.Name = "rdb_attr_include"
        Me.rdb_attr_include.Size = New System.Drawing.Size(211, 17)
        Me.rdb_attr_include.TabIndex = 1
        Me.rdb_attr_include.Text = "Show only the following in attribute lists:"
        Me.rdb_attr_include.UseVisualStyleBackColor = True
        '
        'rdb_attr_off
        '
        Me.rdb_attr_off.AutoSize = True
        Me.rdb_attr_off.Location = New System.Drawing.Point(15, 37)
        Me.rdb_attr_off.Name = "rdb_attr_off"
        Me.rdb_attr_off.Size = New System.Drawing.Size(217, 17)
        Me.rdb_attr_off.TabIndex = 0
        Me.rdb_attr_off.Text = "Show all attributes, do not apply any filter"
        Me.rdb_attr_off.UseVisualStyleBackColor = True
        '
        'lbl_attr_2
        '
        Me.lbl_attr_2.AutoSize = True
        Me.lbl_attr_2.Location = New System.Drawing.Point(12, 9)
        Me.lbl_attr_2.Name = "lbl_attr_2"
        Me.lbl_attr_2.Size = New System.Drawing.Size(262, 13)
        Me.lbl_attr_2.TabIndex = 75
        Me.lbl_attr_2.Text = "These are the current filter settings for the attribute list:"
        '
        'btn_attr_add
        '
        Me.btn_attr_add.Enabled = False
        Me.btn_attr_add.Location = New System.Drawing.Point(351, 104)
        Me.btn_attr_add.Name = "btn_attr_add"
        Me.btn_attr_add.Size = New System.Drawing.Size(87, 23)
        Me.btn_attr_add.TabIndex = 4
        Me.btn_attr_add.Text = "Add"
        Me.btn_attr_add.UseVisualStyleBackColor = True
        '
        'btn_attr_select
        '
        Me.btn_attr_select.Location = New System.Drawing.Point(351, 133)
        Me.btn_attr_select.Name = "btn_attr_select"
        Me.btn_attr_select.Size = New System.Drawing.Size(87, 23)
        Me.btn_attr_select.TabIndex = 6
        Me.btn_attr_select.Text = "Select from list"
        Me.btn_attr_select.UseVisualStyleBackColor = True
        '
        'btn_attr_delete
        '
        Me.btn_attr_delete.Location = New System.Drawing.Point(351, 162)
        Me.btn_attr_delete.Name = "btn_attr_delete"
        Me.btn_attr_delete.Size = New System.Drawing.Size(87, 23)
        Me.btn_attr_delete.TabIndex = 7
        Me.btn_attr_delete.Text = "Delete"
        Me.btn_attr_delete.UseVisualStyleBackColor = True
        '
        'lst_attr
        '
        Me.lst_attr.FormattingEnabled = True
        Me.lst_attr.Location = New System.Drawing.Point(15, 133)
        Me.lst_attr.Margin = New System.Windows.Forms.Padding(5, 3, 3, 0)
        Me.lst_attr.Name = "lst_attr"
        Me.lst_attr.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_attr.Size = New System.Drawing.Size(330, 186)
        Me.lst_attr.Sorted = True
        Me.lst_attr.TabIndex = 5
        '
        'cmb_attr
        '
        Me.cmb_attr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_attr.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmb_attr.FormattingEnabled = True
        Me.cmb_attr.Location = New System.Drawing.Point(15, 106)
        Me.cmb_attr.Margin = New System.Windows.Forms.Padding(6, 3, 4, 3)
        Me.cmb_attr.Name = "cmb_attr"
        Me.cmb_attr.Size = New System.Drawing.Size(329, 21)
        Me.cmb_attr.TabIndex = 3
        '
        'btn_loadattr
        '
        Me.btn_loadattr.Location = New System.Drawing.Point(351, 267)
        Me.btn_loadattr.Name = "btn_loadattr"
        Me.btn_loadattr.Size = New System.Drawing.Size(70, 23)
        Me.btn_loadattr.TabIndex = 8
        Me.btn_loadattr.Text = "Load"
        '
        'btn_saveattr
        '
        Me.btn_saveattr.Location = New System.Drawing.Point(351, 296)
        Me.btn_saveattr.Name = "btn_saveattr"
        Me.btn_saveattr.Size = New System.Drawing.Size(87, 23)
        Me.btn_saveattr.TabIndex = 10
        Me.btn_saveattr.Text = "Save"
        '
        'btn_loadattr_list
        '
        Me.btn_loadattr_list.Image = Global.LEX.My.Resources.Resources.Arrow_Down_System
        Me.btn_loadattr_list.Location = New System.Drawing.Point(399, 267)
        Me.btn_loadattr_list.Name = "btn_loadattr_list"
        Me.btn_loadattr_list.Size = New System.Drawing.Size(39, 23)
        Me.btn_loadattr_list.TabIndex = 9
        Me.btn_loadattr_list.Text = "     "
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
        'dlg_att_filter
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(449, 364)
        Me.Controls.Add(Me.rdb_attr_exclude)
        Me.Controls.Add(Me.rdb_attr_include)
        Me.Controls.Add(Me.rdb_attr_off)
        Me.Controls.Add(Me.lbl_attr_2)
        Me.Controls.Add(Me.btn_attr_add)
        Me.Controls.Add(Me.btn_attr_select)
        Me.Controls.Add(Me.btn_attr_delete)
        Me.Controls.Add(Me.lst_attr)
        Me.Controls.Add(Me.cmb_attr)
        Me.Controls.Add(Me.btn_loadattr)
        Me.Controls.Add(Me.btn_saveattr)
        Me.Controls.Add(Me.btn_loadattr_list)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "dlg_att_filter"
        Me.Text = "Attribute Filter Configuration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents dlg_save As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_multifile As System.Windows.Forms.ToolStripLabel
    Friend WithEvents dlg_folder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents rdb_attr_exclude As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_attr_include As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_attr_off As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_attr_2 As System.Windows.Forms.Label
    Friend WithEvents btn_attr_add As System.Windows.Forms.Button
    Friend WithEvents btn_attr_select As System.Windows.Forms.Button
    Friend WithEvents btn_attr_delete As System.Windows.Forms.Button
    Friend WithEvents lst_attr As System.Windows.Forms.ListBox
    Friend WithEvents cmb_attr As System.Windows.Forms.ComboBox
    Friend WithEvents btn_loadattr As System.Windows.Forms.Button
    Friend WithEvents btn_saveattr As System.Windows.Forms.Button
    Friend WithEvents btn_loadattr_list As System.Windows.Forms.Button
    Friend WithEvents ctx_loadattr As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tt As System.Windows.Forms.ToolTip
End Class
