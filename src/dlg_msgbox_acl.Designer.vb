Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_msgbox_acl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_msgbox_acl))
        Me.btn_copy = New System.Windows.Forms.Button()
        Me.btn_remove = New System.Windows.Forms.Button()
        Me.lbl = New System.Windows.Forms.Label()
        Me.pic_1 = New System.Windows.Forms.PictureBox()
        Me.btn_cancel = New System.Windows.Forms.Button()
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_copy
        '
        Me.btn_copy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_copy.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btn_copy.Location = New System.Drawing.Point(195, 185)
        Me.btn_copy.Name = "btn_copy"
        Me.btn_copy.Size = New System.Drawing.Size(75, 23)
        Me.btn_copy.TabIndex = 0
        Me.btn_copy.Text = "Copy"
        Me.btn_copy.UseVisualStyleBackColor = True
        '
        'btn_remove
        '
        Me.btn_remove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_remove.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btn_remove.Location = New System.Drawing.Point(276, 185)
        Me.btn_remove.Name = "btn_remove"
        Me.btn_remove.Size = New System.Drawing.Size(75, 23)
        Me.btn_remove.TabIndex = 1
        Me.btn_remove.Text = "Remove"
        Me.btn_remove.UseVisualStyleBackColor = True
        '
        'lbl
        '
        Me.lbl.Location = New System.Drawing.Point(74, 10)
        Me.lbl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(358, 147)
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
        Me.btn_cancel.Location = New System.Drawing.Point(357, 185)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 5
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'dlg_msgbox_acl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(444, 220)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.btn_remove)
        Me.Controls.Add(Me.pic_1)
        Me.Controls.Add(Me.btn_copy)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_msgbox_acl"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ACL Inheritance"
        Me.TopMost = True
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_copy As System.Windows.Forms.Button
    Friend WithEvents btn_remove As System.Windows.Forms.Button
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents pic_1 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
End Class
