' Shows a modal dialog about a problem with a server's SSL certificate and returns the user's
' choice as a DialogResult. The constructor fills the text box through check_cert_richtextbox,
' hides buttons according to infomode and showIgnoreAlways, and centres the dialog on the parent
' form. The cancel button returns OK, ignore returns Cancel and always-ignore returns Abort.
Imports System.Security
Imports System.Drawing.Configuration
Imports System.Security.Cryptography.X509Certificates

Public Class dlg_msgbox_cert

    Private cert As X509Certificate2
    Private cn As String
    ''' <summary>
    ''' Set by each button handler before closing, so the FormClosing handler leaves the button's
    ''' DialogResult alone.
    ''' </summary>
    Private closeIt As Boolean = False

    Public Sub New(ByVal positionParent As Form, ByVal certVar As X509Certificate2, ByVal cnVar As String, ByVal showIgnoreAlways As Boolean, ByVal infomode As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        cert = certVar
        cn = cnVar
        'txt is a richtextbox, but easier to handle
        check_cert_richtextbox(cert, cn, txt)

        ' In infomode both ignore buttons are hidden and the show-certificate button is moved into
        ' the freed space.
        If infomode Then
            Me.Text = "Server Certificate Problem"
            lbl.Text = "SSL connection is active, but there was a problem with the SSL certificate of the server detected:"
            btn_always_ignore.Visible = False
            btn_ignore.Visible = False
            btn_showcert.Location = New Point(251, 5)

        Else
            If showIgnoreAlways = False Then
                btn_always_ignore.Visible = False
                btn_showcert.Location = New Point(170, 5)

            End If
        End If
        ' Centres on the parent: with the parent at X=100 and width 800, and this dialog 400 wide,
        ' X = 100 + 400 - 200 = 300.
        Me.Location = New Point(CInt(positionParent.Location.X + (positionParent.Width / 2) - (Me.Width / 2)), CInt(positionParent.Location.Y + (positionParent.Height / 2) - (Me.Height / 2)))

    End Sub

    Private Sub dlg_msgbox_cert_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                online_help(Me, 106030000)
        End Select
    End Sub
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        closeIt = True
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_ignore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ignore.Click
        closeIt = True
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btn_always_ignore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_always_ignore.Click
        closeIt = True
        Me.DialogResult = DialogResult.Abort
        Me.Close()
    End Sub
    ''' <summary>
    ''' A close not started by a button, such as the title-bar close, still yields OK, the same as
    ''' the cancel button.
    ''' </summary>
    Private Sub dlg_msgbox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If closeIt = False Then
            Me.DialogResult = DialogResult.OK
        End If

    End Sub
    Private Sub btn_showcert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_showcert.Click
        ' Clearing TopMost lets other windows appear above this dialog.
        Me.TopMost = False
        display_Cert(cert, Me)

    End Sub


End Class
