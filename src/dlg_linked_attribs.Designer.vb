<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_linked_attribs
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
        Me.components = New System.ComponentModel.Container
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"", "Attribute 1", "Attribute 2"}, 0)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_linked_attribs))
        Me.btn_ok = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.lbl_header = New System.Windows.Forms.Label
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel
        Me.btn_add = New System.Windows.Forms.Button
        Me.pnl_btns = New System.Windows.Forms.TableLayoutPanel
        Me.btn_delete = New System.Windows.Forms.Button
        Me.btn_reset = New System.Windows.Forms.Button
        Me.pnl_pair = New System.Windows.Forms.Panel
        Me.mnu_settings = New System.Windows.Forms.MenuStrip
        Me.lbl_settings = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_WriteThisAndBackLink_Both = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_WriteThisAndBackLink_L = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_WriteThisAndBackLink_R = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_OnlyBackLink_L = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_OnlyBackLink_R = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_WriteThisAndSame_Both = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_WriteThisAndSame_L = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_WriteThisAndSame_R = New System.Windows.Forms.ToolStripMenuItem
        Me.cmb_r = New System.Windows.Forms.ComboBox
        Me.cmb_l = New System.Windows.Forms.ComboBox
        Me.txt_l = New System.Windows.Forms.TextBox
        Me.txt_r = New System.Windows.Forms.TextBox
        Me.lst = New System.Windows.Forms.ListView
        Me.clm_op = New System.Windows.Forms.ColumnHeader
        Me.clm_left = New System.Windows.Forms.ColumnHeader
        Me.clm_right = New System.Windows.Forms.ColumnHeader
        Me.clm_sep1 = New System.Windows.Forms.ColumnHeader
        Me.clm_sep2 = New System.Windows.Forms.ColumnHeader
        Me.img = New System.Windows.Forms.ImageList(Me.components)
        Me.pnl_main.SuspendLayout()
        Me.pnl_btns.SuspendLayout()
        Me.pnl_pair.SuspendLayout()
        Me.mnu_settings.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_ok.Location = New System.Drawing.Point(439, 325)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(87, 23)
        Me.btn_ok.TabIndex = 0
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(532, 325)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(87, 23)
        Me.btn_cancel.TabIndex = 1
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'lbl_header
        '
        Me.lbl_header.AutoSize = True
        Me.lbl_header.Location = New System.Drawing.Point(3, 3)
        Me.lbl_header.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_header.Name = "lbl_header"
        Me.lbl_header.Size = New System.Drawing.Size(295, 13)
        Me.lbl_header.TabIndex = 2
        Me.lbl_header.Text = "These are the linked attributes for the selected environments:"
        '
        'pnl_main
        '
        Me.pnl_main.ColumnCount = 2
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 93.0!))
        Me.pnl_main.Controls.Add(Me.btn_ok, 0, 3)
        Me.pnl_main.Controls.Add(Me.btn_add, 1, 1)
        Me.pnl_main.Controls.Add(Me.btn_cancel, 1, 3)
        Me.pnl_main.Controls.Add(Me.lbl_header, 0, 0)
        Me.pnl_main.Controls.Add(Me.pnl_btns, 1, 2)
        Me.pnl_main.Controls.Add(Me.pnl_pair, 0, 1)
        Me.pnl_main.Controls.Add(Me.lst, 0, 2)
        Me.pnl_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_main.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.RowCount = 4
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 253.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.pnl_main.Size = New System.Drawing.Size(622, 353)
        Me.pnl_main.TabIndex = 5
        '
        'btn_add
        '
        Me.btn_add.Enabled = False
        Me.btn_add.Location = New System.Drawing.Point(532, 23)
        Me.btn_add.Name = "btn_add"
        Me.btn_add.Size = New System.Drawing.Size(87, 23)
        Me.btn_add.TabIndex = 2
        Me.btn_add.Text = "Add"
        Me.btn_add.UseVisualStyleBackColor = True
        '
        'pnl_btns
        '
        Me.pnl_btns.ColumnCount = 1
        Me.pnl_btns.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 93.0!))
        Me.pnl_btns.Controls.Add(Me.btn_delete, 0, 0)
        Me.pnl_btns.Controls.Add(Me.btn_reset, 0, 1)
        Me.pnl_btns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_btns.Location = New System.Drawing.Point(529, 68)
        Me.pnl_btns.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_btns.Name = "pnl_btns"
        Me.pnl_btns.RowCount = 3
        Me.pnl_btns.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.pnl_btns.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.pnl_btns.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 73.0!))
        Me.pnl_btns.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnl_btns.Size = New System.Drawing.Size(93, 253)
        Me.pnl_btns.TabIndex = 4
        '
        'btn_delete
        '
        Me.btn_delete.Location = New System.Drawing.Point(3, 3)
        Me.btn_delete.Name = "btn_delete"
        Me.btn_delete.Size = New System.Drawing.Size(87, 23)
        Me.btn_delete.TabIndex = 1
        Me.btn_delete.Text = "Delete"
        Me.btn_delete.UseVisualStyleBackColor = True
        '
        'btn_reset
        '
        Me.btn_reset.Location = New System.Drawing.Point(3, 32)
        Me.btn_reset.Name = "btn_reset"
        Me.btn_reset.Size = New System.Drawing.Size(87, 23)
        Me.btn_reset.TabIndex = 2
        Me.btn_reset.Text = "Reset Defaults"
        Me.btn_reset.UseVisualStyleBackColor = True
        '
        'pnl_pair
        '
        Me.pnl_pair.Controls.Add(Me.mnu_settings)
        Me.pnl_pair.Controls.Add(Me.cmb_r)
        Me.pnl_pair.Controls.Add(Me.cmb_l)
        Me.pnl_pair.Controls.Add(Me.txt_l)
        Me.pnl_pair.Controls.Add(Me.txt_r)
        Me.pnl_pair.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_pair.Location = New System.Drawing.Point(0, 20)
        Me.pnl_pair.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_pair.Name = "pnl_pair"
        Me.pnl_pair.Size = New System.Drawing.Size(529, 48)
        Me.pnl_pair.TabIndex = 6
        '
        'mnu_settings
        '
        Me.mnu_settings.Dock = System.Windows.Forms.DockStyle.None
        Me.mnu_settings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbl_settings})
        Me.mnu_settings.Location = New System.Drawing.Point(232, 3)
        Me.mnu_settings.Name = "mnu_settings"
        Me.mnu_settings.Size = New System.Drawing.Size(60, 40)
        Me.mnu_settings.TabIndex = 44
        Me.mnu_settings.Text = "Attribute Link"
        '
        'lbl_settings
        '
        Me.lbl_settings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.lbl_settings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_WriteThisAndBackLink_Both, Me.btn_WriteThisAndBackLink_L, Me.btn_WriteThisAndBackLink_R, Me.btn_OnlyBackLink_L, Me.btn_OnlyBackLink_R, Me.btn_WriteThisAndSame_Both, Me.btn_WriteThisAndSame_L, Me.btn_WriteThisAndSame_R})
        Me.lbl_settings.Font = New System.Drawing.Font("Lucida Sans Unicode", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_settings.Image = My.Resources.Resources.Cmd_LinkAttr_Backlink_Both
        Me.lbl_settings.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lbl_settings.Name = "lbl_settings"
        Me.lbl_settings.Size = New System.Drawing.Size(52, 36)
        '
        'btn_WriteThisAndBackLink_Both
        '
        Me.btn_WriteThisAndBackLink_Both.Image = CType(resources.GetObject("btn_WriteThisAndBackLink_Both.Image"), System.Drawing.Image)
        Me.btn_WriteThisAndBackLink_Both.Name = "btn_WriteThisAndBackLink_Both"
        Me.btn_WriteThisAndBackLink_Both.Size = New System.Drawing.Size(431, 22)
        Me.btn_WriteThisAndBackLink_Both.Text = "When any side is writen, write Backlink to the other side"
        '
        'btn_WriteThisAndBackLink_L
        '
        Me.btn_WriteThisAndBackLink_L.Image = CType(resources.GetObject("btn_WriteThisAndBackLink_L.Image"), System.Drawing.Image)
        Me.btn_WriteThisAndBackLink_L.Name = "btn_WriteThisAndBackLink_L"
        Me.btn_WriteThisAndBackLink_L.Size = New System.Drawing.Size(431, 22)
        Me.btn_WriteThisAndBackLink_L.Text = "When left attribute is written, write Backlink to the right attribute"
        '
        'btn_WriteThisAndBackLink_R
        '
        Me.btn_WriteThisAndBackLink_R.Image = CType(resources.GetObject("btn_WriteThisAndBackLink_R.Image"), System.Drawing.Image)
        Me.btn_WriteThisAndBackLink_R.Name = "btn_WriteThisAndBackLink_R"
        Me.btn_WriteThisAndBackLink_R.Size = New System.Drawing.Size(431, 22)
        Me.btn_WriteThisAndBackLink_R.Text = "When right attribute is written, write Backlink to the left attribute"
        '
        'btn_OnlyBackLink_L
        '
        Me.btn_OnlyBackLink_L.Image = CType(resources.GetObject("btn_OnlyBackLink_L.Image"), System.Drawing.Image)
        Me.btn_OnlyBackLink_L.Name = "btn_OnlyBackLink_L"
        Me.btn_OnlyBackLink_L.Size = New System.Drawing.Size(431, 22)
        Me.btn_OnlyBackLink_L.Text = "Left attribute is readonly, write Backlink to the right atribute"
        '
        'btn_OnlyBackLink_R
        '
        Me.btn_OnlyBackLink_R.Image = CType(resources.GetObject("btn_OnlyBackLink_R.Image"), System.Drawing.Image)
        Me.btn_OnlyBackLink_R.Name = "btn_OnlyBackLink_R"
        Me.btn_OnlyBackLink_R.Size = New System.Drawing.Size(431, 22)
        Me.btn_OnlyBackLink_R.Text = "Right attribute is readonly, write Backlink to the left atribute"
        '
        'btn_WriteThisAndSame_Both
        '
        Me.btn_WriteThisAndSame_Both.Image = CType(resources.GetObject("btn_WriteThisAndSame_Both.Image"), System.Drawing.Image)
        Me.btn_WriteThisAndSame_Both.Name = "btn_WriteThisAndSame_Both"
        Me.btn_WriteThisAndSame_Both.Size = New System.Drawing.Size(431, 22)
        Me.btn_WriteThisAndSame_Both.Text = "When any side is written, write same value to the other side"
        '
        'btn_WriteThisAndSame_L
        '
        Me.btn_WriteThisAndSame_L.Image = CType(resources.GetObject("btn_WriteThisAndSame_L.Image"), System.Drawing.Image)
        Me.btn_WriteThisAndSame_L.Name = "btn_WriteThisAndSame_L"
        Me.btn_WriteThisAndSame_L.Size = New System.Drawing.Size(431, 22)
        Me.btn_WriteThisAndSame_L.Text = "When left attribute is written, write same value to the right attribute"
        '
        'btn_WriteThisAndSame_R
        '
        Me.btn_WriteThisAndSame_R.Image = CType(resources.GetObject("btn_WriteThisAndSame_R.Image"), System.Drawing.Image)
        Me.btn_WriteThisAndSame_R.Name = "btn_WriteThisAndSame_R"
        Me.btn_WriteThisAndSame_R.Size = New System.Drawing.Size(431, 22)
        Me.btn_WriteThisAndSame_R.Text = "When right attribute is written, write same value to the left attribute"
        '
        'cmb_r
        '
        Me.cmb_r.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_r.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmb_r.FormattingEnabled = True
        Me.cmb_r.Location = New System.Drawing.Point(292, 13)
        Me.cmb_r.Name = "cmb_r"
        Me.cmb_r.Size = New System.Drawing.Size(225, 21)
        Me.cmb_r.TabIndex = 6
        '
        'cmb_l
        '
        Me.cmb_l.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_l.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmb_l.FormattingEnabled = True
        Me.cmb_l.Location = New System.Drawing.Point(8, 13)
        Me.cmb_l.Name = "cmb_l"
        Me.cmb_l.Size = New System.Drawing.Size(225, 21)
        Me.cmb_l.TabIndex = 5
        '
        'txt_l
        '
        Me.txt_l.Location = New System.Drawing.Point(8, 13)
        Me.txt_l.Name = "txt_l"
        Me.txt_l.Size = New System.Drawing.Size(225, 20)
        Me.txt_l.TabIndex = 45
        '
        'txt_r
        '
        Me.txt_r.Location = New System.Drawing.Point(292, 13)
        Me.txt_r.Name = "txt_r"
        Me.txt_r.Size = New System.Drawing.Size(224, 20)
        Me.txt_r.TabIndex = 46
        '
        'lst
        '
        Me.lst.AllowColumnReorder = True
        Me.lst.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_op, Me.clm_left, Me.clm_right, Me.clm_sep1, Me.clm_sep2})
        Me.lst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst.FullRowSelect = True
        Me.lst.HideSelection = False
        Me.lst.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1})
        Me.lst.Location = New System.Drawing.Point(3, 71)
        Me.lst.Name = "lst"
        Me.lst.Size = New System.Drawing.Size(523, 247)
        Me.lst.SmallImageList = Me.img
        Me.lst.TabIndex = 7
        Me.lst.UseCompatibleStateImageBehavior = False
        Me.lst.View = System.Windows.Forms.View.Details
        '
        'clm_op
        '
        Me.clm_op.DisplayIndex = 3
        Me.clm_op.Text = "clm_op"
        Me.clm_op.Width = 41
        '
        'clm_left
        '
        Me.clm_left.Text = "clm_left"
        Me.clm_left.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.clm_left.Width = 223
        '
        'clm_right
        '
        Me.clm_right.DisplayIndex = 4
        Me.clm_right.Text = "col_right"
        Me.clm_right.Width = 221
        '
        'clm_sep1
        '
        Me.clm_sep1.DisplayIndex = 0
        Me.clm_sep1.Text = "clm_sep1"
        Me.clm_sep1.Width = 7
        '
        'clm_sep2
        '
        Me.clm_sep2.DisplayIndex = 2
        Me.clm_sep2.Text = "clm_sep2"
        Me.clm_sep2.Width = 13
        '
        'img
        '
        Me.img.ImageStream = CType(resources.GetObject("img.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img.TransparentColor = System.Drawing.Color.Transparent
        Me.img.Images.SetKeyName(0, "Cmd_LinkAttr-Backlink-Both-Mini.png")
        Me.img.Images.SetKeyName(1, "Cmd_LinkAttr-Backlink-L-Mini.png")
        Me.img.Images.SetKeyName(2, "Cmd_LinkAttr-Backlink-R-Mini.png")
        Me.img.Images.SetKeyName(3, "Cmd_LinkAttr-OnlyBack-L-Mini.png")
        Me.img.Images.SetKeyName(4, "Cmd_LinkAttr-OnlyBack-R-Mini.png")
        Me.img.Images.SetKeyName(5, "Cmd_LinkAttr-Value-Both-Mini.png")
        Me.img.Images.SetKeyName(6, "Cmd_LinkAttr-Value-L-Mini.png")
        Me.img.Images.SetKeyName(7, "Cmd_LinkAttr-Value-R-Mini.png")
        '
        'dlg_linked_attribs
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(622, 353)
        Me.Controls.Add(Me.pnl_main)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "dlg_linked_attribs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Header"
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_main.PerformLayout()
        Me.pnl_btns.ResumeLayout(False)
        Me.pnl_pair.ResumeLayout(False)
        Me.pnl_pair.PerformLayout()
        Me.mnu_settings.ResumeLayout(False)
        Me.mnu_settings.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_header As System.Windows.Forms.Label
    Friend WithEvents pnl_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_add As System.Windows.Forms.Button
    Friend WithEvents pnl_btns As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_delete As System.Windows.Forms.Button
    Friend WithEvents btn_reset As System.Windows.Forms.Button
    Friend WithEvents pnl_pair As System.Windows.Forms.Panel
    Friend WithEvents cmb_r As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_l As System.Windows.Forms.ComboBox
    Friend WithEvents mnu_settings As System.Windows.Forms.MenuStrip
    Friend WithEvents lbl_settings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_WriteThisAndBackLink_L As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_WriteThisAndBackLink_R As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_WriteThisAndBackLink_Both As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_OnlyBackLink_L As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_OnlyBackLink_R As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_WriteThisAndSame_Both As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_WriteThisAndSame_L As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_WriteThisAndSame_R As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_l As System.Windows.Forms.TextBox
    Friend WithEvents txt_r As System.Windows.Forms.TextBox
    Friend WithEvents lst As System.Windows.Forms.ListView
    Friend WithEvents clm_op As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_left As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_right As System.Windows.Forms.ColumnHeader
    Friend WithEvents img As System.Windows.Forms.ImageList
    Friend WithEvents clm_sep1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_sep2 As System.Windows.Forms.ColumnHeader
End Class
