''' <summary>
''' Modal choice dialog that reports the user's pick only through DialogResult, which the caller
''' reads after it closes: OK for merge, Retry for the other option, Cancel for cancel.
''' </summary>
Public Class dlg_msgbox_multiedit

    ''' <summary>
    ''' Centers the dialog over parentForm's bounds; the divisions yield Double values that VB
    ''' converts implicitly to Integer for Point.
    ''' </summary>
    Public Sub New(ByVal parentForm As Form)

        ' Dieser Aufruf ist für den Designer erforderlich.
        Call Me.InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        Me.Location = New Point(parentForm.Location.X + ((parentForm.Width / 2) - (Me.Width / 2)), parentForm.Location.Y + ((parentForm.Height / 2) - (Me.Height / 2)))

    End Sub

    Private Sub dlg_msgbox_multiedit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.F1
                ' Hilfe
                Call mod_helper.online_help(Me, 107050000)

        End Select

    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click

        ' Any state other than rdb_merge checked yields Retry.
        If Me.rdb_merge.Checked = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Retry
        End If
        Me.Close()

    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
