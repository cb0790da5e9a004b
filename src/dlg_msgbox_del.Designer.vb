<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_msgbox_del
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_msgbox_del))
        Me.btn_yes = New System.Windows.Forms.Button()
        Me.btn_no = New System.Windows.Forms.Button()
        Me.lbl = New System.Windows.Forms.Label()
        Me.chk_warning = New System.Windows.Forms.CheckBox()
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel()
        Me.pnl_bottom = New System.Windows.Forms.Panel()
        Me.btn_yesall = New System.Windows.Forms.Button()
        Me.btn_abort = New System.Windows.Forms.Button()
        Me.pic_1 = New System.Windows.Forms.PictureBox()
        Me.pnl_main.SuspendLayout()
        Me.pnl_bottom.SuspendLayout()
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_yes
        '
        Me.btn_yes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_yes.Location = New System.Drawing.Point(271, 5)
        Me.btn_yes.Name = "btn_yes"
        Me.btn_yes.Size = New System.Drawing.Size(75, 23)
        Me.btn_yes.TabIndex = 2
        Me.btn_yes.Text = "Yes"
        Me.btn_yes.UseVisualStyleBackColor = True
        '
        'btn_no
        '
        Me.btn_no.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_no.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_no.Location = New System.Drawing.Point(352, 5)
        Me.btn_no.Name = "btn_no"
        Me.btn_no.Size = New System.Drawing.Size(75, 23)
        Me.btn_no.TabIndex = 3
        Me.btn_no.Text = "No"
        Me.btn_no.UseVisualStyleBackColor = True
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.Location = New System.Drawing.Point(57, 5)
        Me.lbl.Margin = New System.Windows.Forms.Padding(5, 5, 3, 3)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(47, 13)
        Me.lbl.TabIndex = 0
        Me.lbl.Text = "Warning"
        '
        'chk_warning
        '
        Me.chk_warning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chk_warning.AutoSize = True
        Me.chk_warning.Location = New System.Drawing.Point(5, 9)
        Me.chk_warning.Name = "chk_warning"
        Me.chk_warning.Size = New System.Drawing.Size(156, 17)
        Me.chk_warning.TabIndex = 0
        Me.chk_warning.Text = "Dont show this dialog again"
        Me.chk_warning.UseVisualStyleBackColor = True
        '
        'pnl_main
        '
        Me.pnl_main.ColumnCount = 2
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.Controls.Add(Me.pnl_bottom, 0, 1)
        Me.pnl_main.Controls.Add(Me.pic_1, 0, 0)
        Me.pnl_main.Controls.Add(Me.lbl, 1, 0)
        Me.pnl_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.RowCount = 2
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.pnl_main.Size = New System.Drawing.Size(511, 140)
        Me.pnl_main.TabIndex = 0
        '
        'pnl_bottom
        '
        Me.pnl_main.SetColumnSpan(Me.pnl_bottom, 2)
        Me.pnl_bottom.Controls.Add(Me.btn_yesall)
        Me.pnl_bottom.Controls.Add(Me.btn_abort)
        Me.pnl_bottom.Controls.Add(Me.btn_no)
        Me.pnl_bottom.Controls.Add(Me.btn_yes)
        Me.pnl_bottom.Controls.Add(Me.chk_warning)
        Me.pnl_bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_bottom.Location = New System.Drawing.Point(0, 109)
        Me.pnl_bottom.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_bottom.Name = "pnl_bottom"
        Me.pnl_bottom.Size = New System.Drawing.Size(511, 31)
        Me.pnl_bottom.TabIndex = 1
        '
        'btn_yesall
        '
        Me.btn_yesall.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_yesall.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_yesall.Location = New System.Drawing.Point(190, 5)
        Me.btn_yesall.Name = "btn_yesall"
        Me.btn_yesall.Size = New System.Drawing.Size(75, 23)
        Me.btn_yesall.TabIndex = 1
        Me.btn_yesall.Text = "Yes for all"
        Me.btn_yesall.UseVisualStyleBackColor = True
        '
        'btn_abort
        '
        Me.btn_abort.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_abort.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_abort.Location = New System.Drawing.Point(433, 5)
        Me.btn_abort.Name = "btn_abort"
        Me.btn_abort.Size = New System.Drawing.Size(75, 23)
        Me.btn_abort.TabIndex = 4
        Me.btn_abort.Text = "Abort all"
        Me.btn_abort.UseVisualStyleBackColor = True
        '
        'pic_1
        '
        Me.pic_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pic_1.Image = Global.LEX.My.Resources.Resources.Win_Attention
        Me.pic_1.Location = New System.Drawing.Point(3, 3)
        Me.pic_1.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.pic_1.Name = "pic_1"
        Me.pic_1.Size = New System.Drawing.Size(49, 49)
        Me.pic_1.TabIndex = 4
        Me.pic_1.TabStop = False
        '
        'dlg_msgbox_del
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(511, 140)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnl_main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_msgbox_del"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Subtree Deletion Warning"
        Me.TopMost = True
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_main.PerformLayout()
        Me.pnl_bottom.ResumeLayout(False)
        Me.pnl_bottom.PerformLayout()
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_yes As System.Windows.Forms.Button
    Friend WithEvents btn_no As System.Windows.Forms.Button
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents chk_warning As System.Windows.Forms.CheckBox
    Friend WithEvents pic_1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnl_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_bottom As System.Windows.Forms.Panel
    Friend WithEvents btn_abort As System.Windows.Forms.Button
    Friend WithEvents btn_yesall As System.Windows.Forms.Button
End Class
