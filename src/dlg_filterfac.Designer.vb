<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlg_filterfac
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
        Me.components = New System.ComponentModel.Container
        Me.lbl_filter = New System.Windows.Forms.Label
        Me.txt_filter = New System.Windows.Forms.TextBox
        Me.btn_construct = New System.Windows.Forms.Button
        Me.btn_edit = New System.Windows.Forms.Button
        Me.btn_empty = New System.Windows.Forms.Button
        Me.btn_save = New System.Windows.Forms.Button
        Me.btn_load = New System.Windows.Forms.Button
        Me.btn_load_list = New System.Windows.Forms.Button
        Me.btn_search = New System.Windows.Forms.Button
        Me.btn_ok = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lbl_filter
        '
        Me.lbl_filter.AutoSize = True
        Me.lbl_filter.Location = New System.Drawing.Point(12, 9)
        Me.lbl_filter.Name = "lbl_filter"
        Me.lbl_filter.Size = New System.Drawing.Size(61, 13)
        Me.lbl_filter.TabIndex = 0
        Me.lbl_filter.Text = "LDAP filter:"
        '
        'txt_filter
        '
        Me.txt_filter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_filter.Location = New System.Drawing.Point(12, 27)
        Me.txt_filter.Multiline = True
        Me.txt_filter.Name = "txt_filter"
        Me.txt_filter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_filter.Size = New System.Drawing.Size(431, 120)
        Me.txt_filter.TabIndex = 1
        '
        'btn_construct
        '
        Me.btn_construct.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_construct.Location = New System.Drawing.Point(12, 153)
        Me.btn_construct.Name = "btn_construct"
        Me.btn_construct.Size = New System.Drawing.Size(67, 23)
        Me.btn_construct.TabIndex = 2
        Me.btn_construct.Text = "Construct"
        Me.tt.SetToolTip(Me.btn_construct, "Edit the filter as a tree of AND, OR and NOT")
        '
        'btn_edit
        '
        Me.btn_edit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_edit.Location = New System.Drawing.Point(85, 153)
        Me.btn_edit.Name = "btn_edit"
        Me.btn_edit.Size = New System.Drawing.Size(67, 23)
        Me.btn_edit.TabIndex = 3
        Me.btn_edit.Text = "Edit"
        Me.tt.SetToolTip(Me.btn_edit, "Edit a filter of a single attribute")
        '
        'btn_empty
        '
        Me.btn_empty.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_empty.Location = New System.Drawing.Point(158, 153)
        Me.btn_empty.Name = "btn_empty"
        Me.btn_empty.Size = New System.Drawing.Size(75, 23)
        Me.btn_empty.TabIndex = 4
        Me.btn_empty.Text = "Empty Filter"
        '
        'btn_save
        '
        Me.btn_save.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_save.Location = New System.Drawing.Point(239, 153)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(67, 23)
        Me.btn_save.TabIndex = 5
        Me.btn_save.Text = "Save"
        '
        'btn_load
        '
        Me.btn_load.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_load.Location = New System.Drawing.Point(312, 153)
        Me.btn_load.Name = "btn_load"
        Me.btn_load.Size = New System.Drawing.Size(60, 23)
        Me.btn_load.TabIndex = 6
        Me.btn_load.Text = "Load"
        '
        'btn_load_list
        '
        Me.btn_load_list.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_load_list.Image = My.Resources.Resources.Arrow_Down_System
        Me.btn_load_list.Location = New System.Drawing.Point(372, 153)
        Me.btn_load_list.Name = "btn_load_list"
        Me.btn_load_list.Size = New System.Drawing.Size(24, 23)
        Me.btn_load_list.TabIndex = 7
        Me.tt.SetToolTip(Me.btn_load_list, "Saved LDAP filters")
        '
        'btn_search
        '
        Me.btn_search.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_search.Location = New System.Drawing.Point(12, 200)
        Me.btn_search.Name = "btn_search"
        Me.btn_search.Size = New System.Drawing.Size(100, 23)
        Me.btn_search.TabIndex = 8
        Me.btn_search.Text = "&Global Search"
        Me.tt.SetToolTip(Me.btn_search, "Search the whole directory with this filter")
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.Location = New System.Drawing.Point(287, 200)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_ok.TabIndex = 9
        Me.btn_ok.Text = "OK"
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(368, 200)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 10
        Me.btn_cancel.Text = "Cancel"
        '
        'dlg_filterfac
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(455, 235)
        Me.Controls.Add(Me.lbl_filter)
        Me.Controls.Add(Me.txt_filter)
        Me.Controls.Add(Me.btn_construct)
        Me.Controls.Add(Me.btn_edit)
        Me.Controls.Add(Me.btn_empty)
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.btn_load)
        Me.Controls.Add(Me.btn_load_list)
        Me.Controls.Add(Me.btn_search)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.btn_cancel)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(420, 220)
        Me.Name = "dlg_filterfac"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "LDAP Filter Factory"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_filter As System.Windows.Forms.Label
    Friend WithEvents txt_filter As System.Windows.Forms.TextBox
    Friend WithEvents btn_construct As System.Windows.Forms.Button
    Friend WithEvents btn_edit As System.Windows.Forms.Button
    Friend WithEvents btn_empty As System.Windows.Forms.Button
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents btn_load As System.Windows.Forms.Button
    Friend WithEvents btn_load_list As System.Windows.Forms.Button
    Friend WithEvents btn_search As System.Windows.Forms.Button
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents tt As System.Windows.Forms.ToolTip
End Class
