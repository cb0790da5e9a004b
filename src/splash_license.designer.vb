<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class splash_license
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
        Me.lbl_build = New System.Windows.Forms.Label()
        Me.lbl_copyright = New System.Windows.Forms.Label()
        Me.lbl_title2 = New System.Windows.Forms.Label()
        Me.lbl_version = New System.Windows.Forms.Label()
        Me.lbl_title = New System.Windows.Forms.Label()
        Me.lbl_reminder = New System.Windows.Forms.Label()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.lbl_cerrolink = New System.Windows.Forms.LinkLabel()
        Me.btn_purchase = New System.Windows.Forms.Button()
        Me.btn_nexttime = New System.Windows.Forms.Button()
        Me.pic_overlay = New System.Windows.Forms.PictureBox()
        Me.timer = New System.Windows.Forms.Timer(Me.components)
        Me.timer_button = New System.Windows.Forms.Timer(Me.components)
        Me.lbl_user = New System.Windows.Forms.Label()
        Me.btn_localregister = New System.Windows.Forms.Button()
        CType(Me.pic_overlay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_build
        '
        Me.lbl_build.BackColor = System.Drawing.Color.Transparent
        Me.lbl_build.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_build.ForeColor = System.Drawing.Color.White
        Me.lbl_build.Location = New System.Drawing.Point(12, 83)
        Me.lbl_build.Name = "lbl_build"
        Me.lbl_build.Size = New System.Drawing.Size(99, 20)
        Me.lbl_build.TabIndex = 18
        Me.lbl_build.Text = "Build: 409"
        Me.lbl_build.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_copyright
        '
        Me.lbl_copyright.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_copyright.BackColor = System.Drawing.Color.Transparent
        Me.lbl_copyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_copyright.ForeColor = System.Drawing.Color.White
        Me.lbl_copyright.Location = New System.Drawing.Point(280, 39)
        Me.lbl_copyright.Name = "lbl_copyright"
        Me.lbl_copyright.Size = New System.Drawing.Size(251, 36)
        Me.lbl_copyright.TabIndex = 13
        Me.lbl_copyright.Text = "2006-2012 by Sample Author" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "All rights reserved."
        Me.lbl_copyright.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_title2
        '
        Me.lbl_title2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_title2.AutoSize = True
        Me.lbl_title2.BackColor = System.Drawing.Color.Transparent
        Me.lbl_title2.Font = New System.Drawing.Font("Arial", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_title2.ForeColor = System.Drawing.Color.White
        Me.lbl_title2.Location = New System.Drawing.Point(274, 12)
        Me.lbl_title2.Name = "lbl_title2"
        Me.lbl_title2.Size = New System.Drawing.Size(258, 32)
        Me.lbl_title2.TabIndex = 12
        Me.lbl_title2.Text = "The LDAP Explorer"
        '
        'lbl_version
        '
        Me.lbl_version.BackColor = System.Drawing.Color.Transparent
        Me.lbl_version.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_version.ForeColor = System.Drawing.Color.White
        Me.lbl_version.Location = New System.Drawing.Point(12, 64)
        Me.lbl_version.Name = "lbl_version"
        Me.lbl_version.Size = New System.Drawing.Size(112, 23)
        Me.lbl_version.TabIndex = 11
        Me.lbl_version.Text = "Version 0.9"
        '
        'lbl_title
        '
        Me.lbl_title.BackColor = System.Drawing.Color.Transparent
        Me.lbl_title.Font = New System.Drawing.Font("Arial", 36.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_title.ForeColor = System.Drawing.Color.White
        Me.lbl_title.Location = New System.Drawing.Point(5, 9)
        Me.lbl_title.Name = "lbl_title"
        Me.lbl_title.Size = New System.Drawing.Size(139, 55)
        Me.lbl_title.TabIndex = 10
        Me.lbl_title.Text = "LEX"
        Me.lbl_title.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lbl_reminder
        '
        Me.lbl_reminder.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbl_reminder.AutoSize = True
        Me.lbl_reminder.BackColor = System.Drawing.Color.Transparent
        Me.lbl_reminder.Font = New System.Drawing.Font("Arial", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_reminder.ForeColor = System.Drawing.Color.White
        Me.lbl_reminder.Location = New System.Drawing.Point(131, 143)
        Me.lbl_reminder.Name = "lbl_reminder"
        Me.lbl_reminder.Size = New System.Drawing.Size(290, 32)
        Me.lbl_reminder.TabIndex = 19
        Me.lbl_reminder.Text = "LEX is not freeware..."
        '
        'lbl1
        '
        Me.lbl1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbl1.BackColor = System.Drawing.Color.Transparent
        Me.lbl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.ForeColor = System.Drawing.Color.White
        Me.lbl1.Location = New System.Drawing.Point(37, 180)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(458, 36)
        Me.lbl1.TabIndex = 20
        Me.lbl1.Text = "If you like what LEX can do, please support" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the a" & _
            "uthor and purchase a valid license at"
        Me.lbl1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_cerrolink
        '
        Me.lbl_cerrolink.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbl_cerrolink.AutoSize = True
        Me.lbl_cerrolink.BackColor = System.Drawing.Color.Transparent
        Me.lbl_cerrolink.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_cerrolink.ForeColor = System.Drawing.Color.White
        Me.lbl_cerrolink.LinkColor = System.Drawing.Color.White
        Me.lbl_cerrolink.Location = New System.Drawing.Point(185, 215)
        Me.lbl_cerrolink.Name = "lbl_cerrolink"
        Me.lbl_cerrolink.Size = New System.Drawing.Size(162, 15)
        Me.lbl_cerrolink.TabIndex = 21
        Me.lbl_cerrolink.TabStop = True
        Me.lbl_cerrolink.Text = "http://www.product-site.example"
        '
        'btn_purchase
        '
        Me.btn_purchase.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_purchase.BackColor = System.Drawing.Color.RoyalBlue
        Me.btn_purchase.ForeColor = System.Drawing.Color.White
        Me.btn_purchase.Location = New System.Drawing.Point(80, 242)
        Me.btn_purchase.Name = "btn_purchase"
        Me.btn_purchase.Size = New System.Drawing.Size(181, 23)
        Me.btn_purchase.TabIndex = 22
        Me.btn_purchase.Text = "Take me to the purchase website"
        Me.btn_purchase.UseVisualStyleBackColor = False
        '
        'btn_nexttime
        '
        Me.btn_nexttime.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_nexttime.BackColor = System.Drawing.Color.RoyalBlue
        Me.btn_nexttime.ForeColor = System.Drawing.Color.White
        Me.btn_nexttime.Location = New System.Drawing.Point(80, 242)
        Me.btn_nexttime.Name = "btn_nexttime"
        Me.btn_nexttime.Size = New System.Drawing.Size(181, 23)
        Me.btn_nexttime.TabIndex = 23
        Me.btn_nexttime.Text = "Go on with the trial version..."
        Me.btn_nexttime.UseVisualStyleBackColor = False
        '
        'pic_overlay
        '
        Me.pic_overlay.Image = My.Resources.Resources.Splash
        Me.pic_overlay.Location = New System.Drawing.Point(0, 0)
        Me.pic_overlay.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_overlay.Name = "pic_overlay"
        Me.pic_overlay.Size = New System.Drawing.Size(533, 279)
        Me.pic_overlay.TabIndex = 24
        Me.pic_overlay.TabStop = False
        '
        'lbl_user
        '
        Me.lbl_user.BackColor = System.Drawing.Color.Transparent
        Me.lbl_user.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_user.ForeColor = System.Drawing.Color.White
        Me.lbl_user.Location = New System.Drawing.Point(12, 103)
        Me.lbl_user.Name = "lbl_user"
        Me.lbl_user.Size = New System.Drawing.Size(112, 16)
        Me.lbl_user.TabIndex = 25
        Me.lbl_user.Text = "Evaluation Copy"
        Me.lbl_user.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_localregister
        '
        Me.btn_localregister.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_localregister.BackColor = System.Drawing.Color.RoyalBlue
        Me.btn_localregister.ForeColor = System.Drawing.Color.White
        Me.btn_localregister.Location = New System.Drawing.Point(270, 242)
        Me.btn_localregister.Name = "btn_localregister"
        Me.btn_localregister.Size = New System.Drawing.Size(181, 23)
        Me.btn_localregister.TabIndex = 26
        Me.btn_localregister.Text = "Activate existing license"
        Me.btn_localregister.UseVisualStyleBackColor = False
        '
        'splash_license
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Splash
        Me.ClientSize = New System.Drawing.Size(531, 277)
        Me.ControlBox = False
        Me.Controls.Add(Me.pic_overlay)
        Me.Controls.Add(Me.btn_localregister)
        Me.Controls.Add(Me.lbl_user)
        Me.Controls.Add(Me.btn_nexttime)
        Me.Controls.Add(Me.btn_purchase)
        Me.Controls.Add(Me.lbl_cerrolink)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.lbl_reminder)
        Me.Controls.Add(Me.lbl_build)
        Me.Controls.Add(Me.lbl_copyright)
        Me.Controls.Add(Me.lbl_title2)
        Me.Controls.Add(Me.lbl_version)
        Me.Controls.Add(Me.lbl_title)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "splash_license"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.pic_overlay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_build As System.Windows.Forms.Label
    Friend WithEvents lbl_copyright As System.Windows.Forms.Label
    Friend WithEvents lbl_title2 As System.Windows.Forms.Label
    Friend WithEvents lbl_version As System.Windows.Forms.Label
    Friend WithEvents lbl_title As System.Windows.Forms.Label
    Friend WithEvents lbl_reminder As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lbl_cerrolink As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_purchase As System.Windows.Forms.Button
    Friend WithEvents btn_nexttime As System.Windows.Forms.Button
    Friend WithEvents pic_overlay As System.Windows.Forms.PictureBox
    Friend WithEvents timer As System.Windows.Forms.Timer
    Friend WithEvents timer_button As System.Windows.Forms.Timer
    Friend WithEvents lbl_user As System.Windows.Forms.Label
    Friend WithEvents btn_localregister As System.Windows.Forms.Button
End Class
