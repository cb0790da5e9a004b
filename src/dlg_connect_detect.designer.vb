<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_connect_detect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_connect_detect))
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel
        Me.pnl_edir = New System.Windows.Forms.TableLayoutPanel
        Me.lst_edir = New System.Windows.Forms.ListView
        Me.clm_name = New System.Windows.Forms.ColumnHeader
        Me.img = New System.Windows.Forms.ImageList(Me.components)
        Me.lbl_edir = New System.Windows.Forms.Label
        Me.pnl_buttons = New System.Windows.Forms.Panel
        Me.pnl_bottom_right = New System.Windows.Forms.Panel
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.btn_ok = New System.Windows.Forms.Button
        Me.pnl_ad = New System.Windows.Forms.TableLayoutPanel
        Me.lbl_ad = New System.Windows.Forms.Label
        Me.lst_ad = New System.Windows.Forms.ListView
        Me.clm_server = New System.Windows.Forms.ColumnHeader
        Me.clm_dom = New System.Windows.Forms.ColumnHeader
        Me.clm_site = New System.Windows.Forms.ColumnHeader
        Me.clm_curr = New System.Windows.Forms.ColumnHeader
        Me.clm_gc = New System.Windows.Forms.ColumnHeader
        Me.clm_root = New System.Windows.Forms.ColumnHeader
        Me.pgb = New System.Windows.Forms.ProgressBar
        Me.btn_wait_cancel = New System.Windows.Forms.Button
        Me.lbl = New System.Windows.Forms.Label
        Me.worker = New System.Windows.Forms.Timer(Me.components)
        Me.lbl_progress = New System.Windows.Forms.Label
        Me.pnl_main.SuspendLayout()
        Me.pnl_edir.SuspendLayout()
        Me.pnl_buttons.SuspendLayout()
        Me.pnl_bottom_right.SuspendLayout()
        Me.pnl_ad.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_main
        '
        Me.pnl_main.ColumnCount = 1
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.Controls.Add(Me.pnl_edir, 0, 1)
        Me.pnl_main.Controls.Add(Me.pnl_buttons, 0, 2)
        Me.pnl_main.Controls.Add(Me.pnl_ad, 0, 0)
        Me.pnl_main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.RowCount = 3
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.pnl_main.Size = New System.Drawing.Size(163, 83)
        Me.pnl_main.TabIndex = 1
        Me.pnl_main.Visible = False
        '
        'pnl_edir
        '
        Me.pnl_edir.ColumnCount = 1
        Me.pnl_edir.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_edir.Controls.Add(Me.lst_edir, 0, 1)
        Me.pnl_edir.Controls.Add(Me.lbl_edir, 0, 0)
        Me.pnl_edir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_edir.Location = New System.Drawing.Point(3, 30)
        Me.pnl_edir.Name = "pnl_edir"
        Me.pnl_edir.RowCount = 2
        Me.pnl_edir.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.pnl_edir.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_edir.Size = New System.Drawing.Size(157, 21)
        Me.pnl_edir.TabIndex = 6
        '
        'lst_edir
        '
        Me.lst_edir.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_name})
        Me.lst_edir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_edir.FullRowSelect = True
        Me.lst_edir.Location = New System.Drawing.Point(3, 22)
        Me.lst_edir.MultiSelect = False
        Me.lst_edir.Name = "lst_edir"
        Me.lst_edir.Size = New System.Drawing.Size(151, 1)
        Me.lst_edir.SmallImageList = Me.img
        Me.lst_edir.TabIndex = 5
        Me.lst_edir.UseCompatibleStateImageBehavior = False
        Me.lst_edir.View = System.Windows.Forms.View.Details
        '
        'clm_name
        '
        Me.clm_name.Text = "Name"
        Me.clm_name.Width = 412
        '
        'img
        '
        Me.img.ImageStream = CType(resources.GetObject("img.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img.TransparentColor = System.Drawing.Color.Transparent
        Me.img.Images.SetKeyName(0, "Icon_ADS.png")
        Me.img.Images.SetKeyName(1, "Icon_Novell.png")
        '
        'lbl_edir
        '
        Me.lbl_edir.AutoSize = True
        Me.lbl_edir.Location = New System.Drawing.Point(3, 3)
        Me.lbl_edir.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_edir.Name = "lbl_edir"
        Me.lbl_edir.Size = New System.Drawing.Size(151, 16)
        Me.lbl_edir.TabIndex = 4
        Me.lbl_edir.Text = "The following NetWare / eDirectory Servers have been found:"
        '
        'pnl_buttons
        '
        Me.pnl_buttons.Controls.Add(Me.pnl_bottom_right)
        Me.pnl_buttons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_buttons.Location = New System.Drawing.Point(0, 54)
        Me.pnl_buttons.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_buttons.Name = "pnl_buttons"
        Me.pnl_buttons.Size = New System.Drawing.Size(163, 29)
        Me.pnl_buttons.TabIndex = 2
        '
        'pnl_bottom_right
        '
        Me.pnl_bottom_right.Controls.Add(Me.btn_cancel)
        Me.pnl_bottom_right.Controls.Add(Me.btn_ok)
        Me.pnl_bottom_right.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_bottom_right.Location = New System.Drawing.Point(0, 0)
        Me.pnl_bottom_right.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_bottom_right.Name = "pnl_bottom_right"
        Me.pnl_bottom_right.Size = New System.Drawing.Size(163, 29)
        Me.pnl_bottom_right.TabIndex = 0
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(90, 4)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(71, 23)
        Me.btn_cancel.TabIndex = 5
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.Location = New System.Drawing.Point(13, 4)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(71, 23)
        Me.btn_ok.TabIndex = 4
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'pnl_ad
        '
        Me.pnl_ad.ColumnCount = 1
        Me.pnl_ad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_ad.Controls.Add(Me.lbl_ad, 0, 0)
        Me.pnl_ad.Controls.Add(Me.lst_ad, 0, 1)
        Me.pnl_ad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_ad.Location = New System.Drawing.Point(3, 3)
        Me.pnl_ad.Name = "pnl_ad"
        Me.pnl_ad.RowCount = 2
        Me.pnl_ad.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.pnl_ad.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_ad.Size = New System.Drawing.Size(157, 21)
        Me.pnl_ad.TabIndex = 5
        '
        'lbl_ad
        '
        Me.lbl_ad.AutoSize = True
        Me.lbl_ad.Location = New System.Drawing.Point(3, 3)
        Me.lbl_ad.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_ad.Name = "lbl_ad"
        Me.lbl_ad.Size = New System.Drawing.Size(151, 16)
        Me.lbl_ad.TabIndex = 3
        Me.lbl_ad.Text = "The following Active Directory Domain Controllers have been found:"
        '
        'lst_ad
        '
        Me.lst_ad.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_server, Me.clm_dom, Me.clm_site, Me.clm_curr, Me.clm_gc, Me.clm_root})
        Me.lst_ad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_ad.FullRowSelect = True
        Me.lst_ad.Location = New System.Drawing.Point(3, 22)
        Me.lst_ad.MultiSelect = False
        Me.lst_ad.Name = "lst_ad"
        Me.lst_ad.Size = New System.Drawing.Size(151, 1)
        Me.lst_ad.SmallImageList = Me.img
        Me.lst_ad.TabIndex = 4
        Me.lst_ad.UseCompatibleStateImageBehavior = False
        Me.lst_ad.View = System.Windows.Forms.View.Details
        '
        'clm_server
        '
        Me.clm_server.Text = "Name"
        Me.clm_server.Width = 105
        '
        'clm_dom
        '
        Me.clm_dom.Text = "Domain"
        Me.clm_dom.Width = 162
        '
        'clm_site
        '
        Me.clm_site.Text = "Site"
        Me.clm_site.Width = 95
        '
        'clm_curr
        '
        Me.clm_curr.Text = "Current Logon"
        Me.clm_curr.Width = 80
        '
        'clm_gc
        '
        Me.clm_gc.Text = "GC"
        Me.clm_gc.Width = 29
        '
        'clm_root
        '
        Me.clm_root.Text = "Root"
        Me.clm_root.Width = 38
        '
        'pgb
        '
        Me.pgb.Location = New System.Drawing.Point(12, 32)
        Me.pgb.Name = "pgb"
        Me.pgb.Size = New System.Drawing.Size(359, 23)
        Me.pgb.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.pgb.TabIndex = 2
        '
        'btn_wait_cancel
        '
        Me.btn_wait_cancel.Location = New System.Drawing.Point(300, 60)
        Me.btn_wait_cancel.Name = "btn_wait_cancel"
        Me.btn_wait_cancel.Size = New System.Drawing.Size(71, 23)
        Me.btn_wait_cancel.TabIndex = 6
        Me.btn_wait_cancel.Text = "Cancel"
        Me.btn_wait_cancel.UseVisualStyleBackColor = True
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.Location = New System.Drawing.Point(12, 12)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(358, 13)
        Me.lbl.TabIndex = 7
        Me.lbl.Text = "Please wait for detection of available LDAP servers. This can take a while."
        '
        'worker
        '
        Me.worker.Interval = 10
        '
        'lbl_progress
        '
        Me.lbl_progress.AutoSize = True
        Me.lbl_progress.Location = New System.Drawing.Point(12, 65)
        Me.lbl_progress.Name = "lbl_progress"
        Me.lbl_progress.Size = New System.Drawing.Size(57, 13)
        Me.lbl_progress.TabIndex = 8
        Me.lbl_progress.Text = "Progress..."
        '
        'dlg_connect_detect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(382, 94)
        Me.Controls.Add(Me.lbl_progress)
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.btn_wait_cancel)
        Me.Controls.Add(Me.pgb)
        Me.Controls.Add(Me.pnl_main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "dlg_connect_detect"
        Me.ShowInTaskbar = False
        Me.Text = "Search for LDAP servers"
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_edir.ResumeLayout(False)
        Me.pnl_edir.PerformLayout()
        Me.pnl_buttons.ResumeLayout(False)
        Me.pnl_bottom_right.ResumeLayout(False)
        Me.pnl_ad.ResumeLayout(False)
        Me.pnl_ad.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnl_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_buttons As System.Windows.Forms.Panel
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents pnl_bottom_right As System.Windows.Forms.Panel
    Friend WithEvents lbl_ad As System.Windows.Forms.Label
    Friend WithEvents lbl_edir As System.Windows.Forms.Label
    Friend WithEvents pnl_ad As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_edir As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lst_edir As System.Windows.Forms.ListView
    Friend WithEvents lst_ad As System.Windows.Forms.ListView
    Friend WithEvents clm_server As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_dom As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_name As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_gc As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_root As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_site As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_curr As System.Windows.Forms.ColumnHeader
    Friend WithEvents pgb As System.Windows.Forms.ProgressBar
    Friend WithEvents btn_wait_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents worker As System.Windows.Forms.Timer
    Friend WithEvents img As System.Windows.Forms.ImageList
    Friend WithEvents lbl_progress As System.Windows.Forms.Label
End Class
