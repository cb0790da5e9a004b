Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_msgbox_att_filter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_msgbox_att_filter))
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.pic_1 = New System.Windows.Forms.PictureBox()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.rdb_merge = New System.Windows.Forms.RadioButton()
        Me.rdb_replace = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.lst = New System.Windows.Forms.ListBox()
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btn_ok.Location = New System.Drawing.Point(255, 231)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.TabIndex = 2
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'lbl1
        '
        Me.lbl1.Location = New System.Drawing.Point(62, 10)
        Me.lbl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(343, 21)
        Me.lbl1.TabIndex = 2
        Me.lbl1.Text = "The current attribute display filter contains the following attribute set:"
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
        Me.btn_cancel.Location = New System.Drawing.Point(336, 231)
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
        Me.rdb_merge.Location = New System.Drawing.Point(65, 160)
        Me.rdb_merge.Name = "rdb_merge"
        Me.rdb_merge.Size = New System.Drawing.Size(205, 17)
        Me.rdb_merge.TabIndex = 0
        Me.rdb_merge.TabStop = True
        Me.rdb_merge.Text = "Merge new attributes to the current list"
        Me.rdb_merge.UseVisualStyleBackColor = True
        '
        'rdb_replace
        '
        Me.rdb_replace.AutoSize = True
        Me.rdb_replace.Location = New System.Drawing.Point(65, 183)
        Me.rdb_replace.Name = "rdb_replace"
        Me.rdb_replace.Size = New System.Drawing.Size(214, 17)
        Me.rdb_replace.TabIndex = 1
        Me.rdb_replace.Text = "Replace current filter with new attributes"
        Me.rdb_replace.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(100, 236)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(149, 18)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Do you want to proceed?"
        '
        'lbl2
        '
        Me.lbl2.Location = New System.Drawing.Point(61, 137)
        Me.lbl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(353, 21)
        Me.lbl2.TabIndex = 6
        Me.lbl2.Text = "Please configure the behaviour for adding the currently marked attributes:"
        '
        'lst
        '
        Me.lst.FormattingEnabled = True
        Me.lst.Location = New System.Drawing.Point(65, 31)
        Me.lst.Name = "lst"
        Me.lst.Size = New System.Drawing.Size(346, 95)
        Me.lst.TabIndex = 7
        '
        'dlg_msgbox_att_filter
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(423, 266)
        Me.ControlBox = False
        Me.Controls.Add(Me.lst)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rdb_replace)
        Me.Controls.Add(Me.rdb_merge)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.pic_1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_msgbox_att_filter"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Attribute Display Filter"
        Me.TopMost = True
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents pic_1 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents rdb_merge As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_replace As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lst As System.Windows.Forms.ListBox
End Class
