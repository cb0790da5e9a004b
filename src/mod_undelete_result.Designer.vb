<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mod_undelete_result
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mod_undelete_result))
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel()
        Me.pnl_bottom = New System.Windows.Forms.Panel()
        Me.lbl_dummy = New System.Windows.Forms.Label()
        Me.btn_clip = New System.Windows.Forms.Button()
        Me.lbl = New System.Windows.Forms.Label()
        Me.lst = New System.Windows.Forms.ListView()
        Me.clm_obj = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clm_success = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clm_note = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnl_main.SuspendLayout()
        Me.pnl_bottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.Location = New System.Drawing.Point(332, 3)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.TabIndex = 0
        Me.btn_ok.Text = "OK"
        '
        'pnl_main
        '
        Me.pnl_main.ColumnCount = 1
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.Controls.Add(Me.pnl_bottom, 0, 2)
        Me.pnl_main.Controls.Add(Me.lbl, 0, 0)
        Me.pnl_main.Controls.Add(Me.lst, 0, 1)
        Me.pnl_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.RowCount = 3
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.pnl_main.Size = New System.Drawing.Size(419, 252)
        Me.pnl_main.TabIndex = 2
        '
        'pnl_bottom
        '
        Me.pnl_bottom.Controls.Add(Me.lbl_dummy)
        Me.pnl_bottom.Controls.Add(Me.btn_clip)
        Me.pnl_bottom.Controls.Add(Me.btn_ok)
        Me.pnl_bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_bottom.Location = New System.Drawing.Point(0, 223)
        Me.pnl_bottom.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_bottom.Name = "pnl_bottom"
        Me.pnl_bottom.Size = New System.Drawing.Size(419, 29)
        Me.pnl_bottom.TabIndex = 3
        '
        'lbl_dummy
        '
        Me.lbl_dummy.AutoSize = True
        Me.lbl_dummy.Location = New System.Drawing.Point(6, 4)
        Me.lbl_dummy.Name = "lbl_dummy"
        Me.lbl_dummy.Size = New System.Drawing.Size(42, 13)
        Me.lbl_dummy.TabIndex = 3
        Me.lbl_dummy.Text = "Dummy"
        Me.lbl_dummy.Visible = False
        '
        'btn_clip
        '
        Me.btn_clip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_clip.Location = New System.Drawing.Point(226, 3)
        Me.btn_clip.Name = "btn_clip"
        Me.btn_clip.Size = New System.Drawing.Size(100, 23)
        Me.btn_clip.TabIndex = 2
        Me.btn_clip.Text = "Copy to Clipboard"
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.Location = New System.Drawing.Point(3, 3)
        Me.lbl.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(230, 13)
        Me.lbl.TabIndex = 5
        Me.lbl.Text = "These are the results of the undelete operation:"
        '
        'lst
        '
        Me.lst.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_obj, Me.clm_success, Me.clm_note})
        Me.lst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst.FullRowSelect = True
        Me.lst.Location = New System.Drawing.Point(3, 23)
        Me.lst.MultiSelect = False
        Me.lst.Name = "lst"
        Me.lst.Size = New System.Drawing.Size(413, 197)
        Me.lst.TabIndex = 4
        Me.lst.UseCompatibleStateImageBehavior = False
        Me.lst.View = System.Windows.Forms.View.Details
        '
        'clm_obj
        '
        Me.clm_obj.Text = "Object"
        Me.clm_obj.Width = 84
        '
        'clm_success
        '
        Me.clm_success.Text = "Success"
        Me.clm_success.Width = 53
        '
        'clm_note
        '
        Me.clm_note.Text = "Info"
        Me.clm_note.Width = 273
        '
        'mod_undelete_result
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 252)
        Me.Controls.Add(Me.pnl_main)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(276, 236)
        Me.Name = "mod_undelete_result"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Undelete Results"
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_main.PerformLayout()
        Me.pnl_bottom.ResumeLayout(False)
        Me.pnl_bottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents pnl_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_bottom As System.Windows.Forms.Panel
    Friend WithEvents lst As System.Windows.Forms.ListView
    Friend WithEvents clm_success As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_obj As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_clip As System.Windows.Forms.Button
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents clm_note As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbl_dummy As System.Windows.Forms.Label
End Class
