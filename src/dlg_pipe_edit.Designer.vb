<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_pipe_edit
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
        Dim lbl_call As System.Windows.Forms.Label
        Dim lbl_dir As System.Windows.Forms.Label
        Dim lbl_notes As System.Windows.Forms.Label
        Dim lbl_name As System.Windows.Forms.Label
        Dim pnl_content As System.Windows.Forms.Panel
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_pipe_edit))
        Me.btn_dir = New System.Windows.Forms.Button
        Me.txt_folder = New System.Windows.Forms.TextBox
        Me.btn_browse = New System.Windows.Forms.Button
        Me.txt_script = New System.Windows.Forms.TextBox
        Me.txt_name = New System.Windows.Forms.TextBox
        Me.btn_ok = New System.Windows.Forms.Button
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel
        Me.pnl_fav_ok_cancel = New System.Windows.Forms.TableLayoutPanel
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.dlg_folder = New System.Windows.Forms.FolderBrowserDialog
        Me.dlg_file = New System.Windows.Forms.OpenFileDialog
        pnl_content = New System.Windows.Forms.Panel
        lbl_dir = New System.Windows.Forms.Label
        lbl_notes = New System.Windows.Forms.Label
        lbl_call = New System.Windows.Forms.Label
        lbl_name = New System.Windows.Forms.Label
        pnl_content.SuspendLayout()
        Me.pnl_main.SuspendLayout()
        Me.pnl_fav_ok_cancel.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_content
        '
        pnl_content.Controls.Add(Me.btn_dir)
        pnl_content.Controls.Add(Me.txt_folder)
        pnl_content.Controls.Add(lbl_dir)
        pnl_content.Controls.Add(lbl_notes)
        pnl_content.Controls.Add(Me.btn_browse)
        pnl_content.Controls.Add(Me.txt_script)
        pnl_content.Controls.Add(lbl_call)
        pnl_content.Controls.Add(Me.txt_name)
        pnl_content.Controls.Add(lbl_name)
        pnl_content.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_content.Location = New System.Drawing.Point(0, 0)
        pnl_content.Margin = New System.Windows.Forms.Padding(0)
        pnl_content.Name = "pnl_content"
        pnl_content.Size = New System.Drawing.Size(426, 201)
        pnl_content.TabIndex = 3
        '
        'btn_dir
        '
        Me.btn_dir.Location = New System.Drawing.Point(342, 165)
        Me.btn_dir.Name = "btn_dir"
        Me.btn_dir.Size = New System.Drawing.Size(75, 23)
        Me.btn_dir.TabIndex = 7
        Me.btn_dir.Text = "Browse"
        Me.btn_dir.UseVisualStyleBackColor = True
        '
        'txt_folder
        '
        Me.txt_folder.Location = New System.Drawing.Point(110, 139)
        Me.txt_folder.Name = "txt_folder"
        Me.txt_folder.Size = New System.Drawing.Size(307, 20)
        Me.txt_folder.TabIndex = 6
        '
        'lbl_dir
        '
        lbl_dir.AutoSize = True
        lbl_dir.Location = New System.Drawing.Point(12, 142)
        lbl_dir.Name = "lbl_dir"
        lbl_dir.Size = New System.Drawing.Size(90, 13)
        lbl_dir.TabIndex = 5
        lbl_dir.Text = "Working directory"
        '
        'lbl_notes
        '
        lbl_notes.Location = New System.Drawing.Point(12, 9)
        lbl_notes.Name = "lbl_notes"
        lbl_notes.Size = New System.Drawing.Size(405, 35)
        lbl_notes.TabIndex = 8
        lbl_notes.Text = "When you activate this pipe, the command will be called with the distinguished na" & _
            "me (DN) of the selected object as a command line parameter."
        '
        'btn_browse
        '
        Me.btn_browse.Location = New System.Drawing.Point(342, 73)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(75, 23)
        Me.btn_browse.TabIndex = 2
        Me.btn_browse.Text = "Browse"
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'txt_script
        '
        Me.txt_script.Location = New System.Drawing.Point(110, 47)
        Me.txt_script.Name = "txt_script"
        Me.txt_script.Size = New System.Drawing.Size(307, 20)
        Me.txt_script.TabIndex = 1
        '
        'lbl_call
        '
        lbl_call.AutoSize = True
        lbl_call.Location = New System.Drawing.Point(26, 50)
        lbl_call.Name = "lbl_call"
        lbl_call.Size = New System.Drawing.Size(77, 13)
        lbl_call.TabIndex = 0
        lbl_call.Text = "Pipe command"
        '
        'txt_name
        '
        Me.txt_name.Location = New System.Drawing.Point(110, 102)
        Me.txt_name.Name = "txt_name"
        Me.txt_name.Size = New System.Drawing.Size(307, 20)
        Me.txt_name.TabIndex = 4
        '
        'lbl_name
        '
        lbl_name.AutoSize = True
        lbl_name.Location = New System.Drawing.Point(11, 105)
        lbl_name.Name = "lbl_name"
        lbl_name.Size = New System.Drawing.Size(93, 13)
        lbl_name.TabIndex = 3
        lbl_name.Text = "Pipe label in menu"
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.Enabled = False
        Me.btn_ok.Location = New System.Drawing.Point(3, 4)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(73, 23)
        Me.btn_ok.TabIndex = 0
        Me.btn_ok.Text = "OK"
        '
        'pnl_main
        '
        Me.pnl_main.ColumnCount = 1
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.Controls.Add(Me.pnl_fav_ok_cancel, 0, 1)
        Me.pnl_main.Controls.Add(pnl_content, 0, 0)
        Me.pnl_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.RowCount = 2
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnl_main.Size = New System.Drawing.Size(426, 233)
        Me.pnl_main.TabIndex = 0
        '
        'pnl_fav_ok_cancel
        '
        Me.pnl_fav_ok_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_fav_ok_cancel.ColumnCount = 2
        Me.pnl_fav_ok_cancel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_fav_ok_cancel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.pnl_fav_ok_cancel.Controls.Add(Me.btn_cancel, 1, 0)
        Me.pnl_fav_ok_cancel.Controls.Add(Me.btn_ok, 0, 0)
        Me.pnl_fav_ok_cancel.Location = New System.Drawing.Point(261, 201)
        Me.pnl_fav_ok_cancel.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_fav_ok_cancel.Name = "pnl_fav_ok_cancel"
        Me.pnl_fav_ok_cancel.RowCount = 1
        Me.pnl_fav_ok_cancel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_fav_ok_cancel.Size = New System.Drawing.Size(165, 30)
        Me.pnl_fav_ok_cancel.TabIndex = 0
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(82, 4)
        Me.btn_cancel.Margin = New System.Windows.Forms.Padding(3, 3, 9, 3)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(74, 23)
        Me.btn_cancel.TabIndex = 1
        Me.btn_cancel.Text = "Cancel"
        '
        'dlg_pipe_edit
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(426, 233)
        Me.Controls.Add(Me.pnl_main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(225, 100)
        Me.Name = "dlg_pipe_edit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Header"
        pnl_content.ResumeLayout(False)
        pnl_content.PerformLayout()
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_fav_ok_cancel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents pnl_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_fav_ok_cancel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents txt_script As System.Windows.Forms.TextBox
    Friend WithEvents txt_name As System.Windows.Forms.TextBox
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents btn_dir As System.Windows.Forms.Button
    Friend WithEvents txt_folder As System.Windows.Forms.TextBox
    Friend WithEvents dlg_folder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents dlg_file As System.Windows.Forms.OpenFileDialog
End Class
