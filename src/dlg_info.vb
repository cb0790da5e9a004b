' Shows a read-only summary of the parent lex window's current LDAP connection: server, port,
' directory type and version, base, filter, user, authentication type, profile and SSL state. The
' Load handler reads everything from parentLex, disables that window and registers this dialog as
' its child. Shown then installs a custom word-break callback on the three long text boxes, and
' FormClosing undoes the parent changes. Double-clicking the SSL picture opens either the
' certificate or a certificate error dialog. Text comparison mode makes the "SSL" tag checks and
' empty-string tests case-insensitive.
Option Compare Text
Option Explicit On

Imports System.DirectoryServices.Protocols

Public Class dlg_info
    Private parentLex As lex
    ''' <summary>
    ''' Held in a field so the delegate stays referenced for the dialog's lifetime while the native
    ''' text boxes call it.
    ''' </summary>
    Private wordBreak_CallBack As mod_helper.delegate_wordbreak_callback = AddressOf mod_helper.editDN_wordbreaker

    Public Sub New(ByVal parent As lex)
        InitializeComponent()
        ' The parent must not be Nothing, because every handler below dereferences it.
        parentLex = parent
    End Sub

    Private Sub dlg_info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim userString As String
        ' Centres the dialog over the parent. For example, parent X=100 and width 800 with dialog
        ' width 400 gives 100 + 400 - 200 = 300.
        Me.Location = New Point(parentLex.Location.X + parentLex.Width / 2 - Me.Width / 2, parentLex.Location.Y + parentLex.Height / 2 - Me.Height / 2)
        ' Disabling the parent and setting childDlg is reversed in FormClosing, so the two
        ' handlers must stay paired.
        parentLex.Enabled = False
        parentLex.childDlg = Me

        userString = parentLex.ldapConInfo.ldapUser
        ' Later assignments win: current credentials override Anonymous, which overrides the
        ' stored user name.
        If parentLex.ldapConInfo.ldapAuthType = lexc.C_AuthTypeValue("Anonymous") Then userString = "Anonymous"
        If parentLex.ldapConInfo.ldapUseCurrentCreds Then userString = Environ("USERDOMAIN") & "\" & Environ("USERNAME")

        'Server/Port
        txt_server.Text = parentLex.ldapConInfo.ldapServer
        ' IIf evaluates both branches and returns Object; when UDP is set, the text "UDP" replaces
        ' the port number.
        txt_port.Text = IIf(parentLex.ldapConInfo.ldapUDP, "UDP", parentLex.ldapConInfo.ldapPort)

        'Type of server
        Select Case parentLex.dirType
            Case 1
                Me.lbl_server_info.Text = "This LEX is connected to OpenLDAP server"
                Me.pic_dir_type.Image = My.Resources.Resources.Dir_OpenLDAP
            Case 2
                Me.lbl_server_info.Text = "This LEX is connected to Active Directory server"
                Me.pic_dir_type.Image = My.Resources.Resources.Dir_Windows
            Case 3
                Me.lbl_server_info.Text = "This LEX is connected to Novell eDirectory server"
                Me.pic_dir_type.Image = My.Resources.Resources.Dir_EDirectory
            Case 4
                Me.lbl_server_info.Text = "This LEX is connected to Exchange 5.5 server"
                Me.pic_dir_type.Image = My.Resources.Resources.Dir_E55
            Case 5
                Me.lbl_server_info.Text = "This LEX is connected to Siemens DirX server"
                Me.pic_dir_type.Image = My.Resources.Resources.Dir_DirX
            Case 6
                Me.lbl_server_info.Text = "This LEX is connected to SUN iPlanet server"
                Me.pic_dir_type.Image = My.Resources.Resources.Dir_iPlanet
            Case 7
                Me.lbl_server_info.Text = "This LEX is connected to generic LDAP server"
                Me.pic_dir_type.Image = My.Resources.Resources.Dir_Generic
            ' An unrecognised type only changes the picture, and the label keeps its designer
            ' text.
            Case Else
                Me.pic_dir_type.Image = My.Resources.Resources.Dir_Unknown
        End Select

        'Server Version
        If parentLex.dirVersion.Length = 0 Then
            ' With no version known, the caption label is blanked as well as the value.
            lbl_server.Text = ""
            lbl_version.Text = ""
        Else
            lbl_version.Text = parentLex.dirVersion
        End If

        'LDAP filter
        txt_base.Text = parentLex.ldapConInfo.ldapBase
        txt_filter.Text = IIf(parentLex.ldapFilterPure = "", "No Filter", parentLex.ldapFilterPure)

        'User
        txt_user.Text = userString

        'Auth Type
        txt_authtype.Text = lexc.C_AuthTypeString(CInt(parentLex.ldapConInfo.ldapAuthType))

        'Profile
        txt_profile.Text = IIf((parentLex.currentProf = ""), "No Profile", parentLex.currentProf)

        'SSL
        If parentLex.ldapConInfo.ldapSSL Then
            grp.Visible = True
            ' The parent's SSL picture tag holds "SSL" only for a valid certificate; any other tag
            ' is treated as invalid.
            If parentLex.pic_ssl.Tag = "SSL" Then
                'SSL connection / valid cert
                pic_ssl.Image = My.Resources.Resources.SSL
                tt_ssl.SetToolTip(pic_ssl, "Secured SSL connection / Valid Cert." & vbNewLine & "Double click to display the cert.")
                lbl_ssl2.Text = "Server certificate is valid"
            Else
                'SSL connection / invalid cert
                pic_ssl.Image = My.Resources.Resources.SSLFail
                tt_ssl.SetToolTip(pic_ssl, "Secured SSL connection , but invalid Cert!" & vbNewLine & "Double click to get more info.")
                lbl_ssl2.Text = "Server certificate is invalid"
            End If
        Else
            'No SSL connection
            grp.Visible = False
            tt_ssl.SetToolTip(pic_ssl, "")
        End If


    End Sub

    Private Sub dlg_info_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'Enable word break / wrap
        SendMessage(txt_base.Handle, 209, 0, IntPtr.Zero)
        SendMessage(txt_base.Handle, 208, 0, wordBreak_CallBack)
        ' Assigning the text to itself makes the box lay it out again with the new word-break
        ' callback in place.
        txt_base.Text = txt_base.Text
        SendMessage(txt_filter.Handle, 209, 0, IntPtr.Zero)
        SendMessage(txt_filter.Handle, 208, 0, wordBreak_CallBack)
        txt_filter.Text = txt_filter.Text
        SendMessage(txt_user.Handle, 209, 0, IntPtr.Zero)
        SendMessage(txt_user.Handle, 208, 0, wordBreak_CallBack)
        txt_user.Text = txt_user.Text
    End Sub

    Private Sub dlg_info_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Making the parent briefly topmost brings it to the front when focus returns, before
        ' normal stacking is restored.
        parentLex.TopMost = True
        parentLex.Enabled = True
        parentLex.childDlg = Nothing
        parentLex.Focus()
        parentLex.TopMost = False
    End Sub

    Private Sub dlg_info_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                ' F1 opens the help topic for this dialog.
                online_help(Me, 103010500)
        End Select
    End Sub

    Private Sub txt_container_Key(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_filter.KeyDown, txt_base.KeyDown, txt_user.KeyDown
        Select Case e.KeyCode
            Case Keys.A
                ' Equality means only Ctrl alone qualifies, so Ctrl+Shift+A does not select all.
                ' SelectAll is late-bound on sender.
                If Control.ModifierKeys = Keys.Control Then
                    sender.SelectAll()
                End If
        End Select
    End Sub

    Private Sub pic_ssl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_ssl.DoubleClick
        ' Does nothing when no certificate was captured. A valid certificate is displayed
        ' directly; otherwise the error dialog is shown with the server name.
        If Not IsNothing(parentLex.ldapCert) Then
            If parentLex.pic_ssl.Tag = "SSL" Then
                'SSL connection / valid cert
                mod_ssl.display_Cert(parentLex.ldapCert, Me)
            Else
                'SSL connection / invalid cert
                Dim ssl_err_win As New dlg_msgbox_cert(Me, parentLex.ldapCert, parentLex.ldapConInfo.ldapServer, False, True)
                ssl_err_win.ShowDialog()
            End If
        End If
    End Sub

End Class
