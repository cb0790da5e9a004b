<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_export_att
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_export_att))
    Me.btn_export = New System.Windows.Forms.Button
    Me.dlg_save = New System.Windows.Forms.SaveFileDialog
    Me.btn_cancel = New System.Windows.Forms.Button
    Me.lbl_status = New System.Windows.Forms.Label
    Me.pgb_status = New System.Windows.Forms.ProgressBar
    Me.rdb_all = New System.Windows.Forms.RadioButton
    Me.rdb_single = New System.Windows.Forms.RadioButton
    Me.chl = New System.Windows.Forms.CheckedListBox
    Me.lbl_chl = New System.Windows.Forms.Label
    Me.chk_all = New System.Windows.Forms.CheckBox
    Me.dlg_folder = New System.Windows.Forms.FolderBrowserDialog
    Me.chk_append = New System.Windows.Forms.CheckBox
    Me.pic_append = New System.Windows.Forms.PictureBox
    Me.pic_file_extension = New System.Windows.Forms.PictureBox
    Me.lbl_file_extension = New System.Windows.Forms.Label
    Me.chk_shortname = New System.Windows.Forms.CheckBox
    Me.pic_shortname = New System.Windows.Forms.PictureBox
    Me.chk_hex = New System.Windows.Forms.CheckBox
    Me.pic_hex = New System.Windows.Forms.PictureBox
    Me.chk_array_sep = New System.Windows.Forms.CheckBox
    Me.pic_array_sep = New System.Windows.Forms.PictureBox
    Me.chk_extractdns = New System.Windows.Forms.CheckBox
    Me.pic_extractdns = New System.Windows.Forms.PictureBox
    Me.chk_aot = New System.Windows.Forms.CheckBox
    Me.pic_aot = New System.Windows.Forms.PictureBox
    CType(Me.pic_append, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pic_file_extension, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pic_shortname, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pic_hex, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pic_array_sep, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pic_extractdns, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pic_aot, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'btn_export
    '
    Me.btn_export.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btn_export.Location = New System.Drawing.Point(317, 263)
    Me.btn_export.Name = "btn_export"
    Me.btn_export.Size = New System.Drawing.Size(75, 23)
    Me.btn_export.TabIndex = 6
    Me.btn_export.Text = "Export"
    Me.btn_export.UseVisualStyleBackColor = True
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
    Me.btn_cancel.Location = New System.Drawing.Point(398, 263)
    Me.btn_cancel.Name = "btn_cancel"
    Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
    Me.btn_cancel.TabIndex = 7
    Me.btn_cancel.Text = "Cancel"
    Me.btn_cancel.UseVisualStyleBackColor = True
    '
    'lbl_status
    '
    Me.lbl_status.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lbl_status.AutoSize = True
    Me.lbl_status.Location = New System.Drawing.Point(9, 268)
    Me.lbl_status.Name = "lbl_status"
    Me.lbl_status.Size = New System.Drawing.Size(119, 13)
    Me.lbl_status.TabIndex = 23
    Me.lbl_status.Text = "Data export in progress "
    Me.lbl_status.Visible = False
    '
    'pgb_status
    '
    Me.pgb_status.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.pgb_status.Location = New System.Drawing.Point(128, 269)
    Me.pgb_status.Name = "pgb_status"
    Me.pgb_status.Size = New System.Drawing.Size(181, 12)
    Me.pgb_status.Style = System.Windows.Forms.ProgressBarStyle.Continuous
    Me.pgb_status.TabIndex = 24
    Me.pgb_status.Visible = False
    '
    'rdb_all
    '
    Me.rdb_all.AutoSize = True
    Me.rdb_all.Location = New System.Drawing.Point(12, 9)
    Me.rdb_all.Name = "rdb_all"
    Me.rdb_all.Size = New System.Drawing.Size(197, 17)
    Me.rdb_all.TabIndex = 0
    Me.rdb_all.Text = "Export all attribute info in one text file"
    Me.rdb_all.UseVisualStyleBackColor = True
    '
    'rdb_single
    '
    Me.rdb_single.AutoSize = True
    Me.rdb_single.Checked = True
    Me.rdb_single.Location = New System.Drawing.Point(12, 36)
    Me.rdb_single.Name = "rdb_single"
    Me.rdb_single.Size = New System.Drawing.Size(204, 17)
    Me.rdb_single.TabIndex = 1
    Me.rdb_single.TabStop = True
    Me.rdb_single.Text = "Export single atributes in separate files"
    Me.rdb_single.UseVisualStyleBackColor = True
    '
    'chl
    '
    Me.chl.CheckOnClick = True
    Me.chl.FormattingEnabled = True
    Me.chl.Location = New System.Drawing.Point(276, 58)
    Me.chl.Name = "chl"
    Me.chl.Size = New System.Drawing.Size(192, 169)
    Me.chl.Sorted = True
    Me.chl.TabIndex = 4
    '
    'lbl_chl
    '
    Me.lbl_chl.AutoSize = True
    Me.lbl_chl.Location = New System.Drawing.Point(273, 39)
    Me.lbl_chl.Name = "lbl_chl"
    Me.lbl_chl.Size = New System.Drawing.Size(173, 13)
    Me.lbl_chl.TabIndex = 3
    Me.lbl_chl.Text = "Choose the attributes for file export:"
    '
    'chk_all
    '
    Me.chk_all.AutoSize = True
    Me.chk_all.Location = New System.Drawing.Point(279, 228)
    Me.chk_all.Name = "chk_all"
    Me.chk_all.Size = New System.Drawing.Size(75, 17)
    Me.chk_all.TabIndex = 5
    Me.chk_all.Text = "Choose all"
    Me.chk_all.UseVisualStyleBackColor = True
    '
    'dlg_folder
    '
    Me.dlg_folder.Description = "Please select folder to store the attribute data files:"
    '
    'chk_append
    '
    Me.chk_append.AutoSize = True
    Me.chk_append.Location = New System.Drawing.Point(39, 67)
    Me.chk_append.Name = "chk_append"
    Me.chk_append.Size = New System.Drawing.Size(173, 17)
    Me.chk_append.TabIndex = 31
    Me.chk_append.Text = "Append data if output file exists"
    Me.chk_append.UseVisualStyleBackColor = True
    '
    'pic_append
    '
    Me.pic_append.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.pic_append.Image = My.Resources.Resources.Cmd_Save
    Me.pic_append.ImageLocation = ""
    Me.pic_append.Location = New System.Drawing.Point(12, 67)
    Me.pic_append.Margin = New System.Windows.Forms.Padding(0)
    Me.pic_append.Name = "pic_append"
    Me.pic_append.Size = New System.Drawing.Size(22, 16)
    Me.pic_append.TabIndex = 30
    Me.pic_append.TabStop = False
    '
    'pic_file_extension
    '
    Me.pic_file_extension.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.pic_file_extension.Image = My.Resources.Resources.Cmd_SaveAll
    Me.pic_file_extension.ImageLocation = ""
    Me.pic_file_extension.Location = New System.Drawing.Point(12, 94)
    Me.pic_file_extension.Margin = New System.Windows.Forms.Padding(0)
    Me.pic_file_extension.Name = "pic_file_extension"
    Me.pic_file_extension.Size = New System.Drawing.Size(22, 16)
    Me.pic_file_extension.TabIndex = 32
    Me.pic_file_extension.TabStop = False
    '
    'lbl_file_extension
    '
    Me.lbl_file_extension.AutoSize = True
    Me.lbl_file_extension.Location = New System.Drawing.Point(37, 96)
    Me.lbl_file_extension.Name = "lbl_file_extension"
    Me.lbl_file_extension.Size = New System.Drawing.Size(193, 13)
    Me.lbl_file_extension.TabIndex = 34
    Me.lbl_file_extension.Text = "File extension for the attribute files: TXT"
    '
    'chk_shortname
    '
    Me.chk_shortname.AutoSize = True
    Me.chk_shortname.Location = New System.Drawing.Point(39, 121)
    Me.chk_shortname.Name = "chk_shortname"
    Me.chk_shortname.Size = New System.Drawing.Size(153, 17)
    Me.chk_shortname.TabIndex = 36
    Me.chk_shortname.Text = "Short filenames (only RDN)"
    Me.chk_shortname.UseVisualStyleBackColor = True
    '
    'pic_shortname
    '
    Me.pic_shortname.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.pic_shortname.Image = My.Resources.Resources.Cmd_ShortFileNames
    Me.pic_shortname.ImageLocation = ""
    Me.pic_shortname.Location = New System.Drawing.Point(12, 121)
    Me.pic_shortname.Margin = New System.Windows.Forms.Padding(0)
    Me.pic_shortname.Name = "pic_shortname"
    Me.pic_shortname.Size = New System.Drawing.Size(22, 16)
    Me.pic_shortname.TabIndex = 35
    Me.pic_shortname.TabStop = False
    '
    'chk_hex
    '
    Me.chk_hex.AutoSize = True
    Me.chk_hex.Location = New System.Drawing.Point(39, 148)
    Me.chk_hex.Name = "chk_hex"
    Me.chk_hex.Size = New System.Drawing.Size(197, 17)
    Me.chk_hex.TabIndex = 38
    Me.chk_hex.Text = "HexString output for binary attributes"
    Me.chk_hex.UseVisualStyleBackColor = True
    '
    'pic_hex
    '
    Me.pic_hex.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.pic_hex.Image = My.Resources.Resources.Cmd_Hex
    Me.pic_hex.ImageLocation = ""
    Me.pic_hex.Location = New System.Drawing.Point(12, 148)
    Me.pic_hex.Margin = New System.Windows.Forms.Padding(0)
    Me.pic_hex.Name = "pic_hex"
    Me.pic_hex.Size = New System.Drawing.Size(22, 16)
    Me.pic_hex.TabIndex = 37
    Me.pic_hex.TabStop = False
    '
    'chk_array_sep
    '
    Me.chk_array_sep.AutoSize = True
    Me.chk_array_sep.Location = New System.Drawing.Point(39, 175)
    Me.chk_array_sep.Name = "chk_array_sep"
    Me.chk_array_sep.Size = New System.Drawing.Size(231, 17)
    Me.chk_array_sep.TabIndex = 40
    Me.chk_array_sep.Text = "Store multivalued attributes in one single file"
    Me.chk_array_sep.UseVisualStyleBackColor = True
    '
    'pic_array_sep
    '
    Me.pic_array_sep.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.pic_array_sep.Image = My.Resources.Resources.Cmd_Array_Separator
    Me.pic_array_sep.ImageLocation = ""
    Me.pic_array_sep.Location = New System.Drawing.Point(12, 175)
    Me.pic_array_sep.Margin = New System.Windows.Forms.Padding(0)
    Me.pic_array_sep.Name = "pic_array_sep"
    Me.pic_array_sep.Size = New System.Drawing.Size(22, 16)
    Me.pic_array_sep.TabIndex = 39
    Me.pic_array_sep.TabStop = False
    '
    'chk_extractdns
    '
    Me.chk_extractdns.AutoSize = True
    Me.chk_extractdns.Location = New System.Drawing.Point(39, 201)
    Me.chk_extractdns.Name = "chk_extractdns"
    Me.chk_extractdns.Size = New System.Drawing.Size(152, 17)
    Me.chk_extractdns.TabIndex = 42
    Me.chk_extractdns.Text = "Extract DNs from attributes"
    Me.chk_extractdns.UseVisualStyleBackColor = True
    '
    'pic_extractdns
    '
    Me.pic_extractdns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.pic_extractdns.Image = My.Resources.Resources.Cmd_ExtractDNs
    Me.pic_extractdns.ImageLocation = ""
    Me.pic_extractdns.Location = New System.Drawing.Point(12, 201)
    Me.pic_extractdns.Margin = New System.Windows.Forms.Padding(0)
    Me.pic_extractdns.Name = "pic_extractdns"
    Me.pic_extractdns.Size = New System.Drawing.Size(22, 16)
    Me.pic_extractdns.TabIndex = 41
    Me.pic_extractdns.TabStop = False
    '
    'chk_aot
    '
    Me.chk_aot.AutoSize = True
    Me.chk_aot.Location = New System.Drawing.Point(39, 228)
    Me.chk_aot.Name = "chk_aot"
    Me.chk_aot.Size = New System.Drawing.Size(141, 17)
    Me.chk_aot.TabIndex = 44
    Me.chk_aot.Text = "Strip Novell AOT header"
    Me.chk_aot.UseVisualStyleBackColor = True
    '
    'pic_aot
    '
    Me.pic_aot.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.pic_aot.Image = My.Resources.Resources.Cmd_Aot
    Me.pic_aot.ImageLocation = ""
    Me.pic_aot.Location = New System.Drawing.Point(12, 228)
    Me.pic_aot.Margin = New System.Windows.Forms.Padding(0)
    Me.pic_aot.Name = "pic_aot"
    Me.pic_aot.Size = New System.Drawing.Size(22, 16)
    Me.pic_aot.TabIndex = 43
    Me.pic_aot.TabStop = False
    '
    'dlg_export_att
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(480, 292)
    Me.Controls.Add(Me.chk_aot)
    Me.Controls.Add(Me.pic_aot)
    Me.Controls.Add(Me.chk_extractdns)
    Me.Controls.Add(Me.pic_extractdns)
    Me.Controls.Add(Me.chk_array_sep)
    Me.Controls.Add(Me.pic_array_sep)
    Me.Controls.Add(Me.chk_hex)
    Me.Controls.Add(Me.pic_hex)
    Me.Controls.Add(Me.chk_shortname)
    Me.Controls.Add(Me.pic_shortname)
    Me.Controls.Add(Me.lbl_file_extension)
    Me.Controls.Add(Me.pic_file_extension)
    Me.Controls.Add(Me.chk_append)
    Me.Controls.Add(Me.pic_append)
    Me.Controls.Add(Me.chk_all)
    Me.Controls.Add(Me.lbl_chl)
    Me.Controls.Add(Me.chl)
    Me.Controls.Add(Me.rdb_single)
    Me.Controls.Add(Me.rdb_all)
    Me.Controls.Add(Me.lbl_status)
    Me.Controls.Add(Me.btn_cancel)
    Me.Controls.Add(Me.btn_export)
    Me.Controls.Add(Me.pgb_status)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Name = "dlg_export_att"
    Me.Text = "Export Attributes"
    CType(Me.pic_append, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pic_file_extension, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pic_shortname, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pic_hex, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pic_array_sep, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pic_extractdns, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pic_aot, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
    Friend WithEvents btn_export As System.Windows.Forms.Button
    Friend WithEvents dlg_save As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_status As System.Windows.Forms.Label
    Friend WithEvents pgb_status As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_multifile As System.Windows.Forms.ToolStripLabel
    Friend WithEvents rdb_all As System.Windows.Forms.RadioButton
  Friend WithEvents rdb_single As System.Windows.Forms.RadioButton
  Friend WithEvents chl As System.Windows.Forms.CheckedListBox
  Friend WithEvents lbl_chl As System.Windows.Forms.Label
  Friend WithEvents chk_all As System.Windows.Forms.CheckBox
    Friend WithEvents dlg_folder As System.Windows.Forms.FolderBrowserDialog
  Friend WithEvents chk_append As System.Windows.Forms.CheckBox
  Friend WithEvents pic_append As System.Windows.Forms.PictureBox
  Friend WithEvents pic_file_extension As System.Windows.Forms.PictureBox
  Friend WithEvents lbl_file_extension As System.Windows.Forms.Label
  Friend WithEvents chk_shortname As System.Windows.Forms.CheckBox
  Friend WithEvents pic_shortname As System.Windows.Forms.PictureBox
  Friend WithEvents chk_hex As System.Windows.Forms.CheckBox
  Friend WithEvents pic_hex As System.Windows.Forms.PictureBox
  Friend WithEvents chk_array_sep As System.Windows.Forms.CheckBox
  Friend WithEvents pic_array_sep As System.Windows.Forms.PictureBox
    Friend WithEvents chk_extractdns As System.Windows.Forms.CheckBox
    Friend WithEvents pic_extractdns As System.Windows.Forms.PictureBox
    Friend WithEvents chk_aot As System.Windows.Forms.CheckBox
    Friend WithEvents pic_aot As System.Windows.Forms.PictureBox
End Class
