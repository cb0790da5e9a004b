Option Compare Text

Public Class dlg_pass

    'Parent control that called this dialog
    'Is not accessible by designer, because Friend scope is same as Form scope, so it
    ' can't access its controls.
    Private parentControl As Control
    'THis user password is defined in the dialog.
    ' It may be read by the consumer, after exit.
    Public pass As String = ""

    Public Sub New(ByVal parent As Control, ByVal okOnly As Boolean, _
                    ByVal logonName As String) ' used for displaying logon user name in title

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Registtration of parent dialog/ main app
        'Will be used for returning the focus if canceled, and on
        ' OK click. Beside, the root app form is vital to perform
        ' acions like logging in our connecting via ldap.
        parentControl = parent


        ' for logon screen only
        If okOnly Then
            ' Moves OK into the hidden cancel button's slot at the right edge.
            btn_ok.Location = New Point(256, 39)
            btn_cancel.Visible = False
        End If

        ' Nothing also equals "" here, so the default title is kept.
        If logonName <> "" Then
            Me.Text = "Set password for: " & logonName
        End If

    End Sub
    Private Sub dlg_pass_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Set dialog to the center of the parent control
        Me.Location = New Point( _
                        parentControl.Location.X + parentControl.Width / 2 - Me.Width / 2, _
                        parentControl.Location.Y + parentControl.Height / 2 - Me.Height / 2)
        'Bind reference to this object to owner control
        If TypeOf parentControl Is lex Then
            ' The back reference lets the owner reach this dialog while it is open; parents of
            ' other types get none.
            CType(parentControl, lex).childDlg = Me
        ElseIf TypeOf parentControl Is dlg_connect Then
            CType(parentControl, dlg_connect).childDlg = Me
        End If

        'Disable currently active dialog in LEx
        parentControl.Enabled = False
    End Sub

    ' Exit with OK
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        ' pass is only set on OK, so after cancel it stays "".
        pass = txt_pass.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ' Exit with cancel
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close path, including Escape and the title-bar close box, so the parent is
    ''' always re-enabled and its back reference cleared.
    ''' </summary>
    Private Sub dlg_pass_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If TypeOf parentControl Is lex Then
            CType(parentControl, lex).childDlg = Nothing
        ElseIf TypeOf parentControl Is dlg_connect Then
            CType(parentControl, dlg_connect).childDlg = Nothing
        End If
        parentControl.Enabled = True
        parentControl.Focus()
    End Sub
End Class
