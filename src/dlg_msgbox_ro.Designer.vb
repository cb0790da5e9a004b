<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_msgbox_ro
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_msgbox_ro))
        Me.btn_readonly = New System.Windows.Forms.Button
        Me.btn_write = New System.Windows.Forms.Button
        Me.lbl = New System.Windows.Forms.Label
        Me.chk_warning = New System.Windows.Forms.CheckBox
        Me.pic_1 = New System.Windows.Forms.PictureBox
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_readonly
        '
        Me.btn_readonly.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_readonly.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_readonly.Location = New System.Drawing.Point(199, 93)
        Me.btn_readonly.Name = "btn_readonly"
        Me.btn_readonly.Size = New System.Drawing.Size(163, 23)
        Me.btn_readonly.TabIndex = 0
        Me.btn_readonly.Text = "Continue with ReadOnly mode"
        Me.btn_readonly.UseVisualStyleBackColor = True
        '
        'btn_write
        '
        Me.btn_write.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_write.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_write.Location = New System.Drawing.Point(199, 122)
        Me.btn_write.Name = "btn_write"
        Me.btn_write.Size = New System.Drawing.Size(163, 23)
        Me.btn_write.TabIndex = 1
        Me.btn_write.Text = "Switch to ReadWrite mode"
        Me.btn_write.UseVisualStyleBackColor = True
        '
        'lbl
        '
        Me.lbl.Location = New System.Drawing.Point(74, 10)
        Me.lbl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(295, 62)
        Me.lbl.TabIndex = 2
        Me.lbl.Text = "LEX was started in ReadOnly mode. No write access to any directory service will " & _
            "be possible until you disable this mode. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To change this setting, g" & _
            "o to ""Tools -> Options -> General""."
        '
        'chk_warning
        '
        Me.chk_warning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk_warning.AutoSize = True
        Me.chk_warning.Location = New System.Drawing.Point(12, 128)
        Me.chk_warning.Name = "chk_warning"
        Me.chk_warning.Size = New System.Drawing.Size(156, 17)
        Me.chk_warning.TabIndex = 3
        Me.chk_warning.Text = "Dont show this dialog again"
        Me.chk_warning.UseVisualStyleBackColor = True
        '
        'pic_1
        '
        Me.pic_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pic_1.Image = My.Resources.Resources.Win_Info
        Me.pic_1.Location = New System.Drawing.Point(10, 10)
        Me.pic_1.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.pic_1.Name = "pic_1"
        Me.pic_1.Size = New System.Drawing.Size(49, 49)
        Me.pic_1.TabIndex = 4
        Me.pic_1.TabStop = False
        '
        'dlg_msgbox_ro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 157)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.chk_warning)
        Me.Controls.Add(Me.btn_write)
        Me.Controls.Add(Me.pic_1)
        Me.Controls.Add(Me.btn_readonly)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_msgbox_ro"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "LEX Information"
        Me.TopMost = True
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_readonly As System.Windows.Forms.Button
    Friend WithEvents btn_write As System.Windows.Forms.Button
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents chk_warning As System.Windows.Forms.CheckBox
    Friend WithEvents pic_1 As System.Windows.Forms.PictureBox
End Class
