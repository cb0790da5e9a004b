<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_resolve_obj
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_resolve_obj))
        Me.btn_ok = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.lbl_header = New System.Windows.Forms.Label
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel
        Me.pnl_bottom = New System.Windows.Forms.Panel
        Me.lst = New System.Windows.Forms.ListView
        Me.clm_cn = New System.Windows.Forms.ColumnHeader
        Me.clm_ou = New System.Windows.Forms.ColumnHeader
        Me.pnl_main.SuspendLayout()
        Me.pnl_bottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.Location = New System.Drawing.Point(327, 5)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.TabIndex = 0
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(408, 5)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 1
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'lbl_header
        '
        Me.lbl_header.AutoSize = True
        Me.lbl_header.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_header.Location = New System.Drawing.Point(10, 10)
        Me.lbl_header.Margin = New System.Windows.Forms.Padding(10)
        Me.lbl_header.Name = "lbl_header"
        Me.lbl_header.Size = New System.Drawing.Size(470, 26)
        Me.lbl_header.TabIndex = 0
        Me.lbl_header.Text = "More than one object matched the name ""xxx"". Select one yyyobjectzzz from the li" & _
            "st, or reenter the name."
        '
        'pnl_main
        '
        Me.pnl_main.ColumnCount = 1
        Me.pnl_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.Controls.Add(Me.pnl_bottom, 0, 2)
        Me.pnl_main.Controls.Add(Me.lbl_header, 0, 0)
        Me.pnl_main.Controls.Add(Me.lst, 0, 1)
        Me.pnl_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.RowCount = 3
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.pnl_main.Size = New System.Drawing.Size(490, 240)
        Me.pnl_main.TabIndex = 0
        '
        'pnl_bottom
        '
        Me.pnl_bottom.Controls.Add(Me.btn_ok)
        Me.pnl_bottom.Controls.Add(Me.btn_cancel)
        Me.pnl_bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_bottom.Location = New System.Drawing.Point(0, 207)
        Me.pnl_bottom.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_bottom.Name = "pnl_bottom"
        Me.pnl_bottom.Size = New System.Drawing.Size(490, 33)
        Me.pnl_bottom.TabIndex = 2
        '
        'lst
        '
        Me.lst.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_cn, Me.clm_ou})
        Me.lst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst.FullRowSelect = True
        Me.lst.Location = New System.Drawing.Point(3, 49)
        Me.lst.Name = "lst"
        Me.lst.Size = New System.Drawing.Size(484, 155)
        Me.lst.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lst.TabIndex = 1
        Me.lst.UseCompatibleStateImageBehavior = False
        Me.lst.View = System.Windows.Forms.View.Details
        '
        'clm_cn
        '
        Me.clm_cn.Text = "Object"
        Me.clm_cn.Width = 139
        '
        'clm_ou
        '
        Me.clm_ou.Text = "Container"
        Me.clm_ou.Width = 310
        '
        'dlg_resolve_obj
        '
        Me.AcceptButton = Me.btn_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(490, 240)
        Me.Controls.Add(Me.pnl_main)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "dlg_resolve_obj"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Multiple objects found"
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_main.PerformLayout()
        Me.pnl_bottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_header As System.Windows.Forms.Label
    Friend WithEvents pnl_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_bottom As System.Windows.Forms.Panel
    Friend WithEvents lst As System.Windows.Forms.ListView
    Friend WithEvents clm_cn As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_ou As System.Windows.Forms.ColumnHeader
End Class
