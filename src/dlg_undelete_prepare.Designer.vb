<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_undelete_prepare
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_undelete_prepare))
        Me.lbl4 = New System.Windows.Forms.Label
        Me.btn_ok = New System.Windows.Forms.Button
        Me.lbl1 = New System.Windows.Forms.Label
        Me.pic_1 = New System.Windows.Forms.PictureBox
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.rdb_orig = New System.Windows.Forms.RadioButton
        Me.lbl3 = New System.Windows.Forms.Label
        Me.txt_container = New System.Windows.Forms.TextBox
        Me.lbl2 = New System.Windows.Forms.Label
        Me.btn_browse = New System.Windows.Forms.Button
        Me.rdb_dedicated_ou = New System.Windows.Forms.RadioButton
        Me.txt_dummy = New System.Windows.Forms.TextBox
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl4
        '
        Me.lbl4.Location = New System.Drawing.Point(96, 221)
        Me.lbl4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(149, 18)
        Me.lbl4.TabIndex = 5
        Me.lbl4.Text = "Do you want to proceed?"
        '
        'btn_ok
        '
        Me.btn_ok.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btn_ok.Location = New System.Drawing.Point(251, 216)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.TabIndex = 4
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'lbl1
        '
        Me.lbl1.Location = New System.Drawing.Point(62, 10)
        Me.lbl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(349, 57)
        Me.lbl1.TabIndex = 2
        Me.lbl1.Text = resources.GetString("lbl1.Text")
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
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(332, 216)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 5
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'rdb_orig
        '
        Me.rdb_orig.AutoSize = True
        Me.rdb_orig.Checked = True
        Me.rdb_orig.Location = New System.Drawing.Point(10, 126)
        Me.rdb_orig.Name = "rdb_orig"
        Me.rdb_orig.Size = New System.Drawing.Size(243, 17)
        Me.rdb_orig.TabIndex = 0
        Me.rdb_orig.TabStop = True
        Me.rdb_orig.Text = "Recover the objects in their original containers"
        Me.rdb_orig.UseVisualStyleBackColor = True
        '
        'lbl3
        '
        Me.lbl3.Location = New System.Drawing.Point(7, 106)
        Me.lbl3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(319, 16)
        Me.lbl3.TabIndex = 9
        Me.lbl3.Text = "Please specify where the recovered objects should be stored:"
        '
        'txt_container
        '
        Me.txt_container.Location = New System.Drawing.Point(12, 168)
        Me.txt_container.Multiline = True
        Me.txt_container.Name = "txt_container"
        Me.txt_container.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_container.Size = New System.Drawing.Size(314, 34)
        Me.txt_container.TabIndex = 2
        '
        'lbl2
        '
        Me.lbl2.AutoSize = True
        Me.lbl2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl2.Location = New System.Drawing.Point(7, 73)
        Me.lbl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(200, 26)
        Me.lbl2.TabIndex = 11
        Me.lbl2.Text = "Current deleted objects lifetime: 100 days" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Current tombstone lifetime:" & _
            " 180 days"
        '
        'btn_browse
        '
        Me.btn_browse.Location = New System.Drawing.Point(332, 168)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(75, 23)
        Me.btn_browse.TabIndex = 3
        Me.btn_browse.Text = "Browse"
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'rdb_dedicated_ou
        '
        Me.rdb_dedicated_ou.AutoSize = True
        Me.rdb_dedicated_ou.Location = New System.Drawing.Point(10, 145)
        Me.rdb_dedicated_ou.Name = "rdb_dedicated_ou"
        Me.rdb_dedicated_ou.Size = New System.Drawing.Size(194, 17)
        Me.rdb_dedicated_ou.TabIndex = 1
        Me.rdb_dedicated_ou.Text = "Restore the objects in this container"
        Me.rdb_dedicated_ou.UseVisualStyleBackColor = True
        '
        'txt_dummy
        '
        Me.txt_dummy.Enabled = False
        Me.txt_dummy.Location = New System.Drawing.Point(12, 168)
        Me.txt_dummy.Multiline = True
        Me.txt_dummy.Name = "txt_dummy"
        Me.txt_dummy.Size = New System.Drawing.Size(314, 34)
        Me.txt_dummy.TabIndex = 12
        '
        'dlg_undelete_prepare
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(419, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.txt_dummy)
        Me.Controls.Add(Me.rdb_dedicated_ou)
        Me.Controls.Add(Me.btn_browse)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.txt_container)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.lbl4)
        Me.Controls.Add(Me.rdb_orig)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.pic_1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_undelete_prepare"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Object Undelete"
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents pic_1 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents rdb_orig As System.Windows.Forms.RadioButton
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents txt_container As System.Windows.Forms.TextBox
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents rdb_dedicated_ou As System.Windows.Forms.RadioButton
    Friend WithEvents txt_dummy As System.Windows.Forms.TextBox
End Class
