Public Class dlg_msgbox_att_filter

    ' A new behaviour for the LEX message box was desired, when adding further attributes to the attribute
    ' display filter, which was not implemented in the .NET design of message boxes.
    Private positionParent As Form

    Public Sub New(ByVal positionParentVar As Form, ByVal list As Hashtable)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        positionParent = positionParentVar

        Me.Location = New Point(CInt(positionParent.Location.X + (positionParent.Width / 2) - (Me.Width / 2)), _
                                CInt(positionParent.Location.Y + (positionParent.Height / 2) - (Me.Height / 2)))

        Dim k As String

        ' Keys must be Strings or the cast throws; values are ignored, and Hashtable gives no
        ' fixed order.
        For Each k In list.Keys
            lst.Items.Add(k)
        Next

    End Sub

    Private Sub dlg_msgbox_att_filter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1

                ' The help topic depends on which form opened the dialog.
                If TypeOf (positionParent) Is lex Then
                    online_help(Me, 101020304)
                Else
                    online_help(Me, 101020704)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' OK means merge and Retry means replace; this overrides the No set on the button in the
    ''' designer.
    ''' </summary>
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click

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
