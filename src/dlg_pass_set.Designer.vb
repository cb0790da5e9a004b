<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_pass_set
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_pass_set))
        Me.btn_ok = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.lbl_header = New System.Windows.Forms.Label
        Me.chk_pw_uppercase = New System.Windows.Forms.CheckBox
        Me.txt_pw_confirm = New System.Windows.Forms.TextBox
        Me.rdb_pw_samba_nt = New System.Windows.Forms.RadioButton
        Me.rdb_pw_samba_lm = New System.Windows.Forms.RadioButton
        Me.lbl_pw_4 = New System.Windows.Forms.Label
        Me.rdb_pw_smd5 = New System.Windows.Forms.RadioButton
        Me.rdb_pw_ssha512 = New System.Windows.Forms.RadioButton
        Me.lbl_pw_3 = New System.Windows.Forms.Label
        Me.rdb_pw_md5 = New System.Windows.Forms.RadioButton
        Me.rdb_pw_ssha384 = New System.Windows.Forms.RadioButton
        Me.rdb_pw_ssha256 = New System.Windows.Forms.RadioButton
        Me.rdb_pw_ssha = New System.Windows.Forms.RadioButton
        Me.rdb_pw_sha512 = New System.Windows.Forms.RadioButton
        Me.rdb_pw_sha384 = New System.Windows.Forms.RadioButton
        Me.rdb_pw_sha = New System.Windows.Forms.RadioButton
        Me.rdb_pw_sha256 = New System.Windows.Forms.RadioButton
        Me.rdb_pw_crypt = New System.Windows.Forms.RadioButton
        Me.lbl_pw_2 = New System.Windows.Forms.Label
        Me.rdb_pw_plain = New System.Windows.Forms.RadioButton
        Me.txt_pw_new = New System.Windows.Forms.TextBox
        Me.pnl_hashes = New System.Windows.Forms.Panel
        Me.lbl_pw_1 = New System.Windows.Forms.Label
        Me.txt_pw = New System.Windows.Forms.TextBox
        Me.tt_edit = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnl_hashes.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.Location = New System.Drawing.Point(221, 240)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(67, 23)
        Me.btn_ok.TabIndex = 6
        Me.btn_ok.Text = "OK"
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(294, 240)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(67, 23)
        Me.btn_cancel.TabIndex = 7
        Me.btn_cancel.Text = "Cancel"
        '
        'lbl_header
        '
        Me.lbl_header.AutoSize = True
        Me.lbl_header.Location = New System.Drawing.Point(12, 9)
        Me.lbl_header.Name = "lbl_header"
        Me.lbl_header.Size = New System.Drawing.Size(144, 13)
        Me.lbl_header.TabIndex = 3
        Me.lbl_header.Text = "Enter new password for user "
        '
        'chk_pw_uppercase
        '
        Me.chk_pw_uppercase.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chk_pw_uppercase.AutoSize = True
        Me.chk_pw_uppercase.Location = New System.Drawing.Point(94, 41)
        Me.chk_pw_uppercase.Name = "chk_pw_uppercase"
        Me.chk_pw_uppercase.Size = New System.Drawing.Size(90, 17)
        Me.chk_pw_uppercase.TabIndex = 0
        Me.chk_pw_uppercase.Text = "In Uppercase"
        Me.chk_pw_uppercase.UseVisualStyleBackColor = True
        '
        'txt_pw_confirm
        '
        Me.txt_pw_confirm.Location = New System.Drawing.Point(103, 67)
        Me.txt_pw_confirm.Name = "txt_pw_confirm"
        Me.txt_pw_confirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_pw_confirm.Size = New System.Drawing.Size(258, 20)
        Me.txt_pw_confirm.TabIndex = 1
        '
        'rdb_pw_samba_nt
        '
        Me.rdb_pw_samba_nt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_samba_nt.AutoSize = True
        Me.rdb_pw_samba_nt.Location = New System.Drawing.Point(96, 133)
        Me.rdb_pw_samba_nt.Name = "rdb_pw_samba_nt"
        Me.rdb_pw_samba_nt.Size = New System.Drawing.Size(91, 17)
        Me.rdb_pw_samba_nt.TabIndex = 19
        Me.rdb_pw_samba_nt.Text = "Samba NTLM"
        Me.rdb_pw_samba_nt.UseVisualStyleBackColor = True
        '
        'rdb_pw_samba_lm
        '
        Me.rdb_pw_samba_lm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_samba_lm.AutoSize = True
        Me.rdb_pw_samba_lm.Location = New System.Drawing.Point(6, 133)
        Me.rdb_pw_samba_lm.Name = "rdb_pw_samba_lm"
        Me.rdb_pw_samba_lm.Size = New System.Drawing.Size(76, 17)
        Me.rdb_pw_samba_lm.TabIndex = 18
        Me.rdb_pw_samba_lm.Text = "Samba LM"
        Me.rdb_pw_samba_lm.UseVisualStyleBackColor = True
        '
        'lbl_pw_4
        '
        Me.lbl_pw_4.AutoSize = True
        Me.lbl_pw_4.Location = New System.Drawing.Point(12, 70)
        Me.lbl_pw_4.Name = "lbl_pw_4"
        Me.lbl_pw_4.Size = New System.Drawing.Size(93, 13)
        Me.lbl_pw_4.TabIndex = 56
        Me.lbl_pw_4.Text = "Confirm password:"
        '
        'rdb_pw_smd5
        '
        Me.rdb_pw_smd5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_smd5.AutoSize = True
        Me.rdb_pw_smd5.Location = New System.Drawing.Point(276, 66)
        Me.rdb_pw_smd5.Name = "rdb_pw_smd5"
        Me.rdb_pw_smd5.Size = New System.Drawing.Size(55, 17)
        Me.rdb_pw_smd5.TabIndex = 9
        Me.rdb_pw_smd5.Text = "SMD5"
        Me.rdb_pw_smd5.UseVisualStyleBackColor = True
        '
        'rdb_pw_ssha512
        '
        Me.rdb_pw_ssha512.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_ssha512.AutoSize = True
        Me.rdb_pw_ssha512.Location = New System.Drawing.Point(276, 110)
        Me.rdb_pw_ssha512.Name = "rdb_pw_ssha512"
        Me.rdb_pw_ssha512.Size = New System.Drawing.Size(75, 17)
        Me.rdb_pw_ssha512.TabIndex = 17
        Me.rdb_pw_ssha512.Text = "SSHA-512"
        Me.rdb_pw_ssha512.UseVisualStyleBackColor = True
        '
        'lbl_pw_3
        '
        Me.lbl_pw_3.AutoSize = True
        Me.lbl_pw_3.Location = New System.Drawing.Point(12, 44)
        Me.lbl_pw_3.Name = "lbl_pw_3"
        Me.lbl_pw_3.Size = New System.Drawing.Size(80, 13)
        Me.lbl_pw_3.TabIndex = 55
        Me.lbl_pw_3.Text = "New password:"
        '
        'rdb_pw_md5
        '
        Me.rdb_pw_md5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_md5.AutoSize = True
        Me.rdb_pw_md5.Location = New System.Drawing.Point(186, 64)
        Me.rdb_pw_md5.Name = "rdb_pw_md5"
        Me.rdb_pw_md5.Size = New System.Drawing.Size(48, 17)
        Me.rdb_pw_md5.TabIndex = 8
        Me.rdb_pw_md5.Text = "MD5"
        Me.rdb_pw_md5.UseVisualStyleBackColor = True
        '
        'rdb_pw_ssha384
        '
        Me.rdb_pw_ssha384.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_ssha384.AutoSize = True
        Me.rdb_pw_ssha384.Location = New System.Drawing.Point(186, 110)
        Me.rdb_pw_ssha384.Name = "rdb_pw_ssha384"
        Me.rdb_pw_ssha384.Size = New System.Drawing.Size(75, 17)
        Me.rdb_pw_ssha384.TabIndex = 16
        Me.rdb_pw_ssha384.Text = "SSHA-384"
        Me.rdb_pw_ssha384.UseVisualStyleBackColor = True
        '
        'rdb_pw_ssha256
        '
        Me.rdb_pw_ssha256.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_ssha256.AutoSize = True
        Me.rdb_pw_ssha256.Location = New System.Drawing.Point(96, 110)
        Me.rdb_pw_ssha256.Name = "rdb_pw_ssha256"
        Me.rdb_pw_ssha256.Size = New System.Drawing.Size(75, 17)
        Me.rdb_pw_ssha256.TabIndex = 15
        Me.rdb_pw_ssha256.Text = "SSHA-256"
        Me.rdb_pw_ssha256.UseVisualStyleBackColor = True
        '
        'rdb_pw_ssha
        '
        Me.rdb_pw_ssha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_ssha.AutoSize = True
        Me.rdb_pw_ssha.Location = New System.Drawing.Point(6, 110)
        Me.rdb_pw_ssha.Name = "rdb_pw_ssha"
        Me.rdb_pw_ssha.Size = New System.Drawing.Size(54, 17)
        Me.rdb_pw_ssha.TabIndex = 14
        Me.rdb_pw_ssha.Text = "SSHA"
        Me.rdb_pw_ssha.UseVisualStyleBackColor = True
        '
        'rdb_pw_sha512
        '
        Me.rdb_pw_sha512.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_sha512.AutoSize = True
        Me.rdb_pw_sha512.Location = New System.Drawing.Point(276, 87)
        Me.rdb_pw_sha512.Name = "rdb_pw_sha512"
        Me.rdb_pw_sha512.Size = New System.Drawing.Size(68, 17)
        Me.rdb_pw_sha512.TabIndex = 13
        Me.rdb_pw_sha512.Text = "SHA-512"
        Me.rdb_pw_sha512.UseVisualStyleBackColor = True
        '
        'rdb_pw_sha384
        '
        Me.rdb_pw_sha384.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_sha384.AutoSize = True
        Me.rdb_pw_sha384.Location = New System.Drawing.Point(186, 87)
        Me.rdb_pw_sha384.Name = "rdb_pw_sha384"
        Me.rdb_pw_sha384.Size = New System.Drawing.Size(68, 17)
        Me.rdb_pw_sha384.TabIndex = 12
        Me.rdb_pw_sha384.Text = "SHA-384"
        Me.rdb_pw_sha384.UseVisualStyleBackColor = True
        '
        'rdb_pw_sha
        '
        Me.rdb_pw_sha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_sha.AutoSize = True
        Me.rdb_pw_sha.Location = New System.Drawing.Point(6, 87)
        Me.rdb_pw_sha.Name = "rdb_pw_sha"
        Me.rdb_pw_sha.Size = New System.Drawing.Size(47, 17)
        Me.rdb_pw_sha.TabIndex = 10
        Me.rdb_pw_sha.Text = "SHA"
        Me.rdb_pw_sha.UseVisualStyleBackColor = True
        '
        'rdb_pw_sha256
        '
        Me.rdb_pw_sha256.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_sha256.AutoSize = True
        Me.rdb_pw_sha256.Location = New System.Drawing.Point(96, 87)
        Me.rdb_pw_sha256.Name = "rdb_pw_sha256"
        Me.rdb_pw_sha256.Size = New System.Drawing.Size(68, 17)
        Me.rdb_pw_sha256.TabIndex = 11
        Me.rdb_pw_sha256.Text = "SHA-256"
        Me.rdb_pw_sha256.UseVisualStyleBackColor = True
        '
        'rdb_pw_crypt
        '
        Me.rdb_pw_crypt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_crypt.AutoSize = True
        Me.rdb_pw_crypt.Location = New System.Drawing.Point(96, 64)
        Me.rdb_pw_crypt.Name = "rdb_pw_crypt"
        Me.rdb_pw_crypt.Size = New System.Drawing.Size(61, 17)
        Me.rdb_pw_crypt.TabIndex = 7
        Me.rdb_pw_crypt.Text = "CRYPT"
        Me.rdb_pw_crypt.UseVisualStyleBackColor = True
        '
        'lbl_pw_2
        '
        Me.lbl_pw_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_pw_2.AutoSize = True
        Me.lbl_pw_2.Location = New System.Drawing.Point(3, 42)
        Me.lbl_pw_2.Name = "lbl_pw_2"
        Me.lbl_pw_2.Size = New System.Drawing.Size(86, 13)
        Me.lbl_pw_2.TabIndex = 41
        Me.lbl_pw_2.Text = "Hash algorithmn:"
        '
        'rdb_pw_plain
        '
        Me.rdb_pw_plain.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdb_pw_plain.AutoSize = True
        Me.rdb_pw_plain.Checked = True
        Me.rdb_pw_plain.Location = New System.Drawing.Point(6, 64)
        Me.rdb_pw_plain.Name = "rdb_pw_plain"
        Me.rdb_pw_plain.Size = New System.Drawing.Size(72, 17)
        Me.rdb_pw_plain.TabIndex = 6
        Me.rdb_pw_plain.TabStop = True
        Me.rdb_pw_plain.Text = "Plain Text"
        Me.rdb_pw_plain.UseVisualStyleBackColor = True
        '
        'txt_pw_new
        '
        Me.txt_pw_new.Location = New System.Drawing.Point(103, 41)
        Me.txt_pw_new.Name = "txt_pw_new"
        Me.txt_pw_new.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_pw_new.Size = New System.Drawing.Size(258, 20)
        Me.txt_pw_new.TabIndex = 0
        '
        'pnl_hashes
        '
        Me.pnl_hashes.Controls.Add(Me.lbl_pw_1)
        Me.pnl_hashes.Controls.Add(Me.lbl_pw_2)
        Me.pnl_hashes.Controls.Add(Me.txt_pw)
        Me.pnl_hashes.Controls.Add(Me.chk_pw_uppercase)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_sha512)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_sha384)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_ssha)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_samba_nt)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_sha)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_ssha256)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_samba_lm)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_sha256)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_ssha384)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_crypt)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_md5)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_smd5)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_plain)
        Me.pnl_hashes.Controls.Add(Me.rdb_pw_ssha512)
        Me.pnl_hashes.Location = New System.Drawing.Point(12, 93)
        Me.pnl_hashes.Name = "pnl_hashes"
        Me.pnl_hashes.Size = New System.Drawing.Size(350, 155)
        Me.pnl_hashes.TabIndex = 5
        '
        'lbl_pw_1
        '
        Me.lbl_pw_1.AutoSize = True
        Me.lbl_pw_1.Location = New System.Drawing.Point(0, 13)
        Me.lbl_pw_1.Name = "lbl_pw_1"
        Me.lbl_pw_1.Size = New System.Drawing.Size(85, 13)
        Me.lbl_pw_1.TabIndex = 59
        Me.lbl_pw_1.Text = "Password value:"
        '
        'txt_pw
        '
        Me.txt_pw.BackColor = System.Drawing.SystemColors.Control
        Me.txt_pw.Location = New System.Drawing.Point(91, 10)
        Me.txt_pw.Name = "txt_pw"
        Me.txt_pw.Size = New System.Drawing.Size(258, 20)
        Me.txt_pw.TabIndex = 2
        '
        'dlg_pass_set
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(373, 275)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.pnl_hashes)
        Me.Controls.Add(Me.txt_pw_confirm)
        Me.Controls.Add(Me.lbl_header)
        Me.Controls.Add(Me.lbl_pw_4)
        Me.Controls.Add(Me.lbl_pw_3)
        Me.Controls.Add(Me.txt_pw_new)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_pass_set"
        Me.ShowInTaskbar = False
        Me.Text = "Reset Pasword"
        Me.pnl_hashes.ResumeLayout(False)
        Me.pnl_hashes.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents lbl_header As System.Windows.Forms.Label
    Friend WithEvents chk_pw_uppercase As System.Windows.Forms.CheckBox
    Friend WithEvents txt_pw_confirm As System.Windows.Forms.TextBox
    Friend WithEvents rdb_pw_samba_nt As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_pw_samba_lm As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_pw_4 As System.Windows.Forms.Label
    Friend WithEvents rdb_pw_smd5 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_pw_ssha512 As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_pw_3 As System.Windows.Forms.Label
    Friend WithEvents rdb_pw_md5 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_pw_ssha384 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_pw_ssha256 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_pw_ssha As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_pw_sha512 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_pw_sha384 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_pw_sha As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_pw_sha256 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_pw_crypt As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_pw_2 As System.Windows.Forms.Label
    Friend WithEvents rdb_pw_plain As System.Windows.Forms.RadioButton
    Friend WithEvents txt_pw_new As System.Windows.Forms.TextBox
    Friend WithEvents pnl_hashes As System.Windows.Forms.Panel
    Friend WithEvents lbl_pw_1 As System.Windows.Forms.Label
    Friend WithEvents txt_pw As System.Windows.Forms.TextBox
    Friend WithEvents tt_edit As System.Windows.Forms.ToolTip

End Class
