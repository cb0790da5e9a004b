' Saves the current LDAP connection settings as a named profile file, either from the main lex
' window (no connect dialog given) or from a dlg_connect dialog, and in a third mode flagged as a
' favourite. Load disables the relevant parent and registers this form as its childDlg, and
' FormClosed reverses that. The OK handler checks the name, gathers the settings from lex or
' dlg_connect, and passes them to create_profile. create_profile may offer to update the password
' in other matching profiles found by get_same_pw_profiles, then writes the file and can start a
' background directory-type worker. Option Compare Text makes every = and <> string comparison
' here case-insensitive.
Option Compare Text
Imports System.ComponentModel
Public Class dlg_profile_save

    Dim parentLex As lex
    Dim parentConnect As dlg_connect

    Dim isOptions As Boolean
    ''' <summary>
    ''' True when the dialog was opened without a connect dialog, so settings come from lex's live
    ''' connection instead of the connect form's controls.
    ''' </summary>
    Dim isDirect As Boolean
    Dim isFav As Boolean

    ''' <summary>
    ''' Name the dialog opened with; saving under this same name again skips the overwrite prompt in
    ''' create_profile.
    ''' </summary>
    Dim initProfName As String

    Public Sub New(ByVal parentLexVar As lex, ByVal parentConnectVar As dlg_connect, ByVal initProfNameVar As String, ByVal favVar As Boolean)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        parentLex = parentLexVar
        parentConnect = parentConnectVar
        isDirect = IsNothing(parentConnectVar)
        isFav = favVar

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ' Profiles befüllen:
        initProfName = initProfNameVar

        ' In direct mode the combo starts empty; otherwise it lists existing profile names,
        ' skipping the placeholder entry (matched case-insensitively).
        If Not isDirect Then
            For Each itmVar As ListViewItem In parentConnect.prof.Items
                If itmVar.Text <> "New connection" Then
                    cmb_prof.Items.Add(itmVar.Text)
                End If
            Next
        End If

        cmb_prof.Text = initProfName

    End Sub

    Private Sub dlg_profile_save_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not isFav Then
            lbl_prof.Text = "This option will store the current settings in a connection profile. This profile can be used to do a fast re-connect to the current LDAP server. Enter a name for the new connection profile:"
        End If
        ' Centres the dialog over lex, e.g. lex at X=100 with width 800 and a dialog width of 400
        ' gives 100+400-200=300; the Double results of / are converted back to Integer for Point.
        Me.Location = New System.Drawing.Point(parentLex.Location.X + parentLex.Width / 2 - Me.Width / 2, parentLex.Location.Y + parentLex.Height / 2 - Me.Height / 2)

        ' Favourite mode registers itself as lex's child dialog but leaves lex enabled, unlike the
        ' other two modes.
        If isFav Then
            parentLex.childDlg = Me
        ElseIf isDirect Then
            'Parent Lex disable
            parentLex.Enabled = False
            parentLex.childDlg = Me
        Else
            'Parent Connect disable
            parentConnect.Enabled = False
            parentConnect.childDlg = Me
        End If

    End Sub

    Private Sub dlg_profile_save_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        If isFav Then
            parentLex.childDlg = Nothing
        ElseIf isDirect Then
            'Parent Lex enable
            parentLex.childDlg = Nothing
            ' Briefly making lex TopMost brings it to the front as it is re-enabled, then TopMost
            ' is cleared so it behaves normally again.
            parentLex.TopMost = True
            parentLex.Enabled = True
            parentLex.Focus()
            parentLex.TopMost = False
        Else
            'Parent Connect enable
            parentConnect.childDlg = Nothing
            parentConnect.Enabled = True
            parentConnect.Focus()
        End If
    End Sub


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Dim imgIdx As Integer = 0

        ' An empty name is ignored and the dialog stays open.
        If cmb_prof.Text = "" Then
            Exit Sub
        End If

        'check for forbidden chars
        For chr As Integer = 0 To UBound(lexc.C_forbidden)

            ' Any character from lexc.C_forbidden anywhere in the name rejects it, because the
            ' name becomes part of a file name in create_profile.
            If InStr(cmb_prof.Text, lexc.C_forbidden(chr), CompareMethod.Text) > 0 Then
                Dim messageBox As New dlg_msgbox("Profile Creation", "ProfileName contains a forbidden character." & vbNewLine & vbNewLine & "Please choose a profile name without ? * . "" / \ [ ] : ; | = ", "", MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, False, False, Me, 350, 115, 45)
                messageBox.ShowDialog()
                Exit Sub
            End If
        Next

        ' Direct mode takes values from lex's active connection; column and attribute lists are
        ' empty, filter mode is 0, no list view is passed and no directory-type worker is started.
        If isDirect Then

            If Me.create_profile _
            (cmb_prof.Text, _
            chk_prof_pass.Checked, _
            parentLex.ldapConInfo.ldapServer, _
            parentLex.ldapConInfo.ldapPort, _
            parentLex.ldapConInfo.ldapAuthType, _
            parentLex.ldapConInfo.ldapSSL, _
            IIf(parentLex.ldapConInfo.ldapUseCurrentCreds, "", parentLex.ldapConInfo.ldapUser), _
            parentLex.ldapConInfo.ldapPass, _
            parentLex.ldapConInfo.ldapBase, _
            parentLex.ldapFilter, _
            parentLex.dirType, _
            parentLex.ldapConInfo.ldapUDP, _
            parentLex.ldapConInfo.ldapPageSize, _
            parentLex.ldapConInfo.ldapIgnoreServerCertErrors, _
            "", _
            "", _
            0, _
            parentLex.ldapLinkedAttrHandling, _
            False, _
            parentLex, _
            Nothing,
            Nothing) Then
                ' Only on success is the saved name recorded as current; on failure the dialog
                ' stays open.
                parentLex.currentProf = cmb_prof.Text
            Else
                Exit Sub
            End If
        Else

            ' An existing profile's ImageIndex is reused as its directory type; a new name keeps
            ' 0, and imgIdx = 0 is then passed as getDirType so the type is evaluated in the
            ' background.
            For Each itmVar As ListViewItem In parentConnect.prof.Items
                If itmVar.Text = cmb_prof.Text Then
                    imgIdx = itmVar.ImageIndex
                    Exit For
                End If
            Next

            If Me.create_profile _
                (cmb_prof.Text, _
                chk_prof_pass.Checked, _
                parentConnect.txt_server.Text, _
                CInt(parentConnect.cmb_port.Text), _
                IIf(parentConnect.rdb_autoauth.Checked, 9999, lexc.C_AuthTypeValue(parentConnect.cmb_authtype.Text)), _
                parentConnect.chk_ssl.Checked, _
                IIf(parentConnect.chk_current_creds.Checked, "", parentConnect.txt_user.Text), _
                parentConnect.ldapPass, _
                parentConnect.txt_base.Text, _
                parentConnect.realtiveFilter, _
                imgIdx, _
                parentConnect.chk_udp.Checked, _
                CInt(parentConnect.txt_pagesize.Text), _
                parentConnect.chk_ignorecerterrors.Checked, _
                parentConnect.clmsListSet, _
                parentConnect.attrListSet, _
                parentConnect.attrFilterMode, _
                parentConnect.chk_linked.Checked, _
                imgIdx = 0, _
                parentLex, _
                parentConnect.prof,
                parentConnect.chk_linked) Then
                ' The list is reloaded so a new profile appears, then the saved entry is found
                ' again, selected and scrolled into view.
                parentConnect.list_profiles()

                'Find Profile in List and select
                For Each itmVar As ListViewItem In parentConnect.prof.Items
                    If itmVar.Text = cmb_prof.Text Then
                        itmVar.Focused = True
                        itmVar.Selected = True
                        itmVar.EnsureVisible()
                        parentConnect.prof.Select()
                        Exit For
                    End If
                Next
                parentConnect.currentProf = cmb_prof.Text
                parentConnect.btn_delete_prof.Enabled = True
            Else
                Exit Sub
            End If
        End If

        ' Reached only after a successful save in either mode.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True once the file is written. An overwrite the user declines leaves the Boolean
    ''' result at its default False, as does a write failure; both keep the dialog open.
    ''' </summary>
    Public Function create_profile(ByVal profileName As String, _
                                  ByVal savePass As Boolean, _
                                  ByVal server As String, _
                                  ByVal port As String, _
                                  ByVal authType As Integer, _
                                  ByVal ssl As Boolean, _
                                  ByVal user As String, _
                                  ByVal pass As String, _
                                  ByVal base As String, _
                                  ByVal lFilter As String, _
                                  ByVal dirType As Integer, _
                                  ByVal udp As Boolean, _
                                  ByVal pageSize As String, _
                                  ByVal ignoreCertErrors As Boolean, _
                                  ByVal clmsListSet As String, _
                                  ByVal attrListSet As String, _
                                  ByVal attrfilterMode As Integer, _
                                  ByVal linkedAttributes As Boolean, _
                                  ByVal getDirType As Boolean, _
                                  ByVal parentLex As lex, _
                                  ByVal parentProf As ListView, _
                                  ByVal linkedAttrChk As CheckBox) As Boolean

        Dim profData As String
        Dim profFile As String
        Dim samePw() As String = Nothing
        Dim i As Integer
        profFile = lexv.G_storePath & "LEXProfile-" & profileName & ".ini"

        ' The overwrite prompt appears only when the file exists and the name differs from the one
        ' the dialog opened with, so re-saving the loaded profile is silent.
        If profileName <> initProfName AndAlso My.Computer.FileSystem.FileExists(profFile) Then

            Dim messageBox As New dlg_msgbox("LEX Profile Creation", "Profile " & profileName & " already exists. Owerwrite it?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, False, False, Me, 350, 120, 45)

            If messageBox.ShowDialog() = DialogResult.No Then
                Exit Function
            End If
        End If


        ' When a password is being saved, other profiles with the same server, port and user but a
        ' different stored password can have their password line (index 10) updated to the new
        ' one.
        If savePass AndAlso get_same_pw_profiles(profileName, server, port, user, pass, samePw) Then
            Dim existingPwProfs As String = Join(samePw, vbNewLine)
            Dim messageBox As New dlg_msgbox("LEX Profile Save", "You are updating the password in your connection profile. The following connection profiles have the same credentials. Do you want to change the password in these profiles as well?", existingPwProfs, MsgBoxStyle.Information, MsgBoxStyle.YesNo, False, True, parentLex, 400, 165, 50)
            If messageBox.ShowDialog() = DialogResult.Yes Then

                For i = 0 To samePw.Length - 1
                    update_profile(samePw(i), lexv.G_storePath, 10, pass)
                Next
            End If
        End If

        ' Fixed line order read back by position: 0 header, 1 server, 2 port, 3 UDP, 4 auth type,
        ' 5 SSL, 6 ignore cert errors, 7 page size, 8 user, 9 save-password flag, 10 password, 11
        ' base, 12 filter, 13 directory type, 14 column list, 15 attribute list, 16 filter mode,
        ' 17 linked attributes.
        profData = "LEX LDAP connection profile [v4]" & vbNewLine
        profData = profData & server & vbNewLine
        profData = profData & port & vbNewLine
        profData = profData & IIf(udp, "1", "0") & vbNewLine
        profData = profData & authType & vbNewLine
        profData = profData & IIf(ssl, "1", "0") & vbNewLine
        profData = profData & IIf(ignoreCertErrors, "1", "0") & vbNewLine
        profData = profData & pageSize & vbNewLine
        ' Anonymous auth stores a blank user; the password is blank unless savePass is set and
        ' auth is not Anonymous.
        profData = profData & IIf(lexc.C_AuthTypeString(authType) = "Anonymous", "", user) & vbNewLine

        profData = profData & IIf(savePass, "1", "0") & vbNewLine
        profData = profData & IIf(savePass AndAlso lexc.C_AuthTypeString(authType) <> "Anonymous", pass, "") & vbNewLine
        profData = profData & base & vbNewLine
        profData = profData & lFilter & vbNewLine
        profData = profData & dirType & vbNewLine
        profData = profData & clmsListSet & vbNewLine
        profData = profData & attrListSet & vbNewLine
        profData = profData & attrfilterMode & vbNewLine
        profData = profData & IIf(linkedAttributes, "1", "0") & vbNewLine

        ' A write failure is reported and returns False so the caller keeps the dialog open and
        ' records nothing.
        Try
            save_prof_data(profData, profFile)
        Catch ex As Exception
            Dim messageBox As New dlg_msgbox("Profile Save", "Could not save connection profile to" & profFile & vbNewLine & vbNewLine & "Error message was:", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me.ParentForm, 325, 195, 45)
            messageBox.ShowDialog()
            Return False
        End Try



        ' dirTypeWorkerCount counts started workers so the status label is shown only when the
        ' first one starts; the cancel flag is cleared so the new worker is not stopped at once.
        If getDirType Then
            parentLex.dirTypeWorkerCancel = False
            parentLex.dirTypeWorkerCount += 1
            If parentLex.dirTypeWorkerCount = 1 Then
                parentLex.lbl_status1.Visible = True
                parentLex.lbl_status1.Text = "Evaluate directory type..."
            End If
            Dim myTypeWorker = New get_dirtype_worker( _
            parentLex, _
            parentProf, _
            profileName, _
            lexv.G_storePath, _
            linkedAttrChk)

            myTypeWorker.workerThread.RunWorkerAsync()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Scans every profile file in the store path and collects the names of those sharing server,
    ''' port and user with a saved but different password; returns True only if at least one is
    ''' found.
    ''' </summary>
    Public Function get_same_pw_profiles(ByVal profName As String, _
                                         ByVal server As String, _
                                         ByVal port As String, _
                                         ByVal user As String, _
                                         ByVal pass As String, _
                                         ByRef same() As String) As Boolean

        Dim profData As String
        Dim fileName As String
        Dim profLines() As String
        Dim pathParts() As String
        Dim otherProfName As String

        Try
            ' same is reset to an empty array first, so the caller never gets Nothing even when
            ' nothing matches.
            same = New String() {}
            For Each filePath As String In My.Computer.FileSystem.GetFiles(lexv.G_storePath)
                pathParts = Split(filePath, "\")
                fileName = pathParts(UBound(pathParts))
                ' Accepts only names shaped like LEXProfile-<name>.ini, e.g. LEXProfile-Work.ini
                ' has length 19, at least the 15 required, and yields Work (19-11-4=4 characters).
                If fileName.Length >= "LEXProfile-".Length + ".ini".Length AndAlso fileName.Substring(fileName.Length - ".ini".Length) = ".ini" AndAlso fileName.Substring(0, "LEXProfile-".Length) = "LEXProfile-" Then
                    otherProfName = fileName.Substring("LEXProfile-".Length, fileName.Length - "LEXProfile-".Length - ".ini".Length)
                    ' The profile being saved is skipped regardless of letter case.
                    If otherProfName.ToLower() <> profName.ToLower() Then
                        profData = read_prof_data(lexv.G_storePath & "LEXProfile-" & otherProfName & ".ini").Trim()
                        ' Trailing CR/LF are stripped so Split does not produce an empty last
                        ' element.
                        profData = profData.TrimEnd(CChar(vbCr)).TrimEnd().TrimEnd(CChar(vbLf))
                        profLines = Split(profData, vbNewLine)
                        ' Header, server, port and user match case-insensitively, but the password
                        ' uses an ordinal, case-sensitive compare, so profiles already holding the
                        ' exact same password are not listed. Any exception, including a file with
                        ' fewer than 11 lines, ends the whole scan with False.
                        If profLines(0) = "LEX LDAP connection profile [v4]" _
                        AndAlso profLines(1) = server _
                        AndAlso profLines(2) = port _
                        AndAlso profLines(8) = user _
                        AndAlso profLines(9) = "1" _
                        AndAlso String.CompareOrdinal(profLines(10), pass) <> 0 Then
                            ' The array grows by one slot for each matching profile, and the name
                            ' goes into the new last slot.
                            ReDim Preserve same(same.Length)
                            same(same.Length - 1) = otherProfName
                        End If
                    End If
                End If
            Next
            Return same.Length > 0
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
