<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_export_lst
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim Panel1 As System.Windows.Forms.Panel
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_export_lst))
        Me.pic_warning = New System.Windows.Forms.PictureBox()
        Me.lbl_exampleonly = New System.Windows.Forms.Label()
        Me.lbl_preview_bottom = New System.Windows.Forms.Label()
        Me.btn_export = New System.Windows.Forms.Button()
        Me.dlg_save = New System.Windows.Forms.SaveFileDialog()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.stp_type = New System.Windows.Forms.ToolStrip()
        Me.btn_xls = New System.Windows.Forms.ToolStripButton()
        Me.btn_xml = New System.Windows.Forms.ToolStripButton()
        Me.btn_ldif = New System.Windows.Forms.ToolStripButton()
        Me.btn_txt = New System.Windows.Forms.ToolStripButton()
        Me.pnl_preview = New System.Windows.Forms.TableLayoutPanel()
        Me.pic = New System.Windows.Forms.PictureBox()
        Me.lbl_preview = New System.Windows.Forms.Label()
        Me.chl = New System.Windows.Forms.CheckedListBox()
        Me.cmb_lineseparator = New System.Windows.Forms.ComboBox()
        Me.cmb = New System.Windows.Forms.ComboBox()
        Me.cmb_separator = New System.Windows.Forms.ComboBox()
        Me.lbl_status = New System.Windows.Forms.Label()
        Me.pgb_status = New System.Windows.Forms.ProgressBar()
        Me.timer_checkbuttons = New System.Windows.Forms.Timer(Me.components)
        Me.pic_append = New System.Windows.Forms.PictureBox()
        Me.chk_append = New System.Windows.Forms.CheckBox()
        Me.chk_header = New System.Windows.Forms.CheckBox()
        Me.pic_header = New System.Windows.Forms.PictureBox()
        Me.chk_hex = New System.Windows.Forms.CheckBox()
        Me.pic_hex = New System.Windows.Forms.PictureBox()
        Me.chk_ldapadd = New System.Windows.Forms.CheckBox()
        Me.pic_ldapadd = New System.Windows.Forms.PictureBox()
        Me.chk_multi = New System.Windows.Forms.CheckBox()
        Me.pic_multi = New System.Windows.Forms.PictureBox()
        Me.chk_multiline = New System.Windows.Forms.CheckBox()
        Me.pic_multiline = New System.Windows.Forms.PictureBox()
        Me.pic_multifile = New System.Windows.Forms.PictureBox()
        Me.lbl_multifile = New System.Windows.Forms.Label()
        Me.pic_settings = New System.Windows.Forms.PictureBox()
        Me.mnu_settings = New System.Windows.Forms.MenuStrip()
        Me.lbl_settings = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_file_extension = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_shortname = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_relativepath = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_array_sep = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_extractdns = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_aot = New System.Windows.Forms.ToolStripMenuItem()
        Me.pic_arrowdown = New System.Windows.Forms.PictureBox()
        Panel1 = New System.Windows.Forms.Panel()
        Panel1.SuspendLayout()
        CType(Me.pic_warning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stp_type.SuspendLayout()
        Me.pnl_preview.SuspendLayout()
        CType(Me.pic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_append, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_header, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_hex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_ldapadd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_multi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_multiline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_multifile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_settings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnu_settings.SuspendLayout()
        CType(Me.pic_arrowdown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Panel1.Controls.Add(Me.pic_warning)
        Panel1.Controls.Add(Me.lbl_exampleonly)
        Panel1.Controls.Add(Me.lbl_preview_bottom)
        Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Panel1.Location = New System.Drawing.Point(2, 185)
        Panel1.Margin = New System.Windows.Forms.Padding(0)
        Panel1.Name = "pnl_previewbottom"
        Panel1.Size = New System.Drawing.Size(383, 73)
        Panel1.TabIndex = 24
        '
        'pic_warning
        '
        Me.pic_warning.Image = My.Resources.Resources.Win_Attention_mini
        Me.pic_warning.Location = New System.Drawing.Point(7, 13)
        Me.pic_warning.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_warning.Name = "pic_warning"
        Me.pic_warning.Size = New System.Drawing.Size(32, 32)
        Me.pic_warning.TabIndex = 28
        Me.pic_warning.TabStop = False
        '
        'lbl_exampleonly
        '
        Me.lbl_exampleonly.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl_exampleonly.AutoSize = True
        Me.lbl_exampleonly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_exampleonly.Location = New System.Drawing.Point(42, 29)
        Me.lbl_exampleonly.Name = "lbl_exampleonly"
        Me.lbl_exampleonly.Size = New System.Drawing.Size(331, 13)
        Me.lbl_exampleonly.TabIndex = 27
        Me.lbl_exampleonly.Text = "No real output data is displayed - this is only an example!"
        '
        'lbl_preview_bottom
        '
        Me.lbl_preview_bottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_preview_bottom.Location = New System.Drawing.Point(42, 13)
        Me.lbl_preview_bottom.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbl_preview_bottom.Name = "lbl_preview_bottom"
        Me.lbl_preview_bottom.Size = New System.Drawing.Size(340, 16)
        Me.lbl_preview_bottom.TabIndex = 23
        Me.lbl_preview_bottom.Text = "This example shows you the output formatting for the current settings."
        '
        'btn_export
        '
        Me.btn_export.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_export.Location = New System.Drawing.Point(611, 277)
        Me.btn_export.Name = "btn_export"
        Me.btn_export.Size = New System.Drawing.Size(75, 23)
        Me.btn_export.TabIndex = 5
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
        Me.btn_cancel.Location = New System.Drawing.Point(692, 277)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 6
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'stp_type
        '
        Me.stp_type.BackColor = System.Drawing.SystemColors.Control
        Me.stp_type.Dock = System.Windows.Forms.DockStyle.None
        Me.stp_type.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.stp_type.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_xls, Me.btn_xml, Me.btn_ldif, Me.btn_txt})
        Me.stp_type.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.stp_type.Location = New System.Drawing.Point(9, 9)
        Me.stp_type.Name = "stp_type"
        Me.stp_type.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.stp_type.Size = New System.Drawing.Size(320, 38)
        Me.stp_type.TabIndex = 5
        '
        'btn_xls
        '
        Me.btn_xls.Image = My.Resources.Resources.Cmd_ExcelFile
        Me.btn_xls.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_xls.Name = "btn_xls"
        Me.btn_xls.Size = New System.Drawing.Size(67, 35)
        Me.btn_xls.Text = "Excel File   "
        Me.btn_xls.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_xml
        '
        Me.btn_xml.Image = My.Resources.Resources.Cmd_XMLFile
        Me.btn_xml.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_xml.Name = "btn_xml"
        Me.btn_xml.Size = New System.Drawing.Size(65, 35)
        Me.btn_xml.Text = "XML File   "
        Me.btn_xml.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_ldif
        '
        Me.btn_ldif.Image = My.Resources.Resources.Cmd_LDIF
        Me.btn_ldif.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ldif.Name = "btn_ldif"
        Me.btn_ldif.Size = New System.Drawing.Size(55, 35)
        Me.btn_ldif.Text = "LDIF File"
        Me.btn_ldif.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_txt
        '
        Me.btn_txt.Checked = True
        Me.btn_txt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btn_txt.Image = My.Resources.Resources.Cmd_TxtFile
        Me.btn_txt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_txt.Name = "btn_txt"
        Me.btn_txt.Size = New System.Drawing.Size(132, 35)
        Me.btn_txt.Text = "Text File with separator"
        Me.btn_txt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'pnl_preview
        '
        Me.pnl_preview.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.pnl_preview.ColumnCount = 1
        Me.pnl_preview.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_preview.Controls.Add(Me.pic, 0, 1)
        Me.pnl_preview.Controls.Add(Me.lbl_preview, 0, 0)
        Me.pnl_preview.Controls.Add(Panel1, 0, 2)
        Me.pnl_preview.Location = New System.Drawing.Point(379, 6)
        Me.pnl_preview.Name = "pnl_preview"
        Me.pnl_preview.RowCount = 3
        Me.pnl_preview.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.pnl_preview.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 154.0!))
        Me.pnl_preview.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_preview.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnl_preview.Size = New System.Drawing.Size(387, 260)
        Me.pnl_preview.TabIndex = 11
        '
        'pic
        '
        Me.pic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pic.Location = New System.Drawing.Point(2, 29)
        Me.pic.Margin = New System.Windows.Forms.Padding(0)
        Me.pic.Name = "pic"
        Me.pic.Size = New System.Drawing.Size(383, 154)
        Me.pic.TabIndex = 0
        Me.pic.TabStop = False
        '
        'lbl_preview
        '
        Me.lbl_preview.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl_preview.AutoSize = True
        Me.lbl_preview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_preview.Location = New System.Drawing.Point(5, 8)
        Me.lbl_preview.Name = "lbl_preview"
        Me.lbl_preview.Size = New System.Drawing.Size(126, 13)
        Me.lbl_preview.TabIndex = 22
        Me.lbl_preview.Text = "Example Output Preview:"
        '
        'chl
        '
        Me.chl.CheckOnClick = True
        Me.chl.FormattingEnabled = True
        Me.chl.HorizontalScrollbar = True
        Me.chl.Items.AddRange(New Object() {"Test -------------------------------------------------------------", "Test", "Test", "Test", "Test", "Test", "Test"})
        Me.chl.Location = New System.Drawing.Point(205, 222)
        Me.chl.Name = "chl"
        Me.chl.Size = New System.Drawing.Size(167, 79)
        Me.chl.TabIndex = 2
        Me.chl.Visible = False
        '
        'cmb_lineseparator
        '
        Me.cmb_lineseparator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_lineseparator.FormattingEnabled = True
        Me.cmb_lineseparator.Items.AddRange(New Object() {"%", "#", ",", ";", "$", "|", "\", "\\", "/", "//"})
        Me.cmb_lineseparator.Location = New System.Drawing.Point(317, 195)
        Me.cmb_lineseparator.Name = "cmb_lineseparator"
        Me.cmb_lineseparator.Size = New System.Drawing.Size(47, 21)
        Me.cmb_lineseparator.TabIndex = 1
        '
        'cmb
        '
        Me.cmb.FormattingEnabled = True
        Me.cmb.Location = New System.Drawing.Point(205, 222)
        Me.cmb.Name = "cmb"
        Me.cmb.Size = New System.Drawing.Size(167, 21)
        Me.cmb.TabIndex = 3
        '
        'cmb_separator
        '
        Me.cmb_separator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_separator.FormattingEnabled = True
        Me.cmb_separator.Items.AddRange(New Object() {"%", "#", ",", ";", "$", "|", "\", "\\", "/", "//"})
        Me.cmb_separator.Location = New System.Drawing.Point(332, 23)
        Me.cmb_separator.Name = "cmb_separator"
        Me.cmb_separator.Size = New System.Drawing.Size(40, 21)
        Me.cmb_separator.TabIndex = 6
        '
        'lbl_status
        '
        Me.lbl_status.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_status.AutoSize = True
        Me.lbl_status.Location = New System.Drawing.Point(5, 282)
        Me.lbl_status.Name = "lbl_status"
        Me.lbl_status.Size = New System.Drawing.Size(119, 13)
        Me.lbl_status.TabIndex = 23
        Me.lbl_status.Text = "Data export in progress "
        Me.lbl_status.Visible = False
        '
        'pgb_status
        '
        Me.pgb_status.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pgb_status.Location = New System.Drawing.Point(130, 283)
        Me.pgb_status.Name = "pgb_status"
        Me.pgb_status.Size = New System.Drawing.Size(438, 12)
        Me.pgb_status.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pgb_status.TabIndex = 24
        Me.pgb_status.Visible = False
        '
        'timer_checkbuttons
        '
        Me.timer_checkbuttons.Enabled = True
        '
        'pic_append
        '
        Me.pic_append.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pic_append.Image = My.Resources.Resources.Cmd_Save
        Me.pic_append.ImageLocation = ""
        Me.pic_append.Location = New System.Drawing.Point(8, 67)
        Me.pic_append.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_append.Name = "pic_append"
        Me.pic_append.Size = New System.Drawing.Size(22, 16)
        Me.pic_append.TabIndex = 28
        Me.pic_append.TabStop = False
        '
        'chk_append
        '
        Me.chk_append.AutoSize = True
        Me.chk_append.Location = New System.Drawing.Point(35, 67)
        Me.chk_append.Name = "chk_append"
        Me.chk_append.Size = New System.Drawing.Size(173, 17)
        Me.chk_append.TabIndex = 29
        Me.chk_append.Text = "Append data if output file exists"
        Me.chk_append.UseVisualStyleBackColor = True
        '
        'chk_header
        '
        Me.chk_header.AutoSize = True
        Me.chk_header.Location = New System.Drawing.Point(35, 93)
        Me.chk_header.Name = "chk_header"
        Me.chk_header.Size = New System.Drawing.Size(191, 17)
        Me.chk_header.TabIndex = 31
        Me.chk_header.Text = "Output with attribute name headers"
        Me.chk_header.UseVisualStyleBackColor = True
        '
        'pic_header
        '
        Me.pic_header.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pic_header.Image = My.Resources.Resources.Cmd_ExportHeader
        Me.pic_header.ImageLocation = ""
        Me.pic_header.Location = New System.Drawing.Point(8, 93)
        Me.pic_header.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_header.Name = "pic_header"
        Me.pic_header.Size = New System.Drawing.Size(22, 16)
        Me.pic_header.TabIndex = 30
        Me.pic_header.TabStop = False
        '
        'chk_hex
        '
        Me.chk_hex.AutoSize = True
        Me.chk_hex.Location = New System.Drawing.Point(35, 119)
        Me.chk_hex.Name = "chk_hex"
        Me.chk_hex.Size = New System.Drawing.Size(197, 17)
        Me.chk_hex.TabIndex = 33
        Me.chk_hex.Text = "HexString output for binary attributes"
        Me.chk_hex.UseVisualStyleBackColor = True
        '
        'pic_hex
        '
        Me.pic_hex.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pic_hex.Image = My.Resources.Resources.Cmd_Hex
        Me.pic_hex.ImageLocation = ""
        Me.pic_hex.Location = New System.Drawing.Point(8, 119)
        Me.pic_hex.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_hex.Name = "pic_hex"
        Me.pic_hex.Size = New System.Drawing.Size(22, 16)
        Me.pic_hex.TabIndex = 32
        Me.pic_hex.TabStop = False
        '
        'chk_ldapadd
        '
        Me.chk_ldapadd.AutoSize = True
        Me.chk_ldapadd.Location = New System.Drawing.Point(35, 145)
        Me.chk_ldapadd.Name = "chk_ldapadd"
        Me.chk_ldapadd.Size = New System.Drawing.Size(163, 17)
        Me.chk_ldapadd.TabIndex = 35
        Me.chk_ldapadd.Text = "Prepare LDIF file for re-import"
        Me.chk_ldapadd.UseVisualStyleBackColor = True
        '
        'pic_ldapadd
        '
        Me.pic_ldapadd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pic_ldapadd.Image = My.Resources.Resources.Cmd_LDIFAdd
        Me.pic_ldapadd.ImageLocation = ""
        Me.pic_ldapadd.Location = New System.Drawing.Point(8, 145)
        Me.pic_ldapadd.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_ldapadd.Name = "pic_ldapadd"
        Me.pic_ldapadd.Size = New System.Drawing.Size(22, 16)
        Me.pic_ldapadd.TabIndex = 34
        Me.pic_ldapadd.TabStop = False
        '
        'chk_multi
        '
        Me.chk_multi.AutoSize = True
        Me.chk_multi.Location = New System.Drawing.Point(35, 171)
        Me.chk_multi.Name = "chk_multi"
        Me.chk_multi.Size = New System.Drawing.Size(230, 17)
        Me.chk_multi.TabIndex = 37
        Me.chk_multi.Text = "Condensed output for multivalued attributes"
        Me.chk_multi.UseVisualStyleBackColor = True
        '
        'pic_multi
        '
        Me.pic_multi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pic_multi.Image = My.Resources.Resources.Cmd_MultiLine
        Me.pic_multi.ImageLocation = ""
        Me.pic_multi.Location = New System.Drawing.Point(8, 171)
        Me.pic_multi.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_multi.Name = "pic_multi"
        Me.pic_multi.Size = New System.Drawing.Size(22, 16)
        Me.pic_multi.TabIndex = 36
        Me.pic_multi.TabStop = False
        '
        'chk_multiline
        '
        Me.chk_multiline.AutoSize = True
        Me.chk_multiline.Location = New System.Drawing.Point(35, 197)
        Me.chk_multiline.Name = "chk_multiline"
        Me.chk_multiline.Size = New System.Drawing.Size(276, 17)
        Me.chk_multiline.TabIndex = 39
        Me.chk_multiline.Text = "Multivalued attributes in one single line with separator"
        Me.chk_multiline.UseVisualStyleBackColor = True
        '
        'pic_multiline
        '
        Me.pic_multiline.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pic_multiline.Image = My.Resources.Resources.Cmd_Multi
        Me.pic_multiline.ImageLocation = ""
        Me.pic_multiline.Location = New System.Drawing.Point(8, 197)
        Me.pic_multiline.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_multiline.Name = "pic_multiline"
        Me.pic_multiline.Size = New System.Drawing.Size(22, 16)
        Me.pic_multiline.TabIndex = 38
        Me.pic_multiline.TabStop = False
        '
        'pic_multifile
        '
        Me.pic_multifile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pic_multifile.Image = My.Resources.Resources.Cmd_MultiFile
        Me.pic_multifile.ImageLocation = ""
        Me.pic_multifile.Location = New System.Drawing.Point(8, 223)
        Me.pic_multifile.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_multifile.Name = "pic_multifile"
        Me.pic_multifile.Size = New System.Drawing.Size(22, 16)
        Me.pic_multifile.TabIndex = 40
        Me.pic_multifile.TabStop = False
        '
        'lbl_multifile
        '
        Me.lbl_multifile.AutoSize = True
        Me.lbl_multifile.Location = New System.Drawing.Point(36, 225)
        Me.lbl_multifile.Name = "lbl_multifile"
        Me.lbl_multifile.Size = New System.Drawing.Size(169, 13)
        Me.lbl_multifile.TabIndex = 41
        Me.lbl_multifile.Text = "Create data files for these columns"
        '
        'pic_settings
        '
        Me.pic_settings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pic_settings.Image = My.Resources.Resources.Cmd_MultiFileSettings
        Me.pic_settings.ImageLocation = ""
        Me.pic_settings.Location = New System.Drawing.Point(8, 249)
        Me.pic_settings.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_settings.Name = "pic_settings"
        Me.pic_settings.Size = New System.Drawing.Size(18, 16)
        Me.pic_settings.TabIndex = 42
        Me.pic_settings.TabStop = False
        '
        'mnu_settings
        '
        Me.mnu_settings.Dock = System.Windows.Forms.DockStyle.None
        Me.mnu_settings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbl_settings})
        Me.mnu_settings.Location = New System.Drawing.Point(23, 245)
        Me.mnu_settings.Name = "mnu_settings"
        Me.mnu_settings.Size = New System.Drawing.Size(155, 24)
        Me.mnu_settings.TabIndex = 43
        Me.mnu_settings.Text = "MenuStrip1"
        '
        'lbl_settings
        '
        Me.lbl_settings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_file_extension, Me.btn_shortname, Me.btn_relativepath, Me.btn_array_sep, Me.btn_extractdns, Me.btn_aot})
        Me.lbl_settings.Name = "lbl_settings"
        Me.lbl_settings.Size = New System.Drawing.Size(147, 20)
        Me.lbl_settings.Text = "Data files export settings"
        '
        'btn_file_extension
        '
        Me.btn_file_extension.Checked = True
        Me.btn_file_extension.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btn_file_extension.Image = My.Resources.Resources.Cmd_SaveAll
        Me.btn_file_extension.Name = "btn_file_extension"
        Me.btn_file_extension.Size = New System.Drawing.Size(311, 22)
        Me.btn_file_extension.Text = "File Extension for the Attribute Files: TXT"
        '
        'btn_shortname
        '
        Me.btn_shortname.Name = "btn_shortname"
        Me.btn_shortname.Size = New System.Drawing.Size(311, 22)
        Me.btn_shortname.Text = "Create Short Filenames"
        '
        'btn_relativepath
        '
        Me.btn_relativepath.Name = "btn_relativepath"
        Me.btn_relativepath.Size = New System.Drawing.Size(311, 22)
        Me.btn_relativepath.Text = "Create realtive path links in parent document"
        '
        'btn_array_sep
        '
        Me.btn_array_sep.Name = "btn_array_sep"
        Me.btn_array_sep.Size = New System.Drawing.Size(311, 22)
        Me.btn_array_sep.Text = "Store multivalued attributes in several files"
        '
        'btn_extractdns
        '
        Me.btn_extractdns.Name = "btn_extractdns"
        Me.btn_extractdns.Size = New System.Drawing.Size(311, 22)
        Me.btn_extractdns.Text = "Extract DNs from complex attributes"
        '
        'btn_aot
        '
        Me.btn_aot.Name = "btn_aot"
        Me.btn_aot.Size = New System.Drawing.Size(311, 22)
        Me.btn_aot.Text = "Strip AOT headers from Novell Attributes"
        '
        'pic_arrowdown
        '
        Me.pic_arrowdown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pic_arrowdown.Image = My.Resources.Resources.Arrow_Down_System_Short
        Me.pic_arrowdown.ImageLocation = ""
        Me.pic_arrowdown.Location = New System.Drawing.Point(176, 250)
        Me.pic_arrowdown.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_arrowdown.Name = "pic_arrowdown"
        Me.pic_arrowdown.Size = New System.Drawing.Size(18, 16)
        Me.pic_arrowdown.TabIndex = 44
        Me.pic_arrowdown.TabStop = False
        '
        'dlg_export_lst
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(779, 312)
        Me.Controls.Add(Me.pic_settings)
        Me.Controls.Add(Me.chl)
        Me.Controls.Add(Me.lbl_multifile)
        Me.Controls.Add(Me.pic_multifile)
        Me.Controls.Add(Me.chk_multiline)
        Me.Controls.Add(Me.pic_multiline)
        Me.Controls.Add(Me.chk_multi)
        Me.Controls.Add(Me.pic_multi)
        Me.Controls.Add(Me.chk_ldapadd)
        Me.Controls.Add(Me.pic_ldapadd)
        Me.Controls.Add(Me.chk_hex)
        Me.Controls.Add(Me.pic_hex)
        Me.Controls.Add(Me.chk_header)
        Me.Controls.Add(Me.pic_header)
        Me.Controls.Add(Me.chk_append)
        Me.Controls.Add(Me.pic_append)
        Me.Controls.Add(Me.lbl_status)
        Me.Controls.Add(Me.cmb)
        Me.Controls.Add(Me.cmb_separator)
        Me.Controls.Add(Me.cmb_lineseparator)
        Me.Controls.Add(Me.pnl_preview)
        Me.Controls.Add(Me.stp_type)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_export)
        Me.Controls.Add(Me.pgb_status)
        Me.Controls.Add(Me.mnu_settings)
        Me.Controls.Add(Me.pic_arrowdown)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnu_settings
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_export_lst"
        Me.Text = "Export Object List"
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        CType(Me.pic_warning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stp_type.ResumeLayout(False)
        Me.stp_type.PerformLayout()
        Me.pnl_preview.ResumeLayout(False)
        Me.pnl_preview.PerformLayout()
        CType(Me.pic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_append, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_header, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_hex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_ldapadd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_multi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_multiline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_multifile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_settings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnu_settings.ResumeLayout(False)
        Me.mnu_settings.PerformLayout()
        CType(Me.pic_arrowdown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_export As System.Windows.Forms.Button
    Friend WithEvents dlg_save As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents pnl_preview As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents stp_type As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_txt As System.Windows.Forms.ToolStripButton
    Friend WithEvents chl As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmb_lineseparator As System.Windows.Forms.ComboBox
    Friend WithEvents cmb As System.Windows.Forms.ComboBox
    Friend WithEvents pic As System.Windows.Forms.PictureBox
    Friend WithEvents cmb_separator As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_status As System.Windows.Forms.Label
    Friend WithEvents pgb_status As System.Windows.Forms.ProgressBar
    Friend WithEvents btn_xls As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_xml As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_ldif As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_preview_bottom As System.Windows.Forms.Label
    Friend WithEvents timer_checkbuttons As System.Windows.Forms.Timer
    Friend WithEvents lbl_preview As System.Windows.Forms.Label
    Friend WithEvents lbl_exampleonly As System.Windows.Forms.Label
    Friend WithEvents pic_warning As System.Windows.Forms.PictureBox
    Friend WithEvents pic_append As System.Windows.Forms.PictureBox
    Friend WithEvents chk_append As System.Windows.Forms.CheckBox
    Friend WithEvents chk_header As System.Windows.Forms.CheckBox
    Friend WithEvents pic_header As System.Windows.Forms.PictureBox
    Friend WithEvents chk_hex As System.Windows.Forms.CheckBox
    Friend WithEvents pic_hex As System.Windows.Forms.PictureBox
    Friend WithEvents chk_ldapadd As System.Windows.Forms.CheckBox
    Friend WithEvents pic_ldapadd As System.Windows.Forms.PictureBox
    Friend WithEvents chk_multi As System.Windows.Forms.CheckBox
    Friend WithEvents pic_multi As System.Windows.Forms.PictureBox
    Friend WithEvents chk_multiline As System.Windows.Forms.CheckBox
    Friend WithEvents pic_multiline As System.Windows.Forms.PictureBox
    Friend WithEvents pic_multifile As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_multifile As System.Windows.Forms.Label
    Friend WithEvents pic_settings As System.Windows.Forms.PictureBox
    Friend WithEvents mnu_settings As System.Windows.Forms.MenuStrip
    Friend WithEvents lbl_settings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_file_extension As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_shortname As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_relativepath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_array_sep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_extractdns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_aot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pic_arrowdown As System.Windows.Forms.PictureBox
End Class
