<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class splash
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
        Me.lbl_title2 = New System.Windows.Forms.Label
        Me.lbl_adsi = New System.Windows.Forms.Label
        Me.lbl_cerrolink = New System.Windows.Forms.LinkLabel
        Me.lbl_title = New System.Windows.Forms.Label
        Me.lbl_version = New System.Windows.Forms.Label
        Me.lbl_license = New System.Windows.Forms.Label
        Me.lbl_user = New System.Windows.Forms.Label
        Me.lbl_build = New System.Windows.Forms.Label
        Me.lbl_lexlink = New System.Windows.Forms.LinkLabel
        Me.lbl_thankyou = New System.Windows.Forms.Label
        Me.pic_overlay = New System.Windows.Forms.PictureBox
        Me.timer = New System.Windows.Forms.Timer(Me.components)
        Me.lbl_copyright = New System.Windows.Forms.Label
        Me.lbl_mail = New System.Windows.Forms.Label
        Me.lbl_lic_number = New System.Windows.Forms.Label
        Me.fader = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pic_overlay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_title2
        '
        Me.lbl_title2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_title2.AutoSize = True
        Me.lbl_title2.BackColor = System.Drawing.Color.Transparent
        Me.lbl_title2.Font = New System.Drawing.Font("Arial", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_title2.ForeColor = System.Drawing.Color.White
        Me.lbl_title2.Location = New System.Drawing.Point(272, 12)
        Me.lbl_title2.Name = "lbl_title2"
        Me.lbl_title2.Size = New System.Drawing.Size(258, 32)
        Me.lbl_title2.TabIndex = 2
        Me.lbl_title2.Text = "The LDAP Explorer"
        '
        'lbl_adsi
        '
        Me.lbl_adsi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_adsi.BackColor = System.Drawing.Color.Transparent
        Me.lbl_adsi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_adsi.ForeColor = System.Drawing.Color.White
        Me.lbl_adsi.Location = New System.Drawing.Point(320, 105)
        Me.lbl_adsi.Name = "lbl_adsi"
        Me.lbl_adsi.Size = New System.Drawing.Size(166, 40)
        Me.lbl_adsi.TabIndex = 5
        Me.lbl_adsi.Text = "LEX was developed with the help of the SelfADSI Tutorial:"
        Me.lbl_adsi.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_cerrolink
        '
        Me.lbl_cerrolink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_cerrolink.AutoSize = True
        Me.lbl_cerrolink.BackColor = System.Drawing.Color.Transparent
        Me.lbl_cerrolink.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_cerrolink.ForeColor = System.Drawing.Color.White
        Me.lbl_cerrolink.LinkColor = System.Drawing.Color.White
        Me.lbl_cerrolink.Location = New System.Drawing.Point(343, 133)
        Me.lbl_cerrolink.Name = "lbl_cerrolink"
        Me.lbl_cerrolink.Size = New System.Drawing.Size(118, 13)
        Me.lbl_cerrolink.TabIndex = 6
        Me.lbl_cerrolink.TabStop = True
        Me.lbl_cerrolink.Text = "http://www.adsi-tutorial.example"
        '
        'lbl_title
        '
        Me.lbl_title.BackColor = System.Drawing.Color.Transparent
        Me.lbl_title.Font = New System.Drawing.Font("Arial", 36.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_title.ForeColor = System.Drawing.Color.White
        Me.lbl_title.Location = New System.Drawing.Point(5, 9)
        Me.lbl_title.Name = "lbl_title"
        Me.lbl_title.Size = New System.Drawing.Size(139, 55)
        Me.lbl_title.TabIndex = 0
        Me.lbl_title.Text = "LEX"
        Me.lbl_title.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lbl_version
        '
        Me.lbl_version.BackColor = System.Drawing.Color.Transparent
        Me.lbl_version.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_version.ForeColor = System.Drawing.Color.White
        Me.lbl_version.Location = New System.Drawing.Point(12, 64)
        Me.lbl_version.Name = "lbl_version"
        Me.lbl_version.Size = New System.Drawing.Size(112, 23)
        Me.lbl_version.TabIndex = 1
        Me.lbl_version.Text = "Version 0.9"
        '
        'lbl_license
        '
        Me.lbl_license.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_license.BackColor = System.Drawing.Color.Transparent
        Me.lbl_license.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_license.ForeColor = System.Drawing.Color.White
        Me.lbl_license.Location = New System.Drawing.Point(12, 205)
        Me.lbl_license.Name = "lbl_license"
        Me.lbl_license.Size = New System.Drawing.Size(192, 21)
        Me.lbl_license.TabIndex = 7
        Me.lbl_license.Text = "This copy of LEX is registered for:"
        '
        'lbl_user
        '
        Me.lbl_user.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_user.AutoEllipsis = True
        Me.lbl_user.BackColor = System.Drawing.Color.Transparent
        Me.lbl_user.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_user.ForeColor = System.Drawing.Color.MediumSpringGreen
        Me.lbl_user.Location = New System.Drawing.Point(12, 222)
        Me.lbl_user.Name = "lbl_user"
        Me.lbl_user.Size = New System.Drawing.Size(507, 16)
        Me.lbl_user.TabIndex = 8
        Me.lbl_user.Text = "Trial and Evaluation Usage"
        Me.lbl_user.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_build
        '
        Me.lbl_build.BackColor = System.Drawing.Color.Transparent
        Me.lbl_build.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_build.ForeColor = System.Drawing.Color.White
        Me.lbl_build.Location = New System.Drawing.Point(12, 83)
        Me.lbl_build.Name = "lbl_build"
        Me.lbl_build.Size = New System.Drawing.Size(99, 20)
        Me.lbl_build.TabIndex = 9
        Me.lbl_build.Text = "Build: 409"
        Me.lbl_build.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_lexlink
        '
        Me.lbl_lexlink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_lexlink.AutoSize = True
        Me.lbl_lexlink.BackColor = System.Drawing.Color.Transparent
        Me.lbl_lexlink.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_lexlink.ForeColor = System.Drawing.Color.White
        Me.lbl_lexlink.LinkColor = System.Drawing.Color.White
        Me.lbl_lexlink.Location = New System.Drawing.Point(320, 75)
        Me.lbl_lexlink.Name = "lbl_lexlink"
        Me.lbl_lexlink.Size = New System.Drawing.Size(162, 15)
        Me.lbl_lexlink.TabIndex = 10
        Me.lbl_lexlink.TabStop = True
        Me.lbl_lexlink.Text = "http://www.lex-tool.example"
        '
        'lbl_thankyou
        '
        Me.lbl_thankyou.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbl_thankyou.AutoSize = True
        Me.lbl_thankyou.BackColor = System.Drawing.Color.Transparent
        Me.lbl_thankyou.Font = New System.Drawing.Font("Arial", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_thankyou.ForeColor = System.Drawing.Color.White
        Me.lbl_thankyou.Location = New System.Drawing.Point(89, 133)
        Me.lbl_thankyou.Name = "lbl_thankyou"
        Me.lbl_thankyou.Size = New System.Drawing.Size(354, 32)
        Me.lbl_thankyou.TabIndex = 11
        Me.lbl_thankyou.Text = "Thank you for using LEX..."
        Me.lbl_thankyou.Visible = False
        '
        'pic_overlay
        '
        Me.pic_overlay.Image = My.Resources.Resources.Splash
        Me.pic_overlay.Location = New System.Drawing.Point(0, 0)
        Me.pic_overlay.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_overlay.Name = "pic_overlay"
        Me.pic_overlay.Size = New System.Drawing.Size(533, 279)
        Me.pic_overlay.TabIndex = 12
        Me.pic_overlay.TabStop = False
        '
        'timer
        '
        Me.timer.Interval = 10000
        '
        'lbl_copyright
        '
        Me.lbl_copyright.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_copyright.BackColor = System.Drawing.Color.Transparent
        Me.lbl_copyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_copyright.ForeColor = System.Drawing.Color.White
        Me.lbl_copyright.Location = New System.Drawing.Point(276, 39)
        Me.lbl_copyright.Name = "lbl_copyright"
        Me.lbl_copyright.Size = New System.Drawing.Size(251, 36)
        Me.lbl_copyright.TabIndex = 14
        Me.lbl_copyright.Text = "2006-2012 by Jonas Mertens" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "All rights reserved."
        Me.lbl_copyright.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_mail
        '
        Me.lbl_mail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_mail.BackColor = System.Drawing.Color.Transparent
        Me.lbl_mail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_mail.ForeColor = System.Drawing.Color.MediumSpringGreen
        Me.lbl_mail.Location = New System.Drawing.Point(12, 238)
        Me.lbl_mail.Name = "lbl_mail"
        Me.lbl_mail.Size = New System.Drawing.Size(507, 16)
        Me.lbl_mail.TabIndex = 15
        Me.lbl_mail.Text = "Email"
        Me.lbl_mail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_lic_number
        '
        Me.lbl_lic_number.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_lic_number.BackColor = System.Drawing.Color.Transparent
        Me.lbl_lic_number.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_lic_number.ForeColor = System.Drawing.Color.MediumSpringGreen
        Me.lbl_lic_number.Location = New System.Drawing.Point(12, 254)
        Me.lbl_lic_number.Name = "lbl_lic_number"
        Me.lbl_lic_number.Size = New System.Drawing.Size(329, 16)
        Me.lbl_lic_number.TabIndex = 16
        Me.lbl_lic_number.Text = "Licencse ID"
        Me.lbl_lic_number.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fader
        '
        Me.fader.Interval = 15
        '
        'splash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Splash
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(531, 277)
        Me.ControlBox = False
        Me.Controls.Add(Me.pic_overlay)
        Me.Controls.Add(Me.lbl_lic_number)
        Me.Controls.Add(Me.lbl_mail)
        Me.Controls.Add(Me.lbl_copyright)
        Me.Controls.Add(Me.lbl_thankyou)
        Me.Controls.Add(Me.lbl_lexlink)
        Me.Controls.Add(Me.lbl_build)
        Me.Controls.Add(Me.lbl_user)
        Me.Controls.Add(Me.lbl_license)
        Me.Controls.Add(Me.lbl_cerrolink)
        Me.Controls.Add(Me.lbl_adsi)
        Me.Controls.Add(Me.lbl_title2)
        Me.Controls.Add(Me.lbl_version)
        Me.Controls.Add(Me.lbl_title)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "splash"
        Me.Opacity = 0.5
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.pic_overlay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_title2 As System.Windows.Forms.Label
    Friend WithEvents lbl_adsi As System.Windows.Forms.Label
    Friend WithEvents lbl_cerrolink As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_title As System.Windows.Forms.Label
    Friend WithEvents lbl_version As System.Windows.Forms.Label
    Friend WithEvents lbl_license As System.Windows.Forms.Label
    Friend WithEvents lbl_user As System.Windows.Forms.Label
    Friend WithEvents lbl_build As System.Windows.Forms.Label
    Friend WithEvents lbl_lexlink As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_thankyou As System.Windows.Forms.Label
    Friend WithEvents pic_overlay As System.Windows.Forms.PictureBox
    Friend WithEvents timer As System.Windows.Forms.Timer
    Friend WithEvents lbl_copyright As System.Windows.Forms.Label
    Friend WithEvents lbl_mail As System.Windows.Forms.Label
    Friend WithEvents lbl_lic_number As System.Windows.Forms.Label
    Friend WithEvents fader As System.Windows.Forms.Timer
End Class
