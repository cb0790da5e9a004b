<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fav_create_dialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fav_create_dialog))
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.lbl_fav_name = New System.Windows.Forms.Label()
        Me.btn_browse = New System.Windows.Forms.Button()
        Me.lbl_fav_header = New System.Windows.Forms.Label()
        Me.txt_fav_label = New System.Windows.Forms.TextBox()
        Me.lbl_fav_dn = New System.Windows.Forms.Label()
        Me.lbl_fav_browse = New System.Windows.Forms.Label()
        Me.trv_fav = New System.Windows.Forms.TreeView()
        Me.grp_fav_dn = New System.Windows.Forms.GroupBox()
        Me.btn_newfolder = New System.Windows.Forms.Button()
        Me.grp_fav_dn.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_ok.Location = New System.Drawing.Point(319, 12)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(80, 23)
        Me.btn_ok.TabIndex = 2
        Me.btn_ok.Text = "OK"
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(319, 41)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(80, 23)
        Me.btn_cancel.TabIndex = 3
        Me.btn_cancel.Text = "Cancel"
        '
        'lbl_fav_name
        '
        Me.lbl_fav_name.Location = New System.Drawing.Point(12, 75)
        Me.lbl_fav_name.Name = "lbl_fav_name"
        Me.lbl_fav_name.Size = New System.Drawing.Size(44, 17)
        Me.lbl_fav_name.TabIndex = 3
        Me.lbl_fav_name.Text = "Name:"
        '
        'btn_browse
        '
        Me.btn_browse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_browse.Location = New System.Drawing.Point(319, 70)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(80, 23)
        Me.btn_browse.TabIndex = 4
        Me.btn_browse.Text = "&Create in >>"
        '
        'lbl_fav_header
        '
        Me.lbl_fav_header.Location = New System.Drawing.Point(12, 9)
        Me.lbl_fav_header.Name = "lbl_fav_header"
        Me.lbl_fav_header.Size = New System.Drawing.Size(199, 16)
        Me.lbl_fav_header.TabIndex = 5
        Me.lbl_fav_header.Text = "LEX will add this object to your favorites:"
        '
        'txt_fav_label
        '
        Me.txt_fav_label.Location = New System.Drawing.Point(54, 72)
        Me.txt_fav_label.Name = "txt_fav_label"
        Me.txt_fav_label.Size = New System.Drawing.Size(248, 20)
        Me.txt_fav_label.TabIndex = 0
        '
        'lbl_fav_dn
        '
        Me.lbl_fav_dn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_fav_dn.Location = New System.Drawing.Point(4, 9)
        Me.lbl_fav_dn.Name = "lbl_fav_dn"
        Me.lbl_fav_dn.Size = New System.Drawing.Size(281, 30)
        Me.lbl_fav_dn.TabIndex = 7
        Me.lbl_fav_dn.Text = "texttexttexttexttexttexttexttexttexttexttexttexttexttexttexttexttexttexttexttexttexttexttexttext"
        '
        'lbl_fav_browse
        '
        Me.lbl_fav_browse.Location = New System.Drawing.Point(12, 106)
        Me.lbl_fav_browse.Name = "lbl_fav_browse"
        Me.lbl_fav_browse.Size = New System.Drawing.Size(58, 17)
        Me.lbl_fav_browse.TabIndex = 8
        Me.lbl_fav_browse.Text = "Create in:"
        '
        'trv_fav
        '
        Me.trv_fav.HideSelection = False
        Me.trv_fav.Indent = 19
        Me.trv_fav.LabelEdit = True
        Me.trv_fav.Location = New System.Drawing.Point(67, 106)
        Me.trv_fav.Name = "trv_fav"
        Me.trv_fav.PathSeparator = "/"
        Me.trv_fav.ShowRootLines = False
        Me.trv_fav.Size = New System.Drawing.Size(235, 169)
        Me.trv_fav.TabIndex = 1
        '
        'grp_fav_dn
        '
        Me.grp_fav_dn.Controls.Add(Me.lbl_fav_dn)
        Me.grp_fav_dn.Location = New System.Drawing.Point(11, 21)
        Me.grp_fav_dn.Margin = New System.Windows.Forms.Padding(0)
        Me.grp_fav_dn.Name = "grp_fav_dn"
        Me.grp_fav_dn.Size = New System.Drawing.Size(291, 42)
        Me.grp_fav_dn.TabIndex = 10
        Me.grp_fav_dn.TabStop = False
        '
        'btn_newfolder
        '
        Me.btn_newfolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_newfolder.Location = New System.Drawing.Point(319, 106)
        Me.btn_newfolder.Name = "btn_newfolder"
        Me.btn_newfolder.Size = New System.Drawing.Size(80, 23)
        Me.btn_newfolder.TabIndex = 5
        Me.btn_newfolder.Text = "Ne&w Folder"
        '
        'fav_create_dialog
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(411, 282)
        Me.Controls.Add(Me.btn_newfolder)
        Me.Controls.Add(Me.grp_fav_dn)
        Me.Controls.Add(Me.trv_fav)
        Me.Controls.Add(Me.lbl_fav_browse)
        Me.Controls.Add(Me.txt_fav_label)
        Me.Controls.Add(Me.lbl_fav_header)
        Me.Controls.Add(Me.btn_browse)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.lbl_fav_name)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fav_create_dialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "New favorite"
        Me.grp_fav_dn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_fav_name As System.Windows.Forms.Label
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents lbl_fav_header As System.Windows.Forms.Label
    Friend WithEvents txt_fav_label As System.Windows.Forms.TextBox
    Friend WithEvents lbl_fav_dn As System.Windows.Forms.Label
    Friend WithEvents lbl_fav_browse As System.Windows.Forms.Label
    Friend WithEvents trv_fav As System.Windows.Forms.TreeView
    Friend WithEvents grp_fav_dn As System.Windows.Forms.GroupBox
    Friend WithEvents btn_newfolder As System.Windows.Forms.Button

End Class
