' Shows progress while objects are deleted, centered on the parent lex window. It starts 48 pixels
' shorter with pgb_sub hidden. The form can only close once closeIt is set from outside, and
' closing returns focus to the parent.
Imports System.Windows.Forms

Public Class dlg_msgbox_delstatus
    Dim parentLEx As lex
    Public closeIt As Boolean = False
    Public normheight As Integer
    Public shortheight As Integer

    Sub New(ByVal parentLExVar As lex)
        ' This call is required by the designer.
        InitializeComponent()
        parentLEx = parentLExVar
        ' Add any initialization after the InitializeComponent() call.
        lbl_full.Text = "Deleting objects"
        pgb_sub.Visible = False
        ' normheight keeps the designer height, so a caller can restore the full size after the
        ' constructor shrinks the form.
        normheight = Me.Height
        shortheight = normheight - 48
        Me.Size = New System.Drawing.Size(Me.Width, shortheight)
        Me.Location = New Point(CInt(parentLEx.Location.X + parentLEx.Width / 2 - Me.Width / 2), CInt(parentLEx.Location.Y + parentLEx.Height / 2 - Me.Height / 2))

    End Sub
    Private Sub btn_abort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_abort.Click
        ' Only hides the form; it is not closed, so the closing guard is never involved.
        Me.Visible = False
    End Sub

    Private Sub dlg_msgbox_delstatus_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If closeIt = False Then
            ' Any close while closeIt is False, including the user's, is cancelled.
            e.Cancel = True
        End If
    End Sub

    Private Sub dlg_msgbox_delstatus_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        parentLEx.Focus()
    End Sub


End Class
