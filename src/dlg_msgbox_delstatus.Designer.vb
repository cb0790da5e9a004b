<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_msgbox_delstatus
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_msgbox_delstatus))
        Me.lbl_full = New System.Windows.Forms.Label()
        Me.btn_abort = New System.Windows.Forms.Button()
        Me.pgb_full = New System.Windows.Forms.ProgressBar()
        Me.pgb_sub = New System.Windows.Forms.ProgressBar()
        Me.lbl_sub = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl_full
        '
        Me.lbl_full.AutoEllipsis = True
        Me.lbl_full.Location = New System.Drawing.Point(14, 14)
        Me.lbl_full.Margin = New System.Windows.Forms.Padding(5, 5, 3, 3)
        Me.lbl_full.Name = "lbl_full"
        Me.lbl_full.Size = New System.Drawing.Size(445, 13)
        Me.lbl_full.TabIndex = 7
        Me.lbl_full.Text = "Deleting objects..."
        '
        'btn_abort
        '
        Me.btn_abort.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_abort.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_abort.Location = New System.Drawing.Point(203, 132)
        Me.btn_abort.Name = "btn_abort"
        Me.btn_abort.Size = New System.Drawing.Size(75, 23)
        Me.btn_abort.TabIndex = 4
        Me.btn_abort.Text = "Abort"
        Me.btn_abort.UseVisualStyleBackColor = True
        '
        'pgb_full
        '
        Me.pgb_full.Location = New System.Drawing.Point(17, 33)
        Me.pgb_full.Margin = New System.Windows.Forms.Padding(8, 3, 8, 3)
        Me.pgb_full.Name = "pgb_full"
        Me.pgb_full.Size = New System.Drawing.Size(442, 20)
        Me.pgb_full.TabIndex = 5
        '
        'pgb_sub
        '
        Me.pgb_sub.Location = New System.Drawing.Point(17, 80)
        Me.pgb_sub.Margin = New System.Windows.Forms.Padding(8, 3, 8, 3)
        Me.pgb_sub.Name = "pgb_sub"
        Me.pgb_sub.Size = New System.Drawing.Size(442, 20)
        Me.pgb_sub.TabIndex = 6
        '
        'lbl_sub
        '
        Me.lbl_sub.AutoEllipsis = True
        Me.lbl_sub.Location = New System.Drawing.Point(14, 61)
        Me.lbl_sub.Margin = New System.Windows.Forms.Padding(5, 5, 3, 3)
        Me.lbl_sub.Name = "lbl_sub"
        Me.lbl_sub.Size = New System.Drawing.Size(445, 13)
        Me.lbl_sub.TabIndex = 2
        '
        'dlg_msgbox_delstatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_abort
        Me.ClientSize = New System.Drawing.Size(476, 162)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_full)
        Me.Controls.Add(Me.pgb_full)
        Me.Controls.Add(Me.btn_abort)
        Me.Controls.Add(Me.pgb_sub)
        Me.Controls.Add(Me.lbl_sub)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_msgbox_delstatus"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Deleting objects"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_abort As System.Windows.Forms.Button
    Friend WithEvents lbl_sub As System.Windows.Forms.Label
    Friend WithEvents lbl_full As System.Windows.Forms.Label
    Friend WithEvents pgb_full As System.Windows.Forms.ProgressBar
    Friend WithEvents pgb_sub As System.Windows.Forms.ProgressBar
End Class
