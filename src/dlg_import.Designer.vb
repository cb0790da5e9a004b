<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class dlg_import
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

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_import))
		Me.dlg_input_open = New System.Windows.Forms.OpenFileDialog()
		Me.btn_close = New System.Windows.Forms.Button()
		Me.btn_import = New System.Windows.Forms.Button()
		Me.lbl_filename = New System.Windows.Forms.Label()
		Me.txt_filename = New System.Windows.Forms.TextBox()
		Me.btn_select = New System.Windows.Forms.Button()
		Me.txt_output = New System.Windows.Forms.RichTextBox()
		Me.lbl_replace1 = New System.Windows.Forms.Label()
		Me.txt_dn2 = New System.Windows.Forms.TextBox()
		Me.lbl_replace2 = New System.Windows.Forms.Label()
		Me.cmb_replace = New System.Windows.Forms.ComboBox()
		Me.grp_output = New System.Windows.Forms.GroupBox()
		Me.pnl_output = New System.Windows.Forms.TableLayoutPanel()
		Me.pgb = New System.Windows.Forms.ProgressBar()
		Me.pnl_main = New System.Windows.Forms.TableLayoutPanel()
		Me.pnl_bottom = New System.Windows.Forms.TableLayoutPanel()
		Me.btn_abort = New System.Windows.Forms.Button()
		Me.lbl_status = New System.Windows.Forms.Label()
		Me.grp_options = New System.Windows.Forms.GroupBox()
		Me.pnl_options = New System.Windows.Forms.TableLayoutPanel()
		Me.pnl_op2 = New System.Windows.Forms.Panel()
		Me.chk_notlax = New System.Windows.Forms.CheckBox()
		Me.pnl_op1 = New System.Windows.Forms.TableLayoutPanel()
		Me.pnl_top = New System.Windows.Forms.TableLayoutPanel()
		Me.grp_output.SuspendLayout()
		Me.pnl_output.SuspendLayout()
		Me.pnl_main.SuspendLayout()
		Me.pnl_bottom.SuspendLayout()
		Me.grp_options.SuspendLayout()
		Me.pnl_options.SuspendLayout()
		Me.pnl_op2.SuspendLayout()
		Me.pnl_op1.SuspendLayout()
		Me.pnl_top.SuspendLayout()
		Me.SuspendLayout()
		'
		'dlg_input_open
		'
		Me.dlg_input_open.DefaultExt = "ldif"
		Me.dlg_input_open.Filter = "LDIF files|*.ldif|All files|*.*"
		Me.dlg_input_open.SupportMultiDottedExtensions = True
		Me.dlg_input_open.Title = "Select LDIF Import File"
		'
		'btn_close
		'
		Me.btn_close.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.btn_close.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btn_close.Location = New System.Drawing.Point(608, 4)
		Me.btn_close.Name = "btn_close"
		Me.btn_close.Size = New System.Drawing.Size(75, 23)
		Me.btn_close.TabIndex = 3
		Me.btn_close.Text = "Close"
		Me.btn_close.UseVisualStyleBackColor = True
		'
		'btn_import
		'
		Me.btn_import.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.btn_import.Enabled = False
		Me.btn_import.Location = New System.Drawing.Point(527, 4)
		Me.btn_import.Name = "btn_import"
		Me.btn_import.Size = New System.Drawing.Size(75, 23)
		Me.btn_import.TabIndex = 2
		Me.btn_import.Text = "Import"
		Me.btn_import.UseVisualStyleBackColor = True
		'
		'lbl_filename
		'
		Me.lbl_filename.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.lbl_filename.AutoSize = True
		Me.lbl_filename.Location = New System.Drawing.Point(3, 7)
		Me.lbl_filename.Name = "lbl_filename"
		Me.lbl_filename.Size = New System.Drawing.Size(76, 13)
		Me.lbl_filename.TabIndex = 0
		Me.lbl_filename.Text = "LDIF Input File"
		'
		'txt_filename
		'
		Me.txt_filename.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txt_filename.Location = New System.Drawing.Point(85, 5)
		Me.txt_filename.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
		Me.txt_filename.Name = "txt_filename"
		Me.txt_filename.Size = New System.Drawing.Size(515, 20)
		Me.txt_filename.TabIndex = 1
		'
		'btn_select
		'
		Me.btn_select.Location = New System.Drawing.Point(606, 3)
		Me.btn_select.Name = "btn_select"
		Me.btn_select.Size = New System.Drawing.Size(75, 22)
		Me.btn_select.TabIndex = 2
		Me.btn_select.Text = "Select"
		Me.btn_select.UseVisualStyleBackColor = True
		'
		'txt_output
		'
		Me.txt_output.BackColor = System.Drawing.SystemColors.Window
		Me.txt_output.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txt_output.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_output.ForeColor = System.Drawing.SystemColors.GrayText
		Me.txt_output.Location = New System.Drawing.Point(3, 3)
		Me.txt_output.Name = "txt_output"
		Me.txt_output.ReadOnly = True
		Me.txt_output.Size = New System.Drawing.Size(662, 122)
		Me.txt_output.TabIndex = 0
		Me.txt_output.Text = ""
		Me.txt_output.WordWrap = False
		'
		'lbl_replace1
		'
		Me.lbl_replace1.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.lbl_replace1.AutoSize = True
		Me.lbl_replace1.Location = New System.Drawing.Point(8, 7)
		Me.lbl_replace1.Name = "lbl_replace1"
		Me.lbl_replace1.Size = New System.Drawing.Size(66, 13)
		Me.lbl_replace1.TabIndex = 0
		Me.lbl_replace1.Text = "Replace DN"
		'
		'txt_dn2
		'
		Me.txt_dn2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txt_dn2.Location = New System.Drawing.Point(356, 3)
		Me.txt_dn2.Name = "txt_dn2"
		Me.txt_dn2.Size = New System.Drawing.Size(238, 20)
		Me.txt_dn2.TabIndex = 3
		'
		'lbl_replace2
		'
		Me.lbl_replace2.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.lbl_replace2.AutoSize = True
		Me.lbl_replace2.Location = New System.Drawing.Point(324, 7)
		Me.lbl_replace2.Name = "lbl_replace2"
		Me.lbl_replace2.Size = New System.Drawing.Size(26, 13)
		Me.lbl_replace2.TabIndex = 2
		Me.lbl_replace2.Text = "with"
		'
		'cmb_replace
		'
		Me.cmb_replace.Dock = System.Windows.Forms.DockStyle.Fill
		Me.cmb_replace.FormattingEnabled = True
		Me.cmb_replace.Location = New System.Drawing.Point(80, 3)
		Me.cmb_replace.Name = "cmb_replace"
		Me.cmb_replace.Size = New System.Drawing.Size(238, 21)
		Me.cmb_replace.TabIndex = 1
		'
		'grp_output
		'
		Me.grp_output.Controls.Add(Me.pnl_output)
		Me.grp_output.Dock = System.Windows.Forms.DockStyle.Fill
		Me.grp_output.Location = New System.Drawing.Point(3, 109)
		Me.grp_output.Name = "grp_output"
		Me.grp_output.Padding = New System.Windows.Forms.Padding(6)
		Me.grp_output.Size = New System.Drawing.Size(680, 153)
		Me.grp_output.TabIndex = 2
		Me.grp_output.TabStop = False
		Me.grp_output.Text = "Process Output"
		'
		'pnl_output
		'
		Me.pnl_output.ColumnCount = 1
		Me.pnl_output.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.pnl_output.Controls.Add(Me.txt_output, 0, 1)
		Me.pnl_output.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnl_output.Location = New System.Drawing.Point(6, 19)
		Me.pnl_output.Margin = New System.Windows.Forms.Padding(0)
		Me.pnl_output.Name = "pnl_output"
		Me.pnl_output.RowCount = 2
		Me.pnl_output.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.pnl_output.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.pnl_output.Size = New System.Drawing.Size(668, 128)
		Me.pnl_output.TabIndex = 0
		'
		'pgb
		'
		Me.pgb.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.pgb.Location = New System.Drawing.Point(127, 16)
		Me.pgb.Name = "pgb"
		Me.pgb.Size = New System.Drawing.Size(313, 12)
		Me.pgb.Style = System.Windows.Forms.ProgressBarStyle.Continuous
		Me.pgb.TabIndex = 1
		Me.pgb.Visible = False
		'
		'pnl_main
		'
		Me.pnl_main.ColumnCount = 1
		Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.pnl_main.Controls.Add(Me.pnl_bottom, 0, 3)
		Me.pnl_main.Controls.Add(Me.grp_options, 0, 1)
		Me.pnl_main.Controls.Add(Me.grp_output, 0, 2)
		Me.pnl_main.Controls.Add(Me.pnl_top, 0, 0)
		Me.pnl_main.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnl_main.Location = New System.Drawing.Point(0, 0)
		Me.pnl_main.Margin = New System.Windows.Forms.Padding(0)
		Me.pnl_main.Name = "pnl_main"
		Me.pnl_main.RowCount = 4
		Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
		Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 78.0!))
		Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
		Me.pnl_main.Size = New System.Drawing.Size(686, 296)
		Me.pnl_main.TabIndex = 20
		'
		'pnl_bottom
		'
		Me.pnl_bottom.ColumnCount = 5
		Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.pnl_bottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.pnl_bottom.Controls.Add(Me.btn_abort, 2, 0)
		Me.pnl_bottom.Controls.Add(Me.btn_close, 4, 0)
		Me.pnl_bottom.Controls.Add(Me.lbl_status, 0, 0)
		Me.pnl_bottom.Controls.Add(Me.btn_import, 3, 0)
		Me.pnl_bottom.Controls.Add(Me.pgb, 1, 0)
		Me.pnl_bottom.Location = New System.Drawing.Point(0, 265)
		Me.pnl_bottom.Margin = New System.Windows.Forms.Padding(0)
		Me.pnl_bottom.Name = "pnl_bottom"
		Me.pnl_bottom.RowCount = 1
		Me.pnl_bottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.pnl_bottom.Size = New System.Drawing.Size(686, 31)
		Me.pnl_bottom.TabIndex = 21
		'
		'btn_abort
		'
		Me.btn_abort.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.btn_abort.DialogResult = System.Windows.Forms.DialogResult.Abort
		Me.btn_abort.Location = New System.Drawing.Point(446, 4)
		Me.btn_abort.Name = "btn_abort"
		Me.btn_abort.Size = New System.Drawing.Size(75, 23)
		Me.btn_abort.TabIndex = 5
		Me.btn_abort.Text = "Abort"
		Me.btn_abort.UseVisualStyleBackColor = True
		'
		'lbl_status
		'
		Me.lbl_status.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lbl_status.AutoSize = True
		Me.lbl_status.Location = New System.Drawing.Point(3, 9)
		Me.lbl_status.Name = "lbl_status"
		Me.lbl_status.Size = New System.Drawing.Size(118, 13)
		Me.lbl_status.TabIndex = 0
		Me.lbl_status.Text = "Data import in progress "
		Me.lbl_status.Visible = False
		'
		'grp_options
		'
		Me.grp_options.Controls.Add(Me.pnl_options)
		Me.grp_options.Dock = System.Windows.Forms.DockStyle.Fill
		Me.grp_options.Location = New System.Drawing.Point(3, 31)
		Me.grp_options.Name = "grp_options"
		Me.grp_options.Size = New System.Drawing.Size(680, 72)
		Me.grp_options.TabIndex = 22
		Me.grp_options.TabStop = False
		Me.grp_options.Text = "Options"
		'
		'pnl_options
		'
		Me.pnl_options.ColumnCount = 1
		Me.pnl_options.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.pnl_options.Controls.Add(Me.pnl_op2, 0, 1)
		Me.pnl_options.Controls.Add(Me.pnl_op1, 0, 0)
		Me.pnl_options.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnl_options.Location = New System.Drawing.Point(3, 16)
		Me.pnl_options.Margin = New System.Windows.Forms.Padding(0)
		Me.pnl_options.Name = "pnl_options"
		Me.pnl_options.RowCount = 2
		Me.pnl_options.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
		Me.pnl_options.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.pnl_options.Size = New System.Drawing.Size(674, 53)
		Me.pnl_options.TabIndex = 22
		'
		'pnl_op2
		'
		Me.pnl_op2.Controls.Add(Me.chk_notlax)
		Me.pnl_op2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnl_op2.Location = New System.Drawing.Point(0, 28)
		Me.pnl_op2.Margin = New System.Windows.Forms.Padding(0)
		Me.pnl_op2.Name = "pnl_op2"
		Me.pnl_op2.Size = New System.Drawing.Size(674, 25)
		Me.pnl_op2.TabIndex = 21
		'
		'chk_notlax
		'
		Me.chk_notlax.AutoSize = True
		Me.chk_notlax.Location = New System.Drawing.Point(11, 4)
		Me.chk_notlax.Name = "chk_notlax"
		Me.chk_notlax.Size = New System.Drawing.Size(146, 17)
		Me.chk_notlax.TabIndex = 4
		Me.chk_notlax.Text = "Stop import if errors occur"
		Me.chk_notlax.UseVisualStyleBackColor = True
		'
		'pnl_op1
		'
		Me.pnl_op1.ColumnCount = 5
		Me.pnl_op1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 77.0!))
		Me.pnl_op1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.pnl_op1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.pnl_op1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.pnl_op1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 77.0!))
		Me.pnl_op1.Controls.Add(Me.txt_dn2, 3, 0)
		Me.pnl_op1.Controls.Add(Me.lbl_replace2, 2, 0)
		Me.pnl_op1.Controls.Add(Me.lbl_replace1, 0, 0)
		Me.pnl_op1.Controls.Add(Me.cmb_replace, 1, 0)
		Me.pnl_op1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnl_op1.Location = New System.Drawing.Point(0, 0)
		Me.pnl_op1.Margin = New System.Windows.Forms.Padding(0)
		Me.pnl_op1.Name = "pnl_op1"
		Me.pnl_op1.RowCount = 1
		Me.pnl_op1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.pnl_op1.Size = New System.Drawing.Size(674, 28)
		Me.pnl_op1.TabIndex = 1
		'
		'pnl_top
		'
		Me.pnl_top.ColumnCount = 3
		Me.pnl_top.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 82.0!))
		Me.pnl_top.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.pnl_top.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
		Me.pnl_top.Controls.Add(Me.btn_select, 2, 0)
		Me.pnl_top.Controls.Add(Me.lbl_filename, 0, 0)
		Me.pnl_top.Controls.Add(Me.txt_filename, 1, 0)
		Me.pnl_top.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnl_top.Location = New System.Drawing.Point(0, 0)
		Me.pnl_top.Margin = New System.Windows.Forms.Padding(0)
		Me.pnl_top.Name = "pnl_top"
		Me.pnl_top.RowCount = 1
		Me.pnl_top.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.pnl_top.Size = New System.Drawing.Size(686, 28)
		Me.pnl_top.TabIndex = 0
		'
		'dlg_import
		'
		Me.AcceptButton = Me.btn_import
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.btn_close
		Me.ClientSize = New System.Drawing.Size(686, 296)
		Me.Controls.Add(Me.pnl_main)
		Me.DoubleBuffered = True
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.MinimumSize = New System.Drawing.Size(365, 250)
		Me.Name = "dlg_import"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "LDIF Directory  Import"
		Me.grp_output.ResumeLayout(False)
		Me.pnl_output.ResumeLayout(False)
		Me.pnl_main.ResumeLayout(False)
		Me.pnl_bottom.ResumeLayout(False)
		Me.pnl_bottom.PerformLayout()
		Me.grp_options.ResumeLayout(False)
		Me.pnl_options.ResumeLayout(False)
		Me.pnl_op2.ResumeLayout(False)
		Me.pnl_op2.PerformLayout()
		Me.pnl_op1.ResumeLayout(False)
		Me.pnl_op1.PerformLayout()
		Me.pnl_top.ResumeLayout(False)
		Me.pnl_top.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents dlg_input_open As System.Windows.Forms.OpenFileDialog
	Friend WithEvents btn_close As System.Windows.Forms.Button
	Friend WithEvents btn_import As System.Windows.Forms.Button
	Friend WithEvents lbl_filename As System.Windows.Forms.Label
	Friend WithEvents txt_filename As System.Windows.Forms.TextBox
	Friend WithEvents btn_select As System.Windows.Forms.Button
	Friend WithEvents txt_output As System.Windows.Forms.RichTextBox
	Friend WithEvents lbl_replace1 As System.Windows.Forms.Label
	Friend WithEvents txt_dn2 As System.Windows.Forms.TextBox
	Friend WithEvents lbl_replace2 As System.Windows.Forms.Label
	Friend WithEvents cmb_replace As System.Windows.Forms.ComboBox
	Friend WithEvents grp_output As System.Windows.Forms.GroupBox
	Friend WithEvents pnl_main As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents pnl_top As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents pnl_op1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents pnl_output As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents pgb As System.Windows.Forms.ProgressBar
	Friend WithEvents lbl_status As System.Windows.Forms.Label
	Friend WithEvents pnl_op2 As System.Windows.Forms.Panel
	Friend WithEvents chk_notlax As System.Windows.Forms.CheckBox
	Friend WithEvents grp_options As System.Windows.Forms.GroupBox
	Friend WithEvents pnl_options As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents pnl_bottom As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents btn_abort As System.Windows.Forms.Button
End Class
