<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_msgbox_cert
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_msgbox_cert))
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.lbl = New System.Windows.Forms.Label()
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel()
        Me.pnl_top = New System.Windows.Forms.TableLayoutPanel()
        Me.txt = New System.Windows.Forms.RichTextBox()
        Me.pnl_bottom = New System.Windows.Forms.Panel()
        Me.btn_always_ignore = New System.Windows.Forms.Button()
        Me.btn_ignore = New System.Windows.Forms.Button()
        Me.btn_showcert = New System.Windows.Forms.Button()
        Me.pic_1 = New System.Windows.Forms.PictureBox()
        Me.pnl_main.SuspendLayout()
        Me.pnl_top.SuspendLayout()
        Me.pnl_bottom.SuspendLayout()
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_cancel.Location = New System.Drawing.Point(332, 5)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 0
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.Location = New System.Drawing.Point(3, 4)
        Me.lbl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(283, 39)
        Me.lbl.TabIndex = 2
        Me.lbl.Text = "Could not bind to LDAP base object." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "There was a problem with the SSL" & _
    " certificate of the server:"
        '
        'pnl_main
        '
        Me.pnl_main.ColumnCount = 2
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.Controls.Add(Me.pnl_top, 1, 0)
        Me.pnl_main.Controls.Add(Me.pnl_bottom, 0, 1)
        Me.pnl_main.Controls.Add(Me.pic_1, 0, 0)
        Me.pnl_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.RowCount = 2
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.pnl_main.Size = New System.Drawing.Size(419, 213)
        Me.pnl_main.TabIndex = 6
        '
        'pnl_top
        '
        Me.pnl_top.ColumnCount = 1
        Me.pnl_top.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_top.Controls.Add(Me.lbl, 0, 0)
        Me.pnl_top.Controls.Add(Me.txt, 0, 1)
        Me.pnl_top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_top.Location = New System.Drawing.Point(52, 0)
        Me.pnl_top.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_top.Name = "pnl_top"
        Me.pnl_top.RowCount = 2
        Me.pnl_top.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.pnl_top.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_top.Size = New System.Drawing.Size(367, 182)
        Me.pnl_top.TabIndex = 7
        '
        'txt
        '
        Me.txt.BackColor = System.Drawing.SystemColors.Window
        Me.txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt.Location = New System.Drawing.Point(3, 51)
        Me.txt.Name = "txt"
        Me.txt.ReadOnly = True
        Me.txt.Size = New System.Drawing.Size(361, 128)
        Me.txt.TabIndex = 3
        Me.txt.Text = ""
        '
        'pnl_bottom
        '
        Me.pnl_main.SetColumnSpan(Me.pnl_bottom, 2)
        Me.pnl_bottom.Controls.Add(Me.btn_always_ignore)
        Me.pnl_bottom.Controls.Add(Me.btn_ignore)
        Me.pnl_bottom.Controls.Add(Me.btn_showcert)
        Me.pnl_bottom.Controls.Add(Me.btn_cancel)
        Me.pnl_bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_bottom.Location = New System.Drawing.Point(0, 182)
        Me.pnl_bottom.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_bottom.Name = "pnl_bottom"
        Me.pnl_bottom.Size = New System.Drawing.Size(419, 31)
        Me.pnl_bottom.TabIndex = 7
        '
        'btn_always_ignore
        '
        Me.btn_always_ignore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_always_ignore.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.btn_always_ignore.Location = New System.Drawing.Point(164, 5)
        Me.btn_always_ignore.Name = "btn_always_ignore"
        Me.btn_always_ignore.Size = New System.Drawing.Size(81, 23)
        Me.btn_always_ignore.TabIndex = 6
        Me.btn_always_ignore.Text = "Always Ignore"
        Me.btn_always_ignore.UseVisualStyleBackColor = True
        '
        'btn_ignore
        '
        Me.btn_ignore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ignore.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_ignore.Location = New System.Drawing.Point(251, 5)
        Me.btn_ignore.Name = "btn_ignore"
        Me.btn_ignore.Size = New System.Drawing.Size(75, 23)
        Me.btn_ignore.TabIndex = 5
        Me.btn_ignore.Text = "Ignore"
        Me.btn_ignore.UseVisualStyleBackColor = True
        '
        'btn_showcert
        '
        Me.btn_showcert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_showcert.Location = New System.Drawing.Point(83, 5)
        Me.btn_showcert.Name = "btn_showcert"
        Me.btn_showcert.Size = New System.Drawing.Size(75, 23)
        Me.btn_showcert.TabIndex = 4
        Me.btn_showcert.Text = "Show Cert"
        Me.btn_showcert.UseVisualStyleBackColor = True
        '
        'pic_1
        '
        Me.pic_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pic_1.Image = My.Resources.Resources.Win_Error
        Me.pic_1.Location = New System.Drawing.Point(3, 3)
        Me.pic_1.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.pic_1.Name = "pic_1"
        Me.pic_1.Size = New System.Drawing.Size(49, 49)
        Me.pic_1.TabIndex = 4
        Me.pic_1.TabStop = False
        '
        'dlg_msgbox_cert
        '
        Me.AcceptButton = Me.btn_cancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(419, 213)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnl_main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_msgbox_cert"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Connect Error"
        Me.TopMost = True
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_top.ResumeLayout(False)
        Me.pnl_top.PerformLayout()
        Me.pnl_bottom.ResumeLayout(False)
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents pic_1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnl_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_bottom As System.Windows.Forms.Panel
    Friend WithEvents pnl_top As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_showcert As System.Windows.Forms.Button
    Friend WithEvents btn_ignore As System.Windows.Forms.Button
    Friend WithEvents btn_always_ignore As System.Windows.Forms.Button
    Friend WithEvents txt As System.Windows.Forms.RichTextBox

End Class
