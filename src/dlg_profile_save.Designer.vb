<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_profile_save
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_profile_save))
        Me.pnl_button_prof = New System.Windows.Forms.TableLayoutPanel()
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.chk_prof_pass = New System.Windows.Forms.CheckBox()
        Me.cmb_prof = New System.Windows.Forms.ComboBox()
        Me.lbl_prof = New System.Windows.Forms.Label()
        Me.pnl_button_prof.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_button_prof
        '
        Me.pnl_button_prof.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_button_prof.ColumnCount = 2
        Me.pnl_button_prof.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_button_prof.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_button_prof.Controls.Add(Me.btn_ok, 0, 0)
        Me.pnl_button_prof.Controls.Add(Me.btn_cancel, 1, 0)
        Me.pnl_button_prof.Location = New System.Drawing.Point(303, 97)
        Me.pnl_button_prof.Name = "pnl_button_prof"
        Me.pnl_button_prof.RowCount = 1
        Me.pnl_button_prof.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_button_prof.Size = New System.Drawing.Size(146, 29)
        Me.pnl_button_prof.TabIndex = 2
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_ok.Location = New System.Drawing.Point(3, 3)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(67, 23)
        Me.btn_ok.TabIndex = 0
        Me.btn_ok.Text = "OK"
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(76, 3)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(67, 23)
        Me.btn_cancel.TabIndex = 1
        Me.btn_cancel.Text = "Cancel"
        '
        'chk_prof_pass
        '
        Me.chk_prof_pass.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chk_prof_pass.AutoSize = True
        Me.chk_prof_pass.Checked = True
        Me.chk_prof_pass.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_prof_pass.Location = New System.Drawing.Point(178, 105)
        Me.chk_prof_pass.Name = "chk_prof_pass"
        Me.chk_prof_pass.Size = New System.Drawing.Size(99, 17)
        Me.chk_prof_pass.TabIndex = 1
        Me.chk_prof_pass.Text = "Save password"
        Me.chk_prof_pass.UseVisualStyleBackColor = True
        '
        'cmb_prof
        '
        Me.cmb_prof.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmb_prof.FormattingEnabled = True
        Me.cmb_prof.Location = New System.Drawing.Point(12, 103)
        Me.cmb_prof.Name = "cmb_prof"
        Me.cmb_prof.Size = New System.Drawing.Size(156, 21)
        Me.cmb_prof.TabIndex = 0
        '
        'lbl_prof
        '
        Me.lbl_prof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_prof.Location = New System.Drawing.Point(12, 9)
        Me.lbl_prof.Name = "lbl_prof"
        Me.lbl_prof.Size = New System.Drawing.Size(438, 84)
        Me.lbl_prof.TabIndex = 4
        Me.lbl_prof.Text = resources.GetString("lbl_prof.Text")
        '
        'dlg_profile_save
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(461, 136)
        Me.Controls.Add(Me.lbl_prof)
        Me.Controls.Add(Me.cmb_prof)
        Me.Controls.Add(Me.chk_prof_pass)
        Me.Controls.Add(Me.pnl_button_prof)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_profile_save"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Connection Profile"
        Me.pnl_button_prof.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnl_button_prof As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents chk_prof_pass As System.Windows.Forms.CheckBox
    Friend WithEvents cmb_prof As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_prof As System.Windows.Forms.Label
End Class
