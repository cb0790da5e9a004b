<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_tree_browse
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_tree_browse))
        Me.trv = New System.Windows.Forms.TreeView
        Me.btn_ok = New System.Windows.Forms.Button
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel
        Me.pnl_fav_ok_cancel = New System.Windows.Forms.TableLayoutPanel
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.txt = New System.Windows.Forms.TextBox
        Me.pnl_main.SuspendLayout()
        Me.pnl_fav_ok_cancel.SuspendLayout()
        Me.SuspendLayout()
        '
        'trv
        '
        Me.trv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trv.HideSelection = False
        Me.trv.Indent = 19
        Me.trv.LabelEdit = True
        Me.trv.Location = New System.Drawing.Point(3, 3)
        Me.trv.Name = "trv"
        Me.trv.PathSeparator = "/"
        Me.trv.ShowRootLines = False
        Me.trv.Size = New System.Drawing.Size(298, 286)
        Me.trv.TabIndex = 0
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.pnl_main.Controls.Add(Me.trv, 0, 0)
        Me.pnl_main.Controls.Add(Me.pnl_fav_ok_cancel, 0, 2)
        Me.pnl_main.Controls.Add(Me.txt, 0, 1)
        Me.pnl_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.RowCount = 3
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.pnl_main.Size = New System.Drawing.Size(304, 364)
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
        Me.pnl_fav_ok_cancel.Location = New System.Drawing.Point(139, 332)
        Me.pnl_fav_ok_cancel.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_fav_ok_cancel.Name = "pnl_fav_ok_cancel"
        Me.pnl_fav_ok_cancel.RowCount = 1
        Me.pnl_fav_ok_cancel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnl_fav_ok_cancel.Size = New System.Drawing.Size(165, 30)
        Me.pnl_fav_ok_cancel.TabIndex = 2
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(86, 4)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(76, 23)
        Me.btn_cancel.TabIndex = 1
        Me.btn_cancel.Text = "Cancel"
        '
        'txt
        '
        Me.txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt.Location = New System.Drawing.Point(3, 295)
        Me.txt.Multiline = True
        Me.txt.Name = "txt"
        Me.txt.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt.Size = New System.Drawing.Size(298, 34)
        Me.txt.TabIndex = 3
        '
        'dlg_tree_browse
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(304, 364)
        Me.Controls.Add(Me.pnl_main)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(225, 100)
        Me.Name = "dlg_tree_browse"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Header"
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_main.PerformLayout()
        Me.pnl_fav_ok_cancel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents trv As System.Windows.Forms.TreeView
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents pnl_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_fav_ok_cancel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents txt As System.Windows.Forms.TextBox
End Class
