<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fav_organize_dialog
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
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_newfolder = New System.Windows.Forms.Button()
        Me.btn_rename = New System.Windows.Forms.Button()
        Me.btn_delete = New System.Windows.Forms.Button()
        Me.trv = New System.Windows.Forms.TreeView()
        Me.lbl_move = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.Location = New System.Drawing.Point(319, 12)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(80, 23)
        Me.btn_ok.TabIndex = 1
        Me.btn_ok.Text = "OK"
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(319, 41)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(80, 23)
        Me.btn_cancel.TabIndex = 2
        Me.btn_cancel.Text = "Cancel"
        '
        'btn_newfolder
        '
        Me.btn_newfolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_newfolder.Location = New System.Drawing.Point(319, 80)
        Me.btn_newfolder.Name = "btn_newfolder"
        Me.btn_newfolder.Size = New System.Drawing.Size(80, 23)
        Me.btn_newfolder.TabIndex = 3
        Me.btn_newfolder.Text = "Ne&w Folder"
        '
        'btn_rename
        '
        Me.btn_rename.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_rename.Enabled = False
        Me.btn_rename.Location = New System.Drawing.Point(319, 109)
        Me.btn_rename.Name = "btn_rename"
        Me.btn_rename.Size = New System.Drawing.Size(80, 23)
        Me.btn_rename.TabIndex = 4
        Me.btn_rename.Text = "&Rename"
        '
        'btn_delete
        '
        Me.btn_delete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_delete.Enabled = False
        Me.btn_delete.Location = New System.Drawing.Point(319, 138)
        Me.btn_delete.Name = "btn_delete"
        Me.btn_delete.Size = New System.Drawing.Size(80, 23)
        Me.btn_delete.TabIndex = 5
        Me.btn_delete.Text = "&Delete"
        '
        'lbl_move
        '
        Me.lbl_move.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_move.Location = New System.Drawing.Point(316, 177)
        Me.lbl_move.Name = "lbl_move"
        Me.lbl_move.Size = New System.Drawing.Size(90, 80)
        Me.lbl_move.TabIndex = 6
        Me.lbl_move.Text = "Drag an item onto a folder to move it there, or onto another item to place it before that item."
        '
        'trv
        '
        Me.trv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trv.AllowDrop = True
        Me.trv.HideSelection = False
        Me.trv.Indent = 19
        Me.trv.LabelEdit = True
        Me.trv.Location = New System.Drawing.Point(12, 12)
        Me.trv.Name = "trv"
        Me.trv.PathSeparator = "/"
        Me.trv.ShowRootLines = False
        Me.trv.Size = New System.Drawing.Size(290, 278)
        Me.trv.TabIndex = 0
        '
        'fav_organize_dialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(411, 302)
        Me.Controls.Add(Me.lbl_move)
        Me.Controls.Add(Me.trv)
        Me.Controls.Add(Me.btn_delete)
        Me.Controls.Add(Me.btn_rename)
        Me.Controls.Add(Me.btn_newfolder)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_ok)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 280)
        Me.Name = "fav_organize_dialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Organize Favorites"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_newfolder As System.Windows.Forms.Button
    Friend WithEvents btn_rename As System.Windows.Forms.Button
    Friend WithEvents btn_delete As System.Windows.Forms.Button
    Friend WithEvents trv As System.Windows.Forms.TreeView
    Friend WithEvents lbl_move As System.Windows.Forms.Label

End Class
