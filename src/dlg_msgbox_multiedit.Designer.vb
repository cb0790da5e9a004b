<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_msgbox_multiedit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_msgbox_multiedit))
        Me.btn_ok = New System.Windows.Forms.Button
        Me.lbl = New System.Windows.Forms.Label
        Me.pic_1 = New System.Windows.Forms.PictureBox
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.rdb_merge = New System.Windows.Forms.RadioButton
        Me.rdb_replace = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btn_ok.Location = New System.Drawing.Point(244, 165)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.TabIndex = 2
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'lbl
        '
        Me.lbl.Location = New System.Drawing.Point(74, 10)
        Me.lbl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(343, 74)
        Me.lbl.TabIndex = 2
        Me.lbl.Text = resources.GetString("lbl.Text")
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
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(325, 165)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 3
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'rdb_merge
        '
        Me.rdb_merge.AutoSize = True
        Me.rdb_merge.Checked = True
        Me.rdb_merge.Location = New System.Drawing.Point(77, 83)
        Me.rdb_merge.Name = "rdb_merge"
        Me.rdb_merge.Size = New System.Drawing.Size(200, 17)
        Me.rdb_merge.TabIndex = 0
        Me.rdb_merge.TabStop = True
        Me.rdb_merge.Text = "Merge new attributes to existing ones"
        Me.rdb_merge.UseVisualStyleBackColor = True
        '
        'rdb_replace
        '
        Me.rdb_replace.AutoSize = True
        Me.rdb_replace.Location = New System.Drawing.Point(77, 105)
        Me.rdb_replace.Name = "rdb_replace"
        Me.rdb_replace.Size = New System.Drawing.Size(220, 17)
        Me.rdb_replace.TabIndex = 1
        Me.rdb_replace.Text = "Replace existing attributes with new ones"
        Me.rdb_replace.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(74, 170)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(149, 18)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Do you want to proceed?"
        '
        'dlg_msgbox_multiedit
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(412, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rdb_replace)
        Me.Controls.Add(Me.rdb_merge)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.pic_1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_msgbox_multiedit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Edit Multiple Objects"
        Me.TopMost = True
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents pic_1 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents rdb_merge As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_replace As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
