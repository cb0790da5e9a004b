''' <summary>
''' Asks whether to delete an object that has child objects and returns the choice as DialogResult:
''' Yes, Ignore for yes-to-all, No or Abort. Each button sets its result, marks closeIt and closes,
''' and FormClosing turns any other close into Abort. The constructor puts the DN in the message and
''' centers the dialog on the given form.
''' </summary>
Public Class dlg_msgbox_del
    ''' <summary>
    ''' Set only by the button handlers, so FormClosing can tell a button close from any other
    ''' close.
    ''' </summary>
    Dim closeIt As Boolean = False
    Sub New(ByVal objDN As String, ByVal positionParent As Form)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lbl.Text = "You are about to delete an object with child objects:" + Chr(13) + Chr(10) + objDN + Chr(13) + Chr(10) + Chr(13) + Chr(10) + "LEX cannot undo this step!" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + "Do you want to proceed and delete this object?"
        chk_warning.Checked = False
        ' Centers on the parent: a parent at X 100 and 800 wide, with a 400-wide dialog, gives X =
        ' 100 + 400 - 200 = 300; Y works the same way.
        Me.Location = New Point(CInt(positionParent.Location.X + positionParent.Width / 2 - Me.Width / 2), CInt(positionParent.Location.Y + positionParent.Height / 2 - Me.Height / 2))

    End Sub
    Private Sub dlg_msgbox_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        btn_yes.Select()
        Me.TopMost = True
        ' Raising TopMost and pumping messages brings the dialog to the front without leaving it
        ' above other windows.
        My.Application.DoEvents()
        Me.TopMost = False
    End Sub
    Private Sub btn_yes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_yes.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        closeIt = True
        Me.Close()
    End Sub
    Private Sub btn_yesall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_yesall.Click
        Me.DialogResult = Windows.Forms.DialogResult.Ignore
        closeIt = True
        Me.Close()
    End Sub
    Private Sub btn_no_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_no.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        closeIt = True
        Me.Close()
    End Sub
    Private Sub btn_abort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_abort.Click
        Me.DialogResult = Windows.Forms.DialogResult.Abort
        closeIt = True
        Me.Close()
    End Sub
    Private Sub dlg_msgbox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If closeIt = False Then
            ' Closing without a button, such as with Alt+F4, counts as Abort.
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        End If
    End Sub

End Class
