<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_connect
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
        Me.lbl_prof = New System.Windows.Forms.Label
        Me.prof = New System.Windows.Forms.ListView
        Me.clm_prof = New System.Windows.Forms.ColumnHeader
        Me.btn_save_prof = New System.Windows.Forms.Button
        Me.btn_delete_prof = New System.Windows.Forms.Button
        Me.grp_server = New System.Windows.Forms.GroupBox
        Me.lbl_server = New System.Windows.Forms.Label
        Me.txt_server = New System.Windows.Forms.TextBox
        Me.btn_detect = New System.Windows.Forms.Button
        Me.lbl_port = New System.Windows.Forms.Label
        Me.cmb_port = New System.Windows.Forms.ComboBox
        Me.chk_ssl = New System.Windows.Forms.CheckBox
        Me.chk_udp = New System.Windows.Forms.CheckBox
        Me.chk_ignorecerterrors = New System.Windows.Forms.CheckBox
        Me.lbl_base = New System.Windows.Forms.Label
        Me.txt_base = New System.Windows.Forms.TextBox
        Me.grp_auth = New System.Windows.Forms.GroupBox
        Me.rdb_autoauth = New System.Windows.Forms.RadioButton
        Me.rdb_selectauth = New System.Windows.Forms.RadioButton
        Me.cmb_authtype = New System.Windows.Forms.ComboBox
        Me.lbl_user = New System.Windows.Forms.Label
        Me.txt_user = New System.Windows.Forms.TextBox
        Me.btn_pass = New System.Windows.Forms.Button
        Me.chk_current_creds = New System.Windows.Forms.CheckBox
        Me.grp_options = New System.Windows.Forms.GroupBox
        Me.lbl_filter = New System.Windows.Forms.Label
        Me.txt_filter = New System.Windows.Forms.TextBox
        Me.btn_filter = New System.Windows.Forms.Button
        Me.lbl_pagesize = New System.Windows.Forms.Label
        Me.txt_pagesize = New System.Windows.Forms.TextBox
        Me.chk_linked = New System.Windows.Forms.CheckBox
        Me.btn_help = New System.Windows.Forms.Button
        Me.btn_connect = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.grp_server.SuspendLayout()
        Me.grp_auth.SuspendLayout()
        Me.grp_options.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_prof
        '
        Me.lbl_prof.AutoSize = True
        Me.lbl_prof.Location = New System.Drawing.Point(12, 9)
        Me.lbl_prof.Name = "lbl_prof"
        Me.lbl_prof.Size = New System.Drawing.Size(101, 13)
        Me.lbl_prof.TabIndex = 0
        Me.lbl_prof.Text = "Connection profiles:"
        '
        'prof
        '
        Me.prof.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_prof})
        Me.prof.FullRowSelect = True
        Me.prof.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.prof.HideSelection = False
        Me.prof.Location = New System.Drawing.Point(12, 25)
        Me.prof.MultiSelect = False
        Me.prof.Name = "prof"
        Me.prof.Size = New System.Drawing.Size(180, 262)
        Me.prof.TabIndex = 1
        Me.prof.UseCompatibleStateImageBehavior = False
        Me.prof.View = System.Windows.Forms.View.Details
        '
        'clm_prof
        '
        Me.clm_prof.Text = "Profile"
        Me.clm_prof.Width = 155
        '
        'btn_save_prof
        '
        Me.btn_save_prof.Location = New System.Drawing.Point(12, 293)
        Me.btn_save_prof.Name = "btn_save_prof"
        Me.btn_save_prof.Size = New System.Drawing.Size(75, 23)
        Me.btn_save_prof.TabIndex = 2
        Me.btn_save_prof.Text = "Save..."
        Me.btn_save_prof.UseVisualStyleBackColor = True
        '
        'btn_delete_prof
        '
        Me.btn_delete_prof.Enabled = False
        Me.btn_delete_prof.Location = New System.Drawing.Point(117, 293)
        Me.btn_delete_prof.Name = "btn_delete_prof"
        Me.btn_delete_prof.Size = New System.Drawing.Size(75, 23)
        Me.btn_delete_prof.TabIndex = 3
        Me.btn_delete_prof.Text = "Delete"
        Me.btn_delete_prof.UseVisualStyleBackColor = True
        '
        'grp_server
        '
        Me.grp_server.Controls.Add(Me.lbl_server)
        Me.grp_server.Controls.Add(Me.txt_server)
        Me.grp_server.Controls.Add(Me.btn_detect)
        Me.grp_server.Controls.Add(Me.lbl_port)
        Me.grp_server.Controls.Add(Me.cmb_port)
        Me.grp_server.Controls.Add(Me.chk_ssl)
        Me.grp_server.Controls.Add(Me.chk_udp)
        Me.grp_server.Controls.Add(Me.chk_ignorecerterrors)
        Me.grp_server.Controls.Add(Me.lbl_base)
        Me.grp_server.Controls.Add(Me.txt_base)
        Me.grp_server.Location = New System.Drawing.Point(205, 9)
        Me.grp_server.Name = "grp_server"
        Me.grp_server.Size = New System.Drawing.Size(343, 124)
        Me.grp_server.TabIndex = 4
        Me.grp_server.TabStop = False
        Me.grp_server.Text = "Server"
        '
        'lbl_server
        '
        Me.lbl_server.AutoSize = True
        Me.lbl_server.Location = New System.Drawing.Point(10, 23)
        Me.lbl_server.Name = "lbl_server"
        Me.lbl_server.Size = New System.Drawing.Size(41, 13)
        Me.lbl_server.TabIndex = 0
        Me.lbl_server.Text = "Server:"
        '
        'txt_server
        '
        Me.txt_server.Location = New System.Drawing.Point(80, 20)
        Me.txt_server.Name = "txt_server"
        Me.txt_server.Size = New System.Drawing.Size(170, 20)
        Me.txt_server.TabIndex = 1
        '
        'btn_detect
        '
        Me.btn_detect.Location = New System.Drawing.Point(256, 18)
        Me.btn_detect.Name = "btn_detect"
        Me.btn_detect.Size = New System.Drawing.Size(75, 23)
        Me.btn_detect.TabIndex = 2
        Me.btn_detect.Text = "Detect..."
        Me.btn_detect.UseVisualStyleBackColor = True
        '
        'lbl_port
        '
        Me.lbl_port.AutoSize = True
        Me.lbl_port.Location = New System.Drawing.Point(10, 50)
        Me.lbl_port.Name = "lbl_port"
        Me.lbl_port.Size = New System.Drawing.Size(29, 13)
        Me.lbl_port.TabIndex = 3
        Me.lbl_port.Text = "Port:"
        '
        'cmb_port
        '
        Me.cmb_port.FormattingEnabled = True
        Me.cmb_port.Items.AddRange(New Object() {"389", "636", "3268", "3269"})
        Me.cmb_port.Location = New System.Drawing.Point(80, 47)
        Me.cmb_port.Name = "cmb_port"
        Me.cmb_port.Size = New System.Drawing.Size(70, 21)
        Me.cmb_port.TabIndex = 4
        '
        'chk_ssl
        '
        Me.chk_ssl.AutoSize = True
        Me.chk_ssl.Location = New System.Drawing.Point(160, 49)
        Me.chk_ssl.Name = "chk_ssl"
        Me.chk_ssl.Size = New System.Drawing.Size(68, 17)
        Me.chk_ssl.TabIndex = 5
        Me.chk_ssl.Text = "Use SSL"
        Me.chk_ssl.UseVisualStyleBackColor = True
        '
        'chk_udp
        '
        Me.chk_udp.AutoSize = True
        Me.chk_udp.Location = New System.Drawing.Point(245, 49)
        Me.chk_udp.Name = "chk_udp"
        Me.chk_udp.Size = New System.Drawing.Size(71, 17)
        Me.chk_udp.TabIndex = 6
        Me.chk_udp.Text = "Use UDP"
        Me.chk_udp.UseVisualStyleBackColor = True
        '
        'chk_ignorecerterrors
        '
        Me.chk_ignorecerterrors.AutoSize = True
        Me.chk_ignorecerterrors.Location = New System.Drawing.Point(160, 72)
        Me.chk_ignorecerterrors.Name = "chk_ignorecerterrors"
        Me.chk_ignorecerterrors.Size = New System.Drawing.Size(145, 17)
        Me.chk_ignorecerterrors.TabIndex = 7
        Me.chk_ignorecerterrors.Text = "Ignore certificate errors"
        Me.chk_ignorecerterrors.UseVisualStyleBackColor = True
        '
        'lbl_base
        '
        Me.lbl_base.AutoSize = True
        Me.lbl_base.Location = New System.Drawing.Point(10, 97)
        Me.lbl_base.Name = "lbl_base"
        Me.lbl_base.Size = New System.Drawing.Size(52, 13)
        Me.lbl_base.TabIndex = 8
        Me.lbl_base.Text = "Base DN:"
        '
        'txt_base
        '
        Me.txt_base.Location = New System.Drawing.Point(80, 94)
        Me.txt_base.Name = "txt_base"
        Me.txt_base.Size = New System.Drawing.Size(251, 20)
        Me.txt_base.TabIndex = 9
        '
        'grp_auth
        '
        Me.grp_auth.Controls.Add(Me.rdb_autoauth)
        Me.grp_auth.Controls.Add(Me.rdb_selectauth)
        Me.grp_auth.Controls.Add(Me.cmb_authtype)
        Me.grp_auth.Controls.Add(Me.lbl_user)
        Me.grp_auth.Controls.Add(Me.txt_user)
        Me.grp_auth.Controls.Add(Me.btn_pass)
        Me.grp_auth.Controls.Add(Me.chk_current_creds)
        Me.grp_auth.Location = New System.Drawing.Point(205, 139)
        Me.grp_auth.Name = "grp_auth"
        Me.grp_auth.Size = New System.Drawing.Size(343, 100)
        Me.grp_auth.TabIndex = 5
        Me.grp_auth.TabStop = False
        Me.grp_auth.Text = "Authentication"
        '
        'rdb_autoauth
        '
        Me.rdb_autoauth.AutoSize = True
        Me.rdb_autoauth.Checked = True
        Me.rdb_autoauth.Location = New System.Drawing.Point(13, 21)
        Me.rdb_autoauth.Name = "rdb_autoauth"
        Me.rdb_autoauth.Size = New System.Drawing.Size(72, 17)
        Me.rdb_autoauth.TabIndex = 0
        Me.rdb_autoauth.TabStop = True
        Me.rdb_autoauth.Text = "Automatic"
        Me.rdb_autoauth.UseVisualStyleBackColor = True
        '
        'rdb_selectauth
        '
        Me.rdb_selectauth.AutoSize = True
        Me.rdb_selectauth.Location = New System.Drawing.Point(100, 21)
        Me.rdb_selectauth.Name = "rdb_selectauth"
        Me.rdb_selectauth.Size = New System.Drawing.Size(52, 17)
        Me.rdb_selectauth.TabIndex = 1
        Me.rdb_selectauth.Text = "Type:"
        Me.rdb_selectauth.UseVisualStyleBackColor = True
        '
        'cmb_authtype
        '
        Me.cmb_authtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_authtype.Enabled = False
        Me.cmb_authtype.FormattingEnabled = True
        Me.cmb_authtype.Location = New System.Drawing.Point(160, 19)
        Me.cmb_authtype.Name = "cmb_authtype"
        Me.cmb_authtype.Size = New System.Drawing.Size(171, 21)
        Me.cmb_authtype.TabIndex = 2
        '
        'lbl_user
        '
        Me.lbl_user.AutoSize = True
        Me.lbl_user.Location = New System.Drawing.Point(10, 51)
        Me.lbl_user.Name = "lbl_user"
        Me.lbl_user.Size = New System.Drawing.Size(32, 13)
        Me.lbl_user.TabIndex = 3
        Me.lbl_user.Text = "User:"
        '
        'txt_user
        '
        Me.txt_user.Location = New System.Drawing.Point(80, 48)
        Me.txt_user.Name = "txt_user"
        Me.txt_user.Size = New System.Drawing.Size(170, 20)
        Me.txt_user.TabIndex = 4
        '
        'btn_pass
        '
        Me.btn_pass.Location = New System.Drawing.Point(256, 46)
        Me.btn_pass.Name = "btn_pass"
        Me.btn_pass.Size = New System.Drawing.Size(75, 23)
        Me.btn_pass.TabIndex = 5
        Me.btn_pass.Text = "Password..."
        Me.btn_pass.UseVisualStyleBackColor = True
        '
        'chk_current_creds
        '
        Me.chk_current_creds.AutoSize = True
        Me.chk_current_creds.Location = New System.Drawing.Point(80, 74)
        Me.chk_current_creds.Name = "chk_current_creds"
        Me.chk_current_creds.Size = New System.Drawing.Size(142, 17)
        Me.chk_current_creds.TabIndex = 6
        Me.chk_current_creds.Text = "Use current credentials"
        Me.chk_current_creds.UseVisualStyleBackColor = True
        '
        'grp_options
        '
        Me.grp_options.Controls.Add(Me.lbl_filter)
        Me.grp_options.Controls.Add(Me.txt_filter)
        Me.grp_options.Controls.Add(Me.btn_filter)
        Me.grp_options.Controls.Add(Me.lbl_pagesize)
        Me.grp_options.Controls.Add(Me.txt_pagesize)
        Me.grp_options.Controls.Add(Me.chk_linked)
        Me.grp_options.Location = New System.Drawing.Point(205, 245)
        Me.grp_options.Name = "grp_options"
        Me.grp_options.Size = New System.Drawing.Size(343, 76)
        Me.grp_options.TabIndex = 6
        Me.grp_options.TabStop = False
        Me.grp_options.Text = "Options"
        '
        'lbl_filter
        '
        Me.lbl_filter.AutoSize = True
        Me.lbl_filter.Location = New System.Drawing.Point(10, 23)
        Me.lbl_filter.Name = "lbl_filter"
        Me.lbl_filter.Size = New System.Drawing.Size(32, 13)
        Me.lbl_filter.TabIndex = 0
        Me.lbl_filter.Text = "Filter:"
        '
        'txt_filter
        '
        Me.txt_filter.Location = New System.Drawing.Point(80, 20)
        Me.txt_filter.Name = "txt_filter"
        Me.txt_filter.Size = New System.Drawing.Size(170, 20)
        Me.txt_filter.TabIndex = 1
        '
        'btn_filter
        '
        Me.btn_filter.Location = New System.Drawing.Point(256, 18)
        Me.btn_filter.Name = "btn_filter"
        Me.btn_filter.Size = New System.Drawing.Size(75, 23)
        Me.btn_filter.TabIndex = 2
        Me.btn_filter.Text = "Load..."
        Me.btn_filter.UseVisualStyleBackColor = True
        '
        'lbl_pagesize
        '
        Me.lbl_pagesize.AutoSize = True
        Me.lbl_pagesize.Location = New System.Drawing.Point(10, 50)
        Me.lbl_pagesize.Name = "lbl_pagesize"
        Me.lbl_pagesize.Size = New System.Drawing.Size(56, 13)
        Me.lbl_pagesize.TabIndex = 3
        Me.lbl_pagesize.Text = "Page size:"
        '
        'txt_pagesize
        '
        Me.txt_pagesize.Location = New System.Drawing.Point(80, 47)
        Me.txt_pagesize.Name = "txt_pagesize"
        Me.txt_pagesize.Size = New System.Drawing.Size(70, 20)
        Me.txt_pagesize.TabIndex = 4
        '
        'chk_linked
        '
        Me.chk_linked.AutoSize = True
        Me.chk_linked.Location = New System.Drawing.Point(160, 49)
        Me.chk_linked.Name = "chk_linked"
        Me.chk_linked.Size = New System.Drawing.Size(150, 17)
        Me.chk_linked.TabIndex = 5
        Me.chk_linked.Text = "Linked attribute handling"
        Me.chk_linked.UseVisualStyleBackColor = True
        '
        'btn_help
        '
        Me.btn_help.Location = New System.Drawing.Point(12, 331)
        Me.btn_help.Name = "btn_help"
        Me.btn_help.Size = New System.Drawing.Size(75, 23)
        Me.btn_help.TabIndex = 9
        Me.btn_help.Text = "Help"
        Me.btn_help.UseVisualStyleBackColor = True
        '
        'btn_connect
        '
        Me.btn_connect.Location = New System.Drawing.Point(392, 331)
        Me.btn_connect.Name = "btn_connect"
        Me.btn_connect.Size = New System.Drawing.Size(75, 23)
        Me.btn_connect.TabIndex = 7
        Me.btn_connect.Text = "Connect"
        Me.btn_connect.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(473, 331)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 8
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'dlg_connect
        '
        Me.AcceptButton = Me.btn_connect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(560, 366)
        Me.Controls.Add(Me.lbl_prof)
        Me.Controls.Add(Me.prof)
        Me.Controls.Add(Me.btn_save_prof)
        Me.Controls.Add(Me.btn_delete_prof)
        Me.Controls.Add(Me.grp_server)
        Me.Controls.Add(Me.grp_auth)
        Me.Controls.Add(Me.grp_options)
        Me.Controls.Add(Me.btn_connect)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_help)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_connect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Connect to LDAP Server"
        Me.grp_server.ResumeLayout(False)
        Me.grp_server.PerformLayout()
        Me.grp_auth.ResumeLayout(False)
        Me.grp_auth.PerformLayout()
        Me.grp_options.ResumeLayout(False)
        Me.grp_options.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_prof As System.Windows.Forms.Label
    Friend WithEvents prof As System.Windows.Forms.ListView
    Friend WithEvents clm_prof As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_save_prof As System.Windows.Forms.Button
    Friend WithEvents btn_delete_prof As System.Windows.Forms.Button
    Friend WithEvents grp_server As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_server As System.Windows.Forms.Label
    Friend WithEvents txt_server As System.Windows.Forms.TextBox
    Friend WithEvents btn_detect As System.Windows.Forms.Button
    Friend WithEvents lbl_port As System.Windows.Forms.Label
    Friend WithEvents cmb_port As System.Windows.Forms.ComboBox
    Friend WithEvents chk_ssl As System.Windows.Forms.CheckBox
    Friend WithEvents chk_udp As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ignorecerterrors As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_base As System.Windows.Forms.Label
    Friend WithEvents txt_base As System.Windows.Forms.TextBox
    Friend WithEvents grp_auth As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_autoauth As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_selectauth As System.Windows.Forms.RadioButton
    Friend WithEvents cmb_authtype As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_user As System.Windows.Forms.Label
    Friend WithEvents txt_user As System.Windows.Forms.TextBox
    Friend WithEvents btn_pass As System.Windows.Forms.Button
    Friend WithEvents chk_current_creds As System.Windows.Forms.CheckBox
    Friend WithEvents grp_options As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_filter As System.Windows.Forms.Label
    Friend WithEvents txt_filter As System.Windows.Forms.TextBox
    Friend WithEvents btn_filter As System.Windows.Forms.Button
    Friend WithEvents lbl_pagesize As System.Windows.Forms.Label
    Friend WithEvents txt_pagesize As System.Windows.Forms.TextBox
    Friend WithEvents chk_linked As System.Windows.Forms.CheckBox
    Friend WithEvents btn_help As System.Windows.Forms.Button
    Friend WithEvents btn_connect As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
End Class
