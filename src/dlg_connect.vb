Option Compare Text

Imports System.DirectoryServices.Protocols

''' <summary>
''' Connect dialog. Lists the saved connection profiles (LEXProfile-name.ini under G_storePath),
''' shows the fields of the selected one and connects its lex with what the fields say. It is
''' shown modeless and keeps its lex disabled while open.
''' </summary>
Public Class dlg_connect

    Private parentLex As lex
    Public childDlg As Form

    ' Name of the selected profile, "" for a new connection.
    Public currentProf As String = ""

    ' Profile values without a control of their own. dlg_profile_save reads them.
    Public ldapPass As String = ""
    Public realtiveFilter As String = ""
    Public clmsListSet As String = ""
    Public attrListSet As String = ""
    Public attrFilterMode As Integer = 0

    Private Const C_newConnection As String = "New connection"

    Public Sub New(ByVal parentLexVar As lex)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        parentLex = parentLexVar
        Me.Icon = parentLex.Icon

        ' The image index of a profile is its stored directory type, which is also the index of
        ' the tree root's icon in lex.img_lst.
        prof.SmallImageList = parentLex.img_lst

        ' The auth type names are the keys of C_AuthTypeValue.
        If Not IsNothing(lexc.C_AuthTypeValue) Then
            For Each authName As String In lexc.C_AuthTypeValue.Keys
                cmb_authtype.Items.Add(authName)
            Next
        End If

        list_profiles()
    End Sub

#Region "lifecycle"

    Private Sub dlg_connect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(parentLex.Location.X + parentLex.Width / 2 - Me.Width / 2, parentLex.Location.Y + parentLex.Height / 2 - Me.Height / 2)

        parentLex.Enabled = False
        parentLex.childDlg = Me

        ' Reopened after a failed connect, the dialog shows the profile or the values just tried.
        ' A window without any connection starts with the last used profile.
        Dim startProf As String = parentLex.currentProf
        If startProf = "" AndAlso IsNothing(parentLex.ldapConInfo) Then startProf = lexv.G_autoLogonProfile
        If Not select_profile(startProf) Then
            select_profile(C_newConnection)
            If Not IsNothing(parentLex.ldapConInfo) Then
                With parentLex.ldapConInfo
                    set_authtype(.ldapAuthType)
                    txt_server.Text = .ldapServer
                    chk_ssl.Checked = .ldapSSL
                    cmb_port.Text = .ldapPort
                    chk_udp.Checked = .ldapUDP
                    chk_ignorecerterrors.Checked = CBool(.ldapIgnoreServerCertErrors)
                    txt_pagesize.Text = CStr(.ldapPageSize)
                    txt_user.Text = .ldapUser
                    chk_current_creds.Checked = .ldapUseCurrentCreds
                    txt_base.Text = .ldapBase
                End With
                txt_filter.Text = parentLex.ldapFilterPure
                chk_linked.Checked = parentLex.ldapLinkedAttrHandling
            End If
        End If
    End Sub

    Private Sub dlg_connect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        parentLex.TopMost = True
        parentLex.Enabled = True
        parentLex.childDlg = Nothing
        parentLex.Focus()
        parentLex.TopMost = False
    End Sub

    Private Sub dlg_connect_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' a modeless child (profile save) keeps this dialog disabled: raise the child instead
        If Not Me.Enabled AndAlso Not IsNothing(childDlg) Then
            childDlg.TopMost = True
            childDlg.TopMost = False
            childDlg.Focus()
        End If
    End Sub

    Private Sub dlg_connect_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then Call online_help(Me, lexc.C_help_ldap_connections_dialog)
    End Sub

    Private Sub btn_help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_help.Click
        Call online_help(Me, lexc.C_help_ldap_connections_dialog)
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

#End Region

#Region "profiles"

    ''' <summary>
    ''' Fills prof with "New connection" and the saved profiles, sorted by name.
    ''' </summary>
    Public Sub list_profiles()
        Dim names As New List(Of String)
        Dim profLines() As String
        Dim imgIdx As Integer

        prof.BeginUpdate()
        prof.Items.Clear()
        prof.Items.Add(C_newConnection, 0)
        Try
            For Each filePath As String In IO.Directory.GetFiles(lexv.G_storePath, "LEXProfile-*.ini")
                names.Add(IO.Path.GetFileNameWithoutExtension(filePath).Substring("LEXProfile-".Length))
            Next
        Catch
            ' no store folder yet, so no profiles
        End Try
        names.Sort(StringComparer.OrdinalIgnoreCase)
        For Each profName As String In names
            profLines = read_profile(profName, True)
            imgIdx = If(IsNothing(profLines), 0, CInt(Val(profLines(13))))
            prof.Items.Add(profName, imgIdx)
        Next
        prof.EndUpdate()
    End Sub

    ''' <summary>
    ''' Selects the list entry named profName, which fills the fields. False if there is none.
    ''' </summary>
    Private Function select_profile(ByVal profName As String) As Boolean
        For Each itmVar As ListViewItem In prof.Items
            If itmVar.Text = profName Then
                itmVar.Focused = True
                itmVar.Selected = True
                itmVar.EnsureVisible()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Reads a profile into the 18 lines of the v4 layout (dlg_profile_save.create_profile). Older
    ''' versions are mapped the way lex.load_silent_profile rewrites them. Returns Nothing when the
    ''' profile cannot be read, after a message unless quiet.
    ''' </summary>
    Private Function read_profile(ByVal profileName As String, ByVal quiet As Boolean) As String()
        Dim profLines() As String
        Dim oldLength As Integer

        Try
            profLines = Split(mod_helper.read_prof_data(lexv.G_storePath & "LEXProfile-" & profileName & ".ini").Trim.TrimEnd(CChar(vbCr)).TrimEnd.TrimEnd(CChar(vbLf)), vbCrLf)

            Select Case profLines(0)
                Case "LEX v1.0 connect profile "
                    profLines = New String() {profLines(0), profLines(2), profLines(3), "0", IIf(profLines(5) = "1", CStr(lexc.C_AuthTypeValue("Anonymous")), "9999"), profLines(4), "0", profLines(11), profLines(6), profLines(1), profLines(7), profLines(8), profLines(9), profLines(10), "", "", "0", IIf(linked_attribute_handling_default(CInt(profLines(10))), "1", "0")}
                Case "LEX LDAP connection profile [v2]", "LEX LDAP connection profile [v3]"
                    ' v2 and v3 share lines 1 to 13 with v4, v3 also 14 to 16
                    oldLength = profLines.Length
                    ReDim Preserve profLines(17)
                    If oldLength < 17 Then
                        profLines(14) = ""
                        profLines(15) = ""
                        profLines(16) = "0"
                    End If
                    profLines(17) = IIf(linked_attribute_handling_default(CInt(profLines(13))), "1", "0")
                Case "LEX LDAP connection profile [v4]"
                Case Else
                    Throw New Exception("The profile had an unknown version.")
            End Select

            If profLines.Length <> 18 OrElse Array.IndexOf(profLines, Nothing) >= 0 Then Throw New Exception("The profile did contain wrong number data items.")
            Return profLines

        Catch ex As Exception
            If Not quiet Then
                Call New dlg_msgbox("Profile Load Error", "Profile " & profileName & " could not be read.", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 325, 160, 45).ShowDialog()
            End If
            Return Nothing
        End Try
    End Function

    Private Sub prof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles prof.SelectedIndexChanged
        Dim profLines() As String

        If prof.SelectedItems.Count <> 1 Then Exit Sub

        If prof.SelectedItems(0).Text = C_newConnection Then
            currentProf = ""
            btn_delete_prof.Enabled = False
            profLines = New String() {"", "", "389", "0", "9999", "0", "0", "0", "", "0", "", "", "", "0", "", "", "0", "0"}
        Else
            currentProf = prof.SelectedItems(0).Text
            btn_delete_prof.Enabled = True
            profLines = read_profile(currentProf, False)
            If IsNothing(profLines) Then Exit Sub
        End If

        ' v4 layout: 1 server, 2 port, 3 udp, 4 auth type, 5 ssl, 6 ignore cert errors, 7 page size,
        ' 8 user, 9 password flag, 10 password, 11 base, 12 filter, 13 directory type,
        ' 14 column set, 15 attribute set, 16 attribute filter mode, 17 linked attributes
        set_authtype(profLines(4))
        txt_server.Text = profLines(1)
        chk_ssl.Checked = profLines(5) = "1"
        cmb_port.Text = profLines(2)
        chk_udp.Checked = profLines(3) = "1"
        chk_ignorecerterrors.Checked = profLines(6) = "1"
        txt_pagesize.Text = IIf(profLines(7) <> "", profLines(7), "0")
        txt_user.Text = profLines(8)
        ' no user and not anonymous means the current credentials, as in load_silent_profile
        chk_current_creds.Checked = currentProf <> "" AndAlso profLines(8) = "" AndAlso Not is_anonymous()
        ldapPass = IIf(profLines(9) = "1", profLines(10), "")
        txt_base.Text = profLines(11)
        txt_filter.Text = profLines(12)
        clmsListSet = profLines(14)
        attrListSet = profLines(15)
        attrFilterMode = CInt(Val(profLines(16)))
        chk_linked.Checked = profLines(17) = "1"
    End Sub

    Private Sub prof_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles prof.DoubleClick
        If prof.SelectedItems.Count = 1 Then btn_connect_Click(Nothing, Nothing)
    End Sub

    Private Sub btn_save_prof_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save_prof.Click
        check_numbers()
        ' a password asked here can be stored with the profile; cancel saves without one
        ask_pass()
        Dim dlgSave As New dlg_profile_save(parentLex, Me, currentProf, False)
        dlgSave.Visible = True
    End Sub

    Private Sub btn_delete_prof_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete_prof.Click
        If currentProf = "" Then Exit Sub

        Dim messageBox As New dlg_msgbox("LEX Profile Deletion", "Delete the connection profile " & currentProf & "?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, False, False, Me, 350, 120, 45)
        If messageBox.ShowDialog() <> DialogResult.Yes Then Exit Sub

        Try
            My.Computer.FileSystem.DeleteFile(lexv.G_storePath & "LEXProfile-" & currentProf & ".ini")
        Catch ex As Exception
            Call New dlg_msgbox("Profile Deletion", "Could not delete connection profile " & currentProf & vbNewLine & vbNewLine & "Error message was:", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 325, 175, 45).ShowDialog()
            Exit Sub
        End Try

        If parentLex.currentProf = currentProf Then parentLex.currentProf = ""
        list_profiles()
        select_profile(C_newConnection)
    End Sub

#End Region

#Region "fields"

    Private Function is_anonymous() As Boolean
        Return rdb_selectauth.Checked AndAlso cmb_authtype.Text = "Anonymous"
    End Function

    ''' <summary>
    ''' 9999 (or nothing) is the automatic auth type, any other value is shown by its name.
    ''' </summary>
    Private Sub set_authtype(ByVal authType As Object)
        If cmb_authtype.Items.Count > 0 Then cmb_authtype.SelectedIndex = Math.Max(0, cmb_authtype.Items.IndexOf("Basic"))
        If Not IsNumeric(authType) OrElse CInt(authType) = lexc.C_AuthTypeAutoDiscovery Then
            rdb_autoauth.Checked = True
        Else
            rdb_selectauth.Checked = True
            If Not IsNothing(lexc.C_AuthTypeString) AndAlso lexc.C_AuthTypeString.ContainsKey(CInt(authType)) Then
                cmb_authtype.Text = lexc.C_AuthTypeString(CInt(authType))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Anonymous binds take no user; the current credentials take no user and no password.
    ''' </summary>
    Private Sub switch_auth_controls(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdb_autoauth.CheckedChanged, rdb_selectauth.CheckedChanged, cmb_authtype.SelectedIndexChanged, chk_current_creds.CheckedChanged
        cmb_authtype.Enabled = rdb_selectauth.Checked
        chk_current_creds.Enabled = Not is_anonymous()
        txt_user.Enabled = Not is_anonymous() AndAlso Not chk_current_creds.Checked
        btn_pass.Enabled = txt_user.Enabled
    End Sub

    Private Sub txt_user_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_user.TextChanged
        ' a password belongs to its user
        ldapPass = ""
    End Sub

    Private Sub txt_filter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_filter.TextChanged
        realtiveFilter = txt_filter.Text
    End Sub

    Private Sub chk_ssl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_ssl.CheckedChanged
        ' the standard ports follow SSL, as on the command line
        If chk_ssl.Checked AndAlso cmb_port.Text = "389" Then cmb_port.Text = "636"
        If Not chk_ssl.Checked AndAlso cmb_port.Text = "636" Then cmb_port.Text = "389"
    End Sub

    Private Sub txt_int_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_pagesize.KeyPress, cmb_port.KeyPress
        If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Port and page size are read with CInt: an empty or pasted non-numeric text gets the default.
    ''' </summary>
    Private Sub check_numbers()
        If Not IsNumeric(cmb_port.Text) Then cmb_port.Text = IIf(chk_ssl.Checked, "636", "389")
        If Not IsNumeric(txt_pagesize.Text) Then txt_pagesize.Text = "0"
    End Sub

    ''' <summary>
    ''' Asks for the password of a named user when none is held. False if that was cancelled.
    ''' </summary>
    Private Function ask_pass() As Boolean
        If ldapPass <> "" OrElse txt_user.Text = "" OrElse is_anonymous() OrElse chk_current_creds.Checked Then Return True

        Dim dlgPW As New dlg_pass(Me, False, txt_user.Text)
        If dlgPW.ShowDialog() = DialogResult.OK Then
            ldapPass = dlgPW.pass
            Return True
        End If
        Return False
    End Function

    Private Sub btn_pass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pass.Click
        Dim dlgPW As New dlg_pass(Me, False, txt_user.Text)
        If dlgPW.ShowDialog() = DialogResult.OK Then ldapPass = dlgPW.pass
    End Sub

    Private Sub btn_filter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_filter.Click
        show_ldap_filter_pulldown(btn_filter, Me)
    End Sub

    ''' <summary>
    ''' Click handler of the saved-filter menu items (build_ldap_filter_submenu); sender.Tag holds
    ''' the filter file path, and the file's first line is the relative filter.
    ''' </summary>
    Public Sub ctx_loadfilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim filterFile As IO.StreamReader = Nothing

        Try
            filterFile = My.Computer.FileSystem.OpenTextFileReader(sender.Tag)
            txt_filter.Text = If(filterFile.EndOfStream, "", filterFile.ReadLine.Trim)
            filterFile.Close()
        Catch ex As Exception
            Try
                filterFile.Close()
            Catch
            End Try
            Call New dlg_msgbox("LDAP Filter Error", "Could not read from filter file" & vbNewLine & vbNewLine & "Error message was:", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 325, 175, 45).ShowDialog()
        End Try
    End Sub

    Private Sub btn_detect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_detect.Click
        Dim dlgDetect As New dlg_connect_detect(Me, txt_server.Text)

        childDlg = dlgDetect
        Select Case dlgDetect.ShowDialog()
            Case DialogResult.OK
                If dlgDetect.selectedServer <> "" Then
                    txt_server.Text = dlgDetect.selectedServer
                    ' AD entries bring their domain as base and tell whether the logon credentials fit
                    If dlgDetect.adFound AndAlso dlgDetect.selectedDomainBase <> "" AndAlso dlgDetect.selectedDomainBase <> "DC=" Then txt_base.Text = dlgDetect.selectedDomainBase
                    chk_current_creds.Checked = dlgDetect.selectedWasCurrentCreds
                End If
            Case DialogResult.Abort
                ' the detection closes itself with Abort when it found neither AD nor eDirectory servers
                If Not dlgDetect.adFound AndAlso Not dlgDetect.edirFound Then
                    Call New dlg_msgbox("LDAP Server Detection", "No Active Directory or eDirectory servers were found.", "", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, False, False, Me, 325, 110, 60).ShowDialog()
                End If
        End Select
        childDlg = Nothing
    End Sub

#End Region

#Region "connect"

    ''' <summary>
    ''' Fills lex's connection info from the fields, as lex.create_cli_connection does from the
    ''' command line, and connects through lex.explore. A selected profile is first loaded by
    ''' lex.load_silent_profile for its column set, attribute filter and directory type. The dialog
    ''' closes before connecting; a failed connect reopens it through lex.connect.
    ''' </summary>
    Private Sub btn_connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_connect.Click
        Dim anonymous As Boolean = is_anonymous()
        Dim currentCreds As Boolean = chk_current_creds.Checked AndAlso Not anonymous
        Dim user As String = ""
        Dim pass As String = ""
        Dim authType As Integer

        check_numbers()
        If Not ask_pass() Then Exit Sub

        If Not anonymous AndAlso Not currentCreds Then
            user = txt_user.Text
            pass = ldapPass
        End If
        If rdb_autoauth.Checked Then
            authType = lexc.C_AuthTypeAutoDiscovery
        Else
            authType = lexc.C_AuthTypeValue(cmb_authtype.Text)
        End If

        If currentProf <> "" Then
            If Not parentLex.load_silent_profile(currentProf) Then Exit Sub
            With parentLex.ldapConInfo
                .ldapServer = txt_server.Text
                .ldapPort = cmb_port.Text
                .ldapUser = user
                .ldapPass = pass
                .ldapBase = txt_base.Text
                .ldapPageSize = CInt(txt_pagesize.Text)
                .ldapAuthType = authType
                .ldapSSL = chk_ssl.Checked
                .ldapIgnoreServerCertErrors = chk_ignorecerterrors.Checked
                .ldapUDP = chk_udp.Checked
                .ldapUseCurrentCreds = currentCreds
            End With
        Else
            parentLex.ldapConInfo = New LdapConnectionInfo(txt_server.Text, cmb_port.Text, user, pass, txt_base.Text, CInt(txt_pagesize.Text), authType, chk_ssl.Checked, chk_ignorecerterrors.Checked, chk_udp.Checked, currentCreds, New DirectoryControl() {}, 0, New String() {})
        End If

        parentLex.currentProf = currentProf
        parentLex.firstProf = ""
        parentLex.focusObj = ""
        parentLex.ouTree = Nothing
        parentLex.passSet = True
        parentLex.ldapFilterPure = IIf(realtiveFilter = "", "(objectClass=*)", realtiveFilter)
        parentLex.ldapLinkedAttrHandling = chk_linked.Checked

        Me.Close()
        parentLex.explore(parentLex.ldapConInfo, parentLex.ldapFilterPure, parentLex.ldapLinkedAttrHandling)
    End Sub

#End Region

End Class
