<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_msgbox
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_msgbox))
        Me.btn_left = New System.Windows.Forms.Button()
        Me.btn_right = New System.Windows.Forms.Button()
        Me.lbl = New System.Windows.Forms.Label()
        Me.chk_warning = New System.Windows.Forms.CheckBox()
        Me.txt = New System.Windows.Forms.TextBox()
        Me.pnl_main = New System.Windows.Forms.TableLayoutPanel()
        Me.pnl_top = New System.Windows.Forms.TableLayoutPanel()
        Me.pnl_bottom = New System.Windows.Forms.Panel()
        Me.btn_abort = New System.Windows.Forms.Button()
        Me.pic_1 = New System.Windows.Forms.PictureBox()
        Me.pnl_main.SuspendLayout()
        Me.pnl_top.SuspendLayout()
        Me.pnl_bottom.SuspendLayout()
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_left
        '
        Me.btn_left.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_left.Location = New System.Drawing.Point(319, 5)
        Me.btn_left.Name = "btn_left"
        Me.btn_left.Size = New System.Drawing.Size(75, 23)
        Me.btn_left.TabIndex = 0
        Me.btn_left.Text = "Yes"
        Me.btn_left.UseVisualStyleBackColor = True
        '
        'btn_right
        '
        Me.btn_right.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_right.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_right.Location = New System.Drawing.Point(400, 5)
        Me.btn_right.Name = "btn_right"
        Me.btn_right.Size = New System.Drawing.Size(75, 23)
        Me.btn_right.TabIndex = 1
        Me.btn_right.Text = "No"
        Me.btn_right.UseVisualStyleBackColor = True
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.Location = New System.Drawing.Point(3, 4)
        Me.lbl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(60, 13)
        Me.lbl.TabIndex = 2
        Me.lbl.Text = "Description"
        '
        'chk_warning
        '
        Me.chk_warning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chk_warning.AutoSize = True
        Me.chk_warning.Location = New System.Drawing.Point(5, 9)
        Me.chk_warning.Name = "chk_warning"
        Me.chk_warning.Size = New System.Drawing.Size(156, 17)
        Me.chk_warning.TabIndex = 3
        Me.chk_warning.Text = "Dont show this dialog again"
        Me.chk_warning.UseVisualStyleBackColor = True
        '
        'txt
        '
        Me.txt.BackColor = System.Drawing.SystemColors.Window
        Me.txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt.Location = New System.Drawing.Point(8, 53)
        Me.txt.Margin = New System.Windows.Forms.Padding(8)
        Me.txt.Multiline = True
        Me.txt.Name = "txt"
        Me.txt.ReadOnly = True
        Me.txt.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt.Size = New System.Drawing.Size(414, 75)
        Me.txt.TabIndex = 5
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
        Me.pnl_main.Size = New System.Drawing.Size(482, 167)
        Me.pnl_main.TabIndex = 6
        '
        'pnl_top
        '
        Me.pnl_top.ColumnCount = 1
        Me.pnl_top.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_top.Controls.Add(Me.txt, 0, 1)
        Me.pnl_top.Controls.Add(Me.lbl, 0, 0)
        Me.pnl_top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_top.Location = New System.Drawing.Point(52, 0)
        Me.pnl_top.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_top.Name = "pnl_top"
        Me.pnl_top.RowCount = 2
        Me.pnl_top.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.pnl_top.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 66.66666!))
        Me.pnl_top.Size = New System.Drawing.Size(430, 136)
        Me.pnl_top.TabIndex = 7
        '
        'pnl_bottom
        '
        Me.pnl_main.SetColumnSpan(Me.pnl_bottom, 2)
        Me.pnl_bottom.Controls.Add(Me.btn_abort)
        Me.pnl_bottom.Controls.Add(Me.btn_right)
        Me.pnl_bottom.Controls.Add(Me.btn_left)
        Me.pnl_bottom.Controls.Add(Me.chk_warning)
        Me.pnl_bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_bottom.Location = New System.Drawing.Point(0, 136)
        Me.pnl_bottom.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_bottom.Name = "pnl_bottom"
        Me.pnl_bottom.Size = New System.Drawing.Size(482, 31)
        Me.pnl_bottom.TabIndex = 7
        '
        'btn_abort
        '
        Me.btn_abort.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_abort.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_abort.Location = New System.Drawing.Point(238, 5)
        Me.btn_abort.Name = "btn_abort"
        Me.btn_abort.Size = New System.Drawing.Size(75, 23)
        Me.btn_abort.TabIndex = 4
        Me.btn_abort.Text = "Abort"
        Me.btn_abort.UseVisualStyleBackColor = True
        '
        'pic_1
        '
        Me.pic_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pic_1.Image = My.Resources.Resources.Win_Attention
        Me.pic_1.Location = New System.Drawing.Point(3, 3)
        Me.pic_1.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.pic_1.Name = "pic_1"
        Me.pic_1.Size = New System.Drawing.Size(49, 49)
        Me.pic_1.TabIndex = 4
        Me.pic_1.TabStop = False
        '
        'dlg_msgbox
        '
        Me.AcceptButton = Me.btn_left
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 167)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnl_main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlg_msgbox"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Header"
        Me.TopMost = True
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_top.ResumeLayout(False)
        Me.pnl_top.PerformLayout()
        Me.pnl_bottom.ResumeLayout(False)
        Me.pnl_bottom.PerformLayout()
        CType(Me.pic_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_left As System.Windows.Forms.Button
    Friend WithEvents btn_right As System.Windows.Forms.Button
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents chk_warning As System.Windows.Forms.CheckBox
    Friend WithEvents pic_1 As System.Windows.Forms.PictureBox
    Friend WithEvents txt As System.Windows.Forms.TextBox
    Friend WithEvents pnl_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_bottom As System.Windows.Forms.Panel
    Friend WithEvents pnl_top As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_abort As System.Windows.Forms.Button
End Class
