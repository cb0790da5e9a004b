<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class splash_usage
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
        Me.components = New System.ComponentModel.Container()
        Me.lbl_title2 = New System.Windows.Forms.Label()
        Me.lbl_title = New System.Windows.Forms.Label()
        Me.lbl_version = New System.Windows.Forms.Label()
        Me.lbl_build = New System.Windows.Forms.Label()
        Me.pic_overlay = New System.Windows.Forms.PictureBox()
        Me.timer = New System.Windows.Forms.Timer(Me.components)
        Me.lbl_copyright = New System.Windows.Forms.Label()
        Me.fader = New System.Windows.Forms.Timer(Me.components)
        Me.txt_usage = New System.Windows.Forms.TextBox()
        Me.lbl_usage = New System.Windows.Forms.Label()
        Me.lbl_lic_number = New System.Windows.Forms.Label()
        Me.lbl_mail = New System.Windows.Forms.Label()
        Me.lbl_user = New System.Windows.Forms.Label()
        Me.lbl_license = New System.Windows.Forms.Label()
        Me.btn_cancel = New System.Windows.Forms.Button()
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
        Me.lbl_title2.Location = New System.Drawing.Point(382, 12)
        Me.lbl_title2.Name = "lbl_title2"
        Me.lbl_title2.Size = New System.Drawing.Size(258, 32)
        Me.lbl_title2.TabIndex = 2
        Me.lbl_title2.Text = "The LDAP Explorer"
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
        'pic_overlay
        '
        Me.pic_overlay.Image = Global.LEX.My.Resources.Resources.Splash
        Me.pic_overlay.Location = New System.Drawing.Point(0, 0)
        Me.pic_overlay.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_overlay.Name = "pic_overlay"
        Me.pic_overlay.Size = New System.Drawing.Size(643, 406)
        Me.pic_overlay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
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
        Me.lbl_copyright.Location = New System.Drawing.Point(445, 39)
        Me.lbl_copyright.Name = "lbl_copyright"
        Me.lbl_copyright.Size = New System.Drawing.Size(184, 36)
        Me.lbl_copyright.TabIndex = 14
        Me.lbl_copyright.Text = "2006-2012 by Jane Doe" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "All rights reserved."
        Me.lbl_copyright.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fader
        '
        Me.fader.Interval = 15
        '
        'txt_usage
        '
        Me.txt_usage.BackColor = System.Drawing.Color.Black
        Me.txt_usage.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_usage.ForeColor = System.Drawing.Color.White
        Me.txt_usage.Location = New System.Drawing.Point(15, 118)
        Me.txt_usage.Multiline = True
        Me.txt_usage.Name = "txt_usage"
        Me.txt_usage.ReadOnly = True
        Me.txt_usage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_usage.Size = New System.Drawing.Size(614, 205)
        Me.txt_usage.TabIndex = 17
        Me.txt_usage.Text = "Usage Text" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   "
        '
        'lbl_usage
        '
        Me.lbl_usage.BackColor = System.Drawing.Color.Transparent
        Me.lbl_usage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_usage.ForeColor = System.Drawing.Color.White
        Me.lbl_usage.Location = New System.Drawing.Point(510, 95)
        Me.lbl_usage.Name = "lbl_usage"
        Me.lbl_usage.Size = New System.Drawing.Size(121, 20)
        Me.lbl_usage.TabIndex = 18
        Me.lbl_usage.Text = "Command Line Usage:"
        Me.lbl_usage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_lic_number
        '
        Me.lbl_lic_number.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_lic_number.BackColor = System.Drawing.Color.Transparent
        Me.lbl_lic_number.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_lic_number.ForeColor = System.Drawing.Color.MediumSpringGreen
        Me.lbl_lic_number.Location = New System.Drawing.Point(12, 381)
        Me.lbl_lic_number.Name = "lbl_lic_number"
        Me.lbl_lic_number.Size = New System.Drawing.Size(329, 16)
        Me.lbl_lic_number.TabIndex = 16
        Me.lbl_lic_number.Text = "Licencse ID"
        Me.lbl_lic_number.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_mail
        '
        Me.lbl_mail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_mail.BackColor = System.Drawing.Color.Transparent
        Me.lbl_mail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_mail.ForeColor = System.Drawing.Color.MediumSpringGreen
        Me.lbl_mail.Location = New System.Drawing.Point(12, 365)
        Me.lbl_mail.Name = "lbl_mail"
        Me.lbl_mail.Size = New System.Drawing.Size(507, 16)
        Me.lbl_mail.TabIndex = 15
        Me.lbl_mail.Text = "Email"
        Me.lbl_mail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_user
        '
        Me.lbl_user.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_user.AutoEllipsis = True
        Me.lbl_user.BackColor = System.Drawing.Color.Transparent
        Me.lbl_user.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_user.ForeColor = System.Drawing.Color.MediumSpringGreen
        Me.lbl_user.Location = New System.Drawing.Point(12, 349)
        Me.lbl_user.Name = "lbl_user"
        Me.lbl_user.Size = New System.Drawing.Size(507, 16)
        Me.lbl_user.TabIndex = 8
        Me.lbl_user.Text = "Trial and Evaluation Usage"
        Me.lbl_user.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_license
        '
        Me.lbl_license.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_license.BackColor = System.Drawing.Color.Transparent
        Me.lbl_license.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_license.ForeColor = System.Drawing.Color.White
        Me.lbl_license.Location = New System.Drawing.Point(12, 332)
        Me.lbl_license.Name = "lbl_license"
        Me.lbl_license.Size = New System.Drawing.Size(192, 21)
        Me.lbl_license.TabIndex = 7
        Me.lbl_license.Text = "This copy of LEX is registered for:"
        '
        'btn_cancel
        '
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(556, 374)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 19
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'splash_usage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.LEX.My.Resources.Resources.Splash
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(641, 404)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.pic_overlay)
        Me.Controls.Add(Me.lbl_usage)
        Me.Controls.Add(Me.txt_usage)
        Me.Controls.Add(Me.lbl_lic_number)
        Me.Controls.Add(Me.lbl_mail)
        Me.Controls.Add(Me.lbl_copyright)
        Me.Controls.Add(Me.lbl_build)
        Me.Controls.Add(Me.lbl_user)
        Me.Controls.Add(Me.lbl_license)
        Me.Controls.Add(Me.lbl_title2)
        Me.Controls.Add(Me.lbl_version)
        Me.Controls.Add(Me.lbl_title)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "splash_usage"
        Me.Opacity = 0.5R
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.pic_overlay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_title2 As System.Windows.Forms.Label
    Friend WithEvents lbl_title As System.Windows.Forms.Label
    Friend WithEvents lbl_version As System.Windows.Forms.Label
    Friend WithEvents lbl_build As System.Windows.Forms.Label
    Friend WithEvents pic_overlay As System.Windows.Forms.PictureBox
    Friend WithEvents timer As System.Windows.Forms.Timer
    Friend WithEvents lbl_copyright As System.Windows.Forms.Label
    Friend WithEvents fader As System.Windows.Forms.Timer
    Friend WithEvents txt_usage As System.Windows.Forms.TextBox
    Friend WithEvents lbl_usage As System.Windows.Forms.Label
    Friend WithEvents lbl_lic_number As System.Windows.Forms.Label
    Friend WithEvents lbl_mail As System.Windows.Forms.Label
    Friend WithEvents lbl_user As System.Windows.Forms.Label
    Friend WithEvents lbl_license As System.Windows.Forms.Label
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
End Class
