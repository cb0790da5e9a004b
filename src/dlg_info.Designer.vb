<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_info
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_info))
        Me.lbl_server_info = New System.Windows.Forms.Label()
        Me.lbl_server = New System.Windows.Forms.Label()
        Me.lbl_user_info = New System.Windows.Forms.Label()
        Me.lbl_base_info = New System.Windows.Forms.Label()
        Me.lbl_filter_info = New System.Windows.Forms.Label()
        Me.lbl_profile_info = New System.Windows.Forms.Label()
        Me.pic_dir_type = New System.Windows.Forms.PictureBox()
        Me.txt_server = New System.Windows.Forms.TextBox()
        Me.lbl_version = New System.Windows.Forms.Label()
        Me.txt_base = New System.Windows.Forms.TextBox()
        Me.txt_filter = New System.Windows.Forms.TextBox()
        Me.txt_user = New System.Windows.Forms.TextBox()
        Me.txt_profile = New System.Windows.Forms.TextBox()
        Me.lbl_ssl1 = New System.Windows.Forms.Label()
        Me.pic_ssl = New System.Windows.Forms.PictureBox()
        Me.lbl_ssl2 = New System.Windows.Forms.Label()
        Me.tt_ssl = New System.Windows.Forms.ToolTip(Me.components)
        Me.grp = New System.Windows.Forms.GroupBox()
        Me.lbl_prt = New System.Windows.Forms.Label()
        Me.txt_port = New System.Windows.Forms.TextBox()
        Me.lbl_authtype = New System.Windows.Forms.Label()
        Me.txt_authtype = New System.Windows.Forms.TextBox()
        CType(Me.pic_dir_type, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_ssl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_server_info
        '
        Me.lbl_server_info.AutoSize = True
        Me.lbl_server_info.Location = New System.Drawing.Point(12, 9)
        Me.lbl_server_info.Name = "lbl_server_info"
        Me.lbl_server_info.Size = New System.Drawing.Size(158, 13)
        Me.lbl_server_info.TabIndex = 0
        Me.lbl_server_info.Text = "This LEX is connected to server"
        Me.lbl_server_info.UseMnemonic = False
        '
        'lbl_server
        '
        Me.lbl_server.AutoEllipsis = True
        Me.lbl_server.Location = New System.Drawing.Point(51, 48)
        Me.lbl_server.Name = "lbl_server"
        Me.lbl_server.Size = New System.Drawing.Size(83, 16)
        Me.lbl_server.TabIndex = 1
        Me.lbl_server.Text = "Server Version: "
        Me.lbl_server.UseMnemonic = False
        '
        'lbl_user_info
        '
        Me.lbl_user_info.AutoSize = True
        Me.lbl_user_info.Location = New System.Drawing.Point(12, 225)
        Me.lbl_user_info.Name = "lbl_user_info"
        Me.lbl_user_info.Size = New System.Drawing.Size(135, 13)
        Me.lbl_user_info.TabIndex = 2
        Me.lbl_user_info.Text = "You are connected as user"
        Me.lbl_user_info.UseMnemonic = False
        '
        'lbl_base_info
        '
        Me.lbl_base_info.AutoSize = True
        Me.lbl_base_info.Location = New System.Drawing.Point(12, 78)
        Me.lbl_base_info.Name = "lbl_base_info"
        Me.lbl_base_info.Size = New System.Drawing.Size(115, 13)
        Me.lbl_base_info.TabIndex = 8
        Me.lbl_base_info.Text = "You are exploring base"
        Me.lbl_base_info.UseMnemonic = False
        '
        'lbl_filter_info
        '
        Me.lbl_filter_info.AutoSize = True
        Me.lbl_filter_info.Location = New System.Drawing.Point(12, 145)
        Me.lbl_filter_info.Name = "lbl_filter_info"
        Me.lbl_filter_info.Size = New System.Drawing.Size(172, 13)
        Me.lbl_filter_info.TabIndex = 10
        Me.lbl_filter_info.Text = "You are using object list LDAP filter"
        Me.lbl_filter_info.UseMnemonic = False
        '
        'lbl_profile_info
        '
        Me.lbl_profile_info.AutoSize = True
        Me.lbl_profile_info.Location = New System.Drawing.Point(12, 349)
        Me.lbl_profile_info.Name = "lbl_profile_info"
        Me.lbl_profile_info.Size = New System.Drawing.Size(151, 13)
        Me.lbl_profile_info.TabIndex = 12
        Me.lbl_profile_info.Text = "You are connected with profile"
        Me.lbl_profile_info.UseMnemonic = False
        '
        'pic_dir_type
        '
        Me.pic_dir_type.Image = My.Resources.Resources.Dir_Unknown
        Me.pic_dir_type.Location = New System.Drawing.Point(15, 25)
        Me.pic_dir_type.Name = "pic_dir_type"
        Me.pic_dir_type.Size = New System.Drawing.Size(30, 30)
        Me.pic_dir_type.TabIndex = 42
        Me.pic_dir_type.TabStop = False
        '
        'txt_server
        '
        Me.txt_server.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_server.Location = New System.Drawing.Point(51, 25)
        Me.txt_server.Name = "txt_server"
        Me.txt_server.Size = New System.Drawing.Size(278, 20)
        Me.txt_server.TabIndex = 0
        Me.txt_server.Text = "LDAP-Server"
        '
        'lbl_version
        '
        Me.lbl_version.AutoEllipsis = True
        Me.lbl_version.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_version.Location = New System.Drawing.Point(129, 48)
        Me.lbl_version.Name = "lbl_version"
        Me.lbl_version.Size = New System.Drawing.Size(287, 16)
        Me.lbl_version.TabIndex = 44
        Me.lbl_version.Text = "AD DS Windows 2008 R2"
        Me.lbl_version.UseMnemonic = False
        '
        'txt_base
        '
        Me.txt_base.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_base.Location = New System.Drawing.Point(15, 94)
        Me.txt_base.Multiline = True
        Me.txt_base.Name = "txt_base"
        Me.txt_base.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_base.Size = New System.Drawing.Size(403, 34)
        Me.txt_base.TabIndex = 1
        Me.txt_base.Text = "LDAP-Base"
        '
        'txt_filter
        '
        Me.txt_filter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_filter.Location = New System.Drawing.Point(15, 161)
        Me.txt_filter.Multiline = True
        Me.txt_filter.Name = "txt_filter"
        Me.txt_filter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_filter.Size = New System.Drawing.Size(403, 47)
        Me.txt_filter.TabIndex = 2
        Me.txt_filter.Text = "LDAP-Filter"
        '
        'txt_user
        '
        Me.txt_user.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_user.Location = New System.Drawing.Point(15, 241)
        Me.txt_user.Multiline = True
        Me.txt_user.Name = "txt_user"
        Me.txt_user.Size = New System.Drawing.Size(403, 34)
        Me.txt_user.TabIndex = 3
        Me.txt_user.Text = "LDAP-Base"
        '
        'txt_profile
        '
        Me.txt_profile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_profile.Location = New System.Drawing.Point(15, 365)
        Me.txt_profile.Name = "txt_profile"
        Me.txt_profile.Size = New System.Drawing.Size(180, 20)
        Me.txt_profile.TabIndex = 4
        Me.txt_profile.Text = "LDAP-Profile"
        '
        'lbl_ssl1
        '
        Me.lbl_ssl1.AutoSize = True
        Me.lbl_ssl1.Location = New System.Drawing.Point(6, 16)
        Me.lbl_ssl1.Name = "lbl_ssl1"
        Me.lbl_ssl1.Size = New System.Drawing.Size(166, 13)
        Me.lbl_ssl1.TabIndex = 49
        Me.lbl_ssl1.Text = "This connection is SSL encrypted"
        Me.lbl_ssl1.UseMnemonic = False
        '
        'pic_ssl
        '
        Me.pic_ssl.Image = My.Resources.Resources.SSL
        Me.pic_ssl.Location = New System.Drawing.Point(146, 35)
        Me.pic_ssl.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_ssl.Name = "pic_ssl"
        Me.pic_ssl.Size = New System.Drawing.Size(26, 18)
        Me.pic_ssl.TabIndex = 50
        Me.pic_ssl.TabStop = False
        '
        'lbl_ssl2
        '
        Me.lbl_ssl2.AutoSize = True
        Me.lbl_ssl2.Location = New System.Drawing.Point(6, 38)
        Me.lbl_ssl2.Name = "lbl_ssl2"
        Me.lbl_ssl2.Size = New System.Drawing.Size(130, 13)
        Me.lbl_ssl2.TabIndex = 51
        Me.lbl_ssl2.Text = "Server certificate is invalid"
        Me.lbl_ssl2.UseMnemonic = False
        '
        'grp
        '
        Me.grp.Controls.Add(Me.lbl_ssl1)
        Me.grp.Controls.Add(Me.pic_ssl)
        Me.grp.Controls.Add(Me.lbl_ssl2)
        Me.grp.Location = New System.Drawing.Point(236, 333)
        Me.grp.Name = "grp"
        Me.grp.Size = New System.Drawing.Size(182, 63)
        Me.grp.TabIndex = 6
        Me.grp.TabStop = False
        '
        'lbl_prt
        '
        Me.lbl_prt.AutoSize = True
        Me.lbl_prt.Location = New System.Drawing.Point(335, 28)
        Me.lbl_prt.Name = "lbl_prt"
        Me.lbl_prt.Size = New System.Drawing.Size(26, 13)
        Me.lbl_prt.TabIndex = 45
        Me.lbl_prt.Text = "Port"
        Me.lbl_prt.UseMnemonic = False
        '
        'txt_port
        '
        Me.txt_port.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_port.Location = New System.Drawing.Point(367, 25)
        Me.txt_port.Name = "txt_port"
        Me.txt_port.Size = New System.Drawing.Size(49, 20)
        Me.txt_port.TabIndex = 46
        Me.txt_port.Text = "389"
        '
        'lbl_authtype
        '
        Me.lbl_authtype.AutoSize = True
        Me.lbl_authtype.Location = New System.Drawing.Point(12, 293)
        Me.lbl_authtype.Name = "lbl_authtype"
        Me.lbl_authtype.Size = New System.Drawing.Size(215, 13)
        Me.lbl_authtype.TabIndex = 47
        Me.lbl_authtype.Text = "Your authentication type for this connection:"
        Me.lbl_authtype.UseMnemonic = False
        '
        'txt_authtype
        '
        Me.txt_authtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_authtype.Location = New System.Drawing.Point(15, 309)
        Me.txt_authtype.Name = "txt_authtype"
        Me.txt_authtype.Size = New System.Drawing.Size(180, 20)
        Me.txt_authtype.TabIndex = 48
        Me.txt_authtype.Text = "Basic"
        '
        'dlg_info
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 411)
        Me.Controls.Add(Me.txt_authtype)
        Me.Controls.Add(Me.lbl_authtype)
        Me.Controls.Add(Me.txt_port)
        Me.Controls.Add(Me.lbl_prt)
        Me.Controls.Add(Me.grp)
        Me.Controls.Add(Me.txt_profile)
        Me.Controls.Add(Me.txt_user)
        Me.Controls.Add(Me.txt_filter)
        Me.Controls.Add(Me.txt_base)
        Me.Controls.Add(Me.lbl_version)
        Me.Controls.Add(Me.txt_server)
        Me.Controls.Add(Me.pic_dir_type)
        Me.Controls.Add(Me.lbl_profile_info)
        Me.Controls.Add(Me.lbl_filter_info)
        Me.Controls.Add(Me.lbl_base_info)
        Me.Controls.Add(Me.lbl_user_info)
        Me.Controls.Add(Me.lbl_server)
        Me.Controls.Add(Me.lbl_server_info)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "dlg_info"
        Me.Text = "LEX Connection Info"
        CType(Me.pic_dir_type, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_ssl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp.ResumeLayout(False)
        Me.grp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_server_info As System.Windows.Forms.Label
    Friend WithEvents lbl_server As System.Windows.Forms.Label
    Friend WithEvents lbl_user_info As System.Windows.Forms.Label
    Friend WithEvents lbl_base_info As System.Windows.Forms.Label
    Friend WithEvents lbl_filter_info As System.Windows.Forms.Label
    Friend WithEvents lbl_profile_info As System.Windows.Forms.Label
    Friend WithEvents pic_dir_type As System.Windows.Forms.PictureBox
    Friend WithEvents txt_server As System.Windows.Forms.TextBox
    Friend WithEvents lbl_version As System.Windows.Forms.Label
    Friend WithEvents txt_base As System.Windows.Forms.TextBox
    Friend WithEvents txt_filter As System.Windows.Forms.TextBox
    Friend WithEvents txt_user As System.Windows.Forms.TextBox
    Friend WithEvents txt_profile As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ssl1 As System.Windows.Forms.Label
    Friend WithEvents pic_ssl As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_ssl2 As System.Windows.Forms.Label
    Friend WithEvents tt_ssl As System.Windows.Forms.ToolTip
    Friend WithEvents grp As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_prt As System.Windows.Forms.Label
    Friend WithEvents txt_port As System.Windows.Forms.TextBox
    Friend WithEvents lbl_authtype As System.Windows.Forms.Label
    Friend WithEvents txt_authtype As System.Windows.Forms.TextBox
End Class
