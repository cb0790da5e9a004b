''' <summary>
''' Shows a three-way choice over a parent form, and its copy, remove and cancel buttons close it
''' with DialogResult Yes, No and Cancel, which the caller reads. F1 opens help through online_help.
''' </summary>
Public Class dlg_msgbox_acl

    ''' <summary>
    ''' Centres on the parent: parent X 100, width 800 and dialog width 300 give X = 100 + 400 - 150
    ''' = 350.
    ''' </summary>
    Public Sub New(ByVal parentForm As Form)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Location = New Point(CInt(parentForm.Location.X + (parentForm.Width / 2) - (Me.Width / 2)), _
                                CInt(parentForm.Location.Y + (parentForm.Height / 2) - (Me.Height / 2)))

    End Sub

    ''' <summary>
    ''' Only F1 is handled; other keys do nothing.
    ''' </summary>
    Private Sub dlg_msgbox_acl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                online_help(Me, 107070210)
        End Select
    End Sub

    Private Sub btn_copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_copy.Click

        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()

    End Sub

    ''' <summary>
    ''' Remove answers No, so callers must not treat No as a plain refusal.
    ''' </summary>
    Private Sub btn_remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_remove.Click

        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()

    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
End Class
