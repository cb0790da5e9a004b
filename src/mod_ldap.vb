Option Compare Text

#Region "Imports"
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Drawing.Drawing2D
Imports System.DirectoryServices.Protocols
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms
#End Region

Partial Module mod_ldap
#Region "Variables"

    ''' <summary>
    ''' SEARCH_BASE, SEARCH_ONELEVEL and SEARCH_SUBTREE are numeric scope codes 0, 1 and 2. This
    ''' code passes SearchScope values directly rather than these constants.
    ''' </summary>
    Private Const SEARCH_BASE As Integer = 0
    Private Const SEARCH_ONELEVEL As Integer = 1
    Private Const SEARCH_SUBTREE As Integer = 2
    ''' <summary>
    ''' Module-wide table created once with mod_helper.ciComparer. add_standard_operationals is
    ''' called with the schema index after a schema match, so it is shared by every connection made
    ''' through this module.
    ''' </summary>
    Public StandardOperationals As Hashtable = New Hashtable(mod_helper.ciComparer)

#End Region
#Region "Connect"
    ''' <summary>
    ''' Returns True only when the base object and rootDSE reads succeed and the final connection is
    ''' installed in parentLex.ldapCon. Every failure shows a dialog and returns False, or retries
    ''' itself once after a certificate prompt.
    ''' </summary>
    Public Function connect_to_server(ByVal parentLex As lex) As Boolean

        Dim oSearchRequest As SearchRequest
        Dim oSearchResponse As SearchResponse = Nothing
        Dim oNetCredential As NetworkCredential = Nothing
        Dim oDirectoryId As LdapDirectoryIdentifier = Nothing
        Dim AttributeItem As DirectoryAttribute
        Dim AttributeList As Hashtable
        Dim dmyAttributeList As Hashtable

        Dim message As String
        Dim message1 As String
        Dim dlgMsgbox As dlg_msgbox
        ' A zero-length array. build_ldapcontrol_array appends the probe control to it before the
        ' first bind test.
        Dim controlArray(-1) As DirectoryControl

        Dim myErrString As String
        Dim serverPort As String


        Dim tmp_res As Boolean
        Dim pageSize As Integer
        Dim useBasicIfNegotiateLDAPFails As Boolean = False
        ' Buffer handed ByRef to get_attribute_values. Its current contents are stored as the
        ' value array for each attribute name.
        Dim dummy() As Object = {}

        ' Port 3268 with an empty base is remapped to 389 for the probe connection only. The
        ' rebuilt connection further down uses ldapPort unchanged.
        If parentLex.ldapConInfo.ldapPort = "3268" AndAlso parentLex.ldapConInfo.ldapBase = "" Then
            serverPort = "389"
        Else
            serverPort = parentLex.ldapConInfo.ldapPort
        End If
        ''check whether host/port is reachable without trying to do ldap bind
        ''if LDAP server is down, check takes 0s and we catch the issue here
        ''if LDAP server is up, the check times out after 5s
        ''Do not perform this check for UDP. There's no way to do a connection test for stateless UDP
        If Not parentLex.ldapConInfo.ldapUDP Then
            parentLex.Cursor = Cursors.WaitCursor
            parentLex.lbl_status1.Visible = True
            parentLex.lbl_status1.Text = "Connecting..."
            parentLex.Update()
            My.Application.DoEvents()
            ' On failure the status UI is reset before the dialog, because the function returns
            ' immediately without reaching displayError.
            If Not port_reachable(parentLex.ldapConInfo.ldapServer, parentLex.ldapConInfo.ldapPort, 0) Then
                parentLex.lbl_status1.Text = ""
                parentLex.lbl_status1.Visible = False
                parentLex.Cursor = Cursors.Default
                parentLex.Update()
                ' If tailorString gives the same text at 130 and at 200, the name is shown on one
                ' line. Otherwise the 200 form is used with a line break before the rest of the
                ' message.
                If tailorString(parentLex.ldapConInfo.ldapServer, 130) = tailorString(parentLex.ldapConInfo.ldapServer, 200) Then
                    dlgMsgbox = New dlg_msgbox("Connect Error", "LDAP Server  [" & tailorString(parentLex.ldapConInfo.ldapServer, 130) & "]  is not responding on TCP port <" & parentLex.ldapConInfo.ldapPort & "> .", "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, parentLex, 325, 110, 60)
                Else
                    dlgMsgbox = New dlg_msgbox("Connect Error", "LDAP Server  [" & tailorString(parentLex.ldapConInfo.ldapServer, 200) & "]" & vbNewLine & "is not responding on TCP port <" & parentLex.ldapConInfo.ldapPort & "> .", "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, parentLex, 325, 110, 60)
                End If
                dlgMsgbox.ShowDialog()
                Return False
            End If
        End If

        ''prepare dummy directory identifier
        Try
            oNetCredential = get_credentials(parentLex.ldapConInfo.ldapUser, parentLex.ldapConInfo.ldapPass, parentLex.ldapConInfo.ldapUseCurrentCreds)
            ' The value 9999 is a marker that is replaced by Negotiate and arms the Basic fallback
            ' in the catch below. Because ldapConInfo is overwritten, the marker does not survive
            ' a successful connect.
            If parentLex.ldapConInfo.ldapAuthType = 9999 Then
                parentLex.ldapConInfo.ldapAuthType = AuthType.Negotiate
                useBasicIfNegotiateLDAPFails = True
            End If
            ' The probe connection uses serverPort, not ldapPort. Any earlier connection is
            ' disposed before parentLex.ldapCon is replaced.
            oDirectoryId = New LdapDirectoryIdentifier(parentLex.ldapConInfo.ldapServer & ":" & serverPort, False, parentLex.ldapConInfo.ldapUDP)
            If Not IsNothing(parentLex.ldapCon) Then parentLex.ldapCon.Dispose()
            parentLex.ldapCon = New LdapConnection(oDirectoryId, CType(oNetCredential, System.Net.NetworkCredential), CType(parentLex.ldapConInfo.ldapAuthType, System.DirectoryServices.Protocols.AuthType))
            parentLex.ldapCon.SessionOptions.ProtocolVersion = 3

            If parentLex.ldapConInfo.ldapSSL Then
                parentLex.ldapCon.SessionOptions.SecureSocketLayer = True
            End If

            If parentLex.ldapConInfo.ldapIgnoreServerCertErrors Then
                parentLex.ldapCon.SessionOptions.VerifyServerCertificate = AddressOf ignore_server_cert_handler
            End If

            ' The control goes only into the local controlArray. That array is used solely for
            ' this first probe request.
            build_ldapcontrol_array(controlArray, "1.2.840.113556.1.4.417", New Byte() {}, False, True)
            Try
                ' A base-scope read of the configured base that asks for three attributes serves
                ' as the bind test. The response is reused below for the base-entry checks.
                oSearchRequest = New SearchRequest(parentLex.ldapConInfo.ldapBase, "(objectClass=*)", SearchScope.Base, New String() {"objectClass", "structuralObjectClass", "subSchemaSubEntry"})
                add_ldapcontrols(oSearchRequest, controlArray)
                oSearchResponse = parentLex.ldapCon.SendRequest(oSearchRequest)
            Catch ex As Exception
                ' Server-side failures are formatted as "[ResultCode] Message", a blank line, then
                ' the server's ErrorMessage. Other exceptions fall back to Err.Number and
                ' Err.Description. The text is kept for display if every fallback also fails.
                If TypeOf ex Is DirectoryOperationException AndAlso Not IsNothing(DirectCast(ex, DirectoryOperationException).Response) Then
                    myErrString = "[" & DirectCast(ex, DirectoryOperationException).Response.ResultCode & "] " & DirectCast(ex, DirectoryOperationException).Message & ControlChars.NewLine & ControlChars.NewLine & DirectCast(ex, DirectoryOperationException).Response.ErrorMessage
                Else
                    myErrString = "[" & Err.Number & "] " & Trim(Err.Description)
                End If
                ''try alternatives
                If useBasicIfNegotiateLDAPFails Then
                    ' Both the stored info and the live connection are switched to Basic. The
                    ' rebuild further down copies AuthType from this connection, so a Basic
                    ' success persists.
                    parentLex.ldapConInfo.ldapAuthType = AuthType.Basic
                    parentLex.ldapCon.AuthType = AuthType.Basic
                    ''try basic auth
                    Try
                        oSearchRequest = New SearchRequest(parentLex.ldapConInfo.ldapBase, "(objectClass=*)", SearchScope.Base, New String() {"objectClass", "structuralObjectClass", "subSchemaSubEntry"})
                        ' The Basic retry attaches ldapConInfo.ldapControls instead of the local
                        ' probe array.
                        add_ldapcontrols(oSearchRequest, parentLex.ldapConInfo.ldapControls)
                        oSearchResponse = parentLex.ldapCon.SendRequest(oSearchRequest)
                    Catch ex2 As Exception
                        Dim myErrStringBasic As String
                        If TypeOf ex2 Is DirectoryOperationException AndAlso Not IsNothing(DirectCast(ex2, DirectoryOperationException).Response) Then
                            myErrStringBasic = "[" & DirectCast(ex2, DirectoryOperationException).Response.ResultCode & "] " & DirectCast(ex2, DirectoryOperationException).Message & ControlChars.NewLine & ControlChars.NewLine & DirectCast(ex2, DirectoryOperationException).Response.ErrorMessage
                        Else
                            myErrStringBasic = "[" & Err.Number & "] " & Trim(Err.Description)
                        End If
                        ' After Basic also fails, the same connection is downgraded to protocol
                        ' version 2 and retried without controls.
                        parentLex.ldapCon.SessionOptions.ProtocolVersion = 2
                        Try
                            oSearchRequest = New SearchRequest(parentLex.ldapConInfo.ldapBase, "(objectClass=*)", SearchScope.Base, New String() {"objectClass", "structuralObjectClass", "subSchemaSubEntry"})
                            oSearchResponse = parentLex.ldapCon.SendRequest(oSearchRequest)
                        Catch newException As Exception
                            message = "Could not bind to LDAP base object." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
                            ' Both the Negotiate and Basic error texts are reported together. The
                            ' version 2 exception itself is not shown.
                            message1 = "Negotiate Auth Error: " & ControlChars.NewLine & myErrString & ControlChars.NewLine & ControlChars.NewLine & "Basic Auth Error: " & ControlChars.NewLine & myErrStringBasic
                            GoTo displayError
                        End Try
                    End Try

                Else
                    ' Without the Negotiate marker there is only one fallback: version 2 with no
                    ' attribute list and no controls.
                    parentLex.ldapCon.SessionOptions.ProtocolVersion = 2
                    ''try ldap v2
                    Try
                        oSearchRequest = New SearchRequest(parentLex.ldapConInfo.ldapBase, "(objectClass=*)", SearchScope.Base)
                        oSearchResponse = parentLex.ldapCon.SendRequest(oSearchRequest)
                    Catch ex3 As Exception
                        ''we fall back to V2, we have problems.., so display the original V3 error message
                        message = "Could not bind to LDAP base object." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
                        ' The version 3 error text is kept, not the version 2 one.
                        message1 = myErrString
                        GoTo displayError
                    End Try
                End If
            End Try
        Catch ex4 As Exception
            ' Reached for failures outside the inner bind attempts, such as building credentials
            ' or the LdapConnection, or a failure inside the fallback error handling.
            message = "Could not prepare LDAP connection." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
            message1 = "[" & Err.Number & "] " & Trim(Err.Description)
            GoTo displayError
        End Try

        ' A successful bind that returns no entry means the base does not exist. Neither branch
        ' here jumps, so execution falls past the Else to displayError.
        If oSearchResponse.Entries.Count = 0 Then
            message = "Could not bind to LDAP base object." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
            message1 = "No such object:" & ControlChars.NewLine & parentLex.ldapConInfo.ldapBase

        ElseIf parentLex.ldapConInfo.ldapBase <> "" AndAlso oSearchResponse.Entries(0).Attributes.Values.Count = 0 Then
            message = "Could not bind to LDAP base object." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
            message1 = parentLex.ldapConInfo.ldapBase & ControlChars.NewLine & "Attribute(s) cannot be loaded" & ControlChars.NewLine & "You may have insuffient read permissions"
        Else
            ' Collects the base entry's attributes. They are used only at the end to derive
            ' ldapBaseObjectClass.
            AttributeList = New Hashtable(mod_helper.ciComparer)
            ''get basedn attributes
            For Each AttributeItem In oSearchResponse.Entries(0).Attributes.Values
                get_attribute_values(AttributeItem, dummy, True)
                AttributeList.Add(AttributeItem.Name, dummy)
            Next

            ''set timeout to 1440
            parentLex.ldapCon.Timeout = New TimeSpan(24, 0, 0)

            parentLex.lbl_status1.Visible = True
            parentLex.lbl_status1.Text = "Loading schema..."
            parentLex.Update()
            My.Application.DoEvents()


            ''get rootDSE operationals

            dmyAttributeList = New Hashtable(mod_helper.ciComparer)
            Try
                ' Empty base with base scope reads the rootDSE entry. Unlike the second rootDSE
                ' search, a failure here aborts the connect.
                oSearchRequest = New SearchRequest("", "(objectClass=*)", SearchScope.Base)
                oSearchResponse = parentLex.ldapCon.SendRequest(oSearchRequest)
            Catch ex As Exception
                message = "Could not bind to LDAP rootDSE entry of server." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
                message1 = "[" & Err.Number & "] " & Trim(Err.Description)
                GoTo displayError
            End Try
            If oSearchResponse.Entries.Count = 0 Then
                message = "Could not bind to LDAP rootDSE entry of server." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
                message1 = "No rootDSE object was returned by the LDAP search"
                GoTo displayError
            End If
            For Each AttributeItem In oSearchResponse.Entries(0).Attributes.Values
                get_attribute_values(AttributeItem, dummy, True)
                ' Keys are lower-cased before insertion. Add throws if two returned names collapse
                ' to the same key under ciComparer.
                dmyAttributeList.Add(LCase(AttributeItem.Name), dummy)
            Next

            ''do a second search to get the operational attributes from rootDSE which are possibly missing, so far.
            ''we need to do this because we cannot switch the standard OPs off in LDAP3
            Try
                ' Explicitly requests the attribute names in lexc.C_rootDSEOperationals to pick up
                ' entries the plain read omitted. If this throws, oSearchResponse still holds the
                ' first rootDSE response, so the merge loop finds every name already present and
                ' adds nothing.
                oSearchRequest = New SearchRequest("", "(objectClass=*)", SearchScope.Base, lexc.C_rootDSEOperationals)
                oSearchResponse = parentLex.ldapCon.SendRequest(oSearchRequest)
            Catch
                ''we do not care for the result
            End Try
            ''add all Attributes which we haven't yet in the list
            If oSearchResponse.Entries.Count > 0 Then
                For Each AttributeItem In oSearchResponse.Entries(0).Attributes.Values
                    If Not dmyAttributeList.ContainsKey(AttributeItem.Name) Then
                        ' The buffer is reset before each added attribute in this loop, unlike the
                        ' first two loops.
                        dummy = {}
                        get_attribute_values(AttributeItem, dummy, True)
                        dmyAttributeList.Add(LCase(AttributeItem.Name), dummy)
                    End If
                Next
            End If

            ' Looks up a schema entry for server:port using the configured port. It reports
            ' through ByRef parentLex.schIdx and tmp_res, and tmp_res decides between the
            ' detection path and config_for_known.
            search_schema_array(parentLex.ldapConInfo.ldapServer & ":" & parentLex.ldapConInfo.ldapPort, parentLex.schIdx, tmp_res)
            If tmp_res Then
                ' The directory type is computed from the merged rootDSE attributes and then
                ' drives the version lookup and the config_for_* routine chosen below.
                parentLex.dirType = get_dir_type(dmyAttributeList)
                parentLex.dirVersion = get_dir_version(dmyAttributeList, parentLex.dirType)
                Select Case parentLex.dirType
                    Case 1, 3, 5, 6, 7
                        config_for_LDAP(parentLex, dmyAttributeList, parentLex.dirType)
                    Case 2
                        config_for_ADS(parentLex, dmyAttributeList)
                    Case 4
                        config_for_E55(parentLex, dmyAttributeList)
                    Case Else
                        config_for_Unknown(parentLex)
                End Select

                ' The element at index 13 of the matched schema entry sets gotSchema. attUseSchema
                ' is True only when the user wants schema use and it is available.
                parentLex.gotSchema = lexv.G_schema(parentLex.schIdx)(13)
                parentLex.attUseSchema = (parentLex.wantUseSchema = True AndAlso parentLex.gotSchema)
                add_standard_operationals(parentLex.schIdx)
            Else
                config_for_known(parentLex)
            End If

            Select Case parentLex.dirType
                Case 2
                    ' For dirType 2 these two controls are appended to the stored control list, so
                    ' later requests that attach ldapConInfo.ldapControls include them.
                    build_ldapcontrol_array(parentLex.ldapConInfo.ldapControls, "1.2.840.113556.1.4.417", New Byte() {}, False, True)
                    build_ldapcontrol_array(parentLex.ldapConInfo.ldapControls, "1.2.840.113556.1.4.2064", New Byte() {}, False, True)
            End Select

            If parentLex.dirType = 2 Then
                ' A returned -1 leaves the configured size alone. Otherwise the smaller value
                ' wins, and 0 adopts the server value. Example: configured 0 with server 1000
                ' gives 1000; configured 500 stays 500; configured 2000 drops to 1000.
                pageSize = get_ad_pagesize(parentLex, True)
                If pageSize <> -1 Then
                    If parentLex.ldapConInfo.ldapPageSize = 0 OrElse pageSize < parentLex.ldapConInfo.ldapPageSize Then
                        parentLex.ldapConInfo.ldapPageSize = pageSize
                    End If
                End If
            End If
            parentLex.ldapBaseObjectClass = get_objectClass(parentLex.dirType, AttributeList)

            ' The working connection is rebuilt on the configured ldapPort. It reuses the same
            ' credentials, the AuthType the probe ended with, and the protocol version that
            ' succeeded (2 or 3).
            oDirectoryId = New LdapDirectoryIdentifier(parentLex.ldapConInfo.ldapServer & ":" & parentLex.ldapConInfo.ldapPort, False, parentLex.ldapConInfo.ldapUDP)
            ' The negotiated version is recorded in ldapConInfo first, so the new connection can
            ' be set to it after the old one is disposed.
            parentLex.ldapConInfo.ldapProtocolVersion = parentLex.ldapCon.SessionOptions.ProtocolVersion
            parentLex.ldapConInfo.attUseSchema = parentLex.attUseSchema
            Dim oldLdapCon As LdapConnection = parentLex.ldapCon
            parentLex.ldapCon = New LdapConnection(oDirectoryId, CType(oNetCredential, System.Net.NetworkCredential), CType(oldLdapCon.AuthType, System.DirectoryServices.Protocols.AuthType))
            oldLdapCon.Dispose()
            parentLex.ldapCon.SessionOptions.ProtocolVersion = parentLex.ldapConInfo.ldapProtocolVersion

            ' Referral chasing is turned off on the working connection, with a hop limit of 0.
            parentLex.ldapCon.SessionOptions.ReferralHopLimit = 0
            parentLex.ldapCon.SessionOptions.ReferralChasing = ReferralChasingOptions.None

            ''set timeout to 1440
            parentLex.ldapCon.Timeout = New TimeSpan(24, 0, 0)

            ' SSL and the certificate callback must be applied again because the new
            ' LdapConnection starts with fresh session options.
            If parentLex.ldapConInfo.ldapSSL Then
                parentLex.ldapCon.SessionOptions.SecureSocketLayer = True
            End If
            If parentLex.ldapConInfo.ldapIgnoreServerCertErrors Then
                parentLex.ldapCon.SessionOptions.VerifyServerCertificate = AddressOf ignore_server_cert_handler
            End If

            ' In select mode the SSL indicator in the bottom panel is left untouched.
            If Not parentLex.selectMode Then
                If parentLex.ldapConInfo.ldapSSL Then
                    ' Column 8 is widened and pic_ssl is placed in it only for SSL connections.
                    ' The Else branch collapses the column and removes the picture.
                    parentLex.pnl_bottom.ColumnStyles(7).Width = 8
                    parentLex.pnl_bottom.ColumnStyles(8).Width = 30
                    parentLex.pnl_bottom.Controls.Add(parentLex.pic_ssl, 8, 0)
                    parentLex.pic_ssl.Dock = DockStyle.Bottom
                    parentLex.pic_ssl.Visible = True
                    ' check_server_cert fills parentLex.ldapCert ByRef. Its result chooses the
                    ' valid or failed icon, and the Tag value records which icon is shown.
                    If check_server_cert(parentLex, oDirectoryId, oNetCredential, parentLex.ldapCert) Then
                        parentLex.pic_ssl.Image = My.Resources.SSL
                        parentLex.pic_ssl.Tag = "SSL"
                        parentLex.tt_ssl.SetToolTip(parentLex.pic_ssl, "Secured SSL connection / Valid Cert." & ControlChars.NewLine & "Double click to display the cert.")
                    Else
                        parentLex.pic_ssl.Image = My.Resources.SSLFail
                        parentLex.pic_ssl.Tag = "SSLFail"
                        parentLex.tt_ssl.SetToolTip(parentLex.pic_ssl, "Secured SSL connection , but invalid Cert!" & ControlChars.NewLine & "Double click to get more info.")
                    End If
                Else
                    parentLex.pnl_bottom.ColumnStyles(7).Width = 5
                    parentLex.pnl_bottom.ColumnStyles(8).Width = 0
                    If parentLex.pnl_bottom.Controls.Contains(parentLex.pic_ssl) Then
                        parentLex.pnl_bottom.Controls.Remove(parentLex.pic_ssl)
                    End If
                    parentLex.pic_ssl.Visible = False
                    parentLex.pic_ssl.Tag = ""
                    parentLex.tt_ssl.SetToolTip(parentLex.pic_ssl, "")
                End If
            End If

            parentLex.lbl_status1.Text = ""
            parentLex.lbl_status1.Visible = False
            parentLex.Cursor = Cursors.Default
            parentLex.Update()
            parentLex.Cursor = Cursors.Default
            Return True
        End If

' Every failure path jumps here with message and message1 set. The Entries.Count = 0 and
' permission cases fall through to it.
displayError:

        parentLex.lbl_status1.Text = ""
        parentLex.lbl_status1.Visible = False
        parentLex.Cursor = Cursors.Default
        parentLex.Update()

        ' When SSL is on and certificate errors are not being ignored, a failed bind may stem from
        ' the server certificate, so the certificate is checked before the generic error.
        If parentLex.ldapConInfo.ldapSSL And Not parentLex.ldapConInfo.ldapIgnoreServerCertErrors Then
            Dim myCert As X509Certificate2 = Nothing
            ' The certificate dialog appears only when the check fails and still yields a
            ' certificate. Otherwise the generic error box is shown.
            If Not check_server_cert(parentLex, oDirectoryId, oNetCredential, myCert) AndAlso Not myCert Is Nothing Then
                Dim myForm_cert As dlg_msgbox_cert
                Dim dr As DialogResult
                ' The fourth argument is True when a profile name is set.
                myForm_cert = New dlg_msgbox_cert(parentLex, myCert, parentLex.ldapConInfo.ldapServer, Not parentLex.currentProf = "", False)
                dr = myForm_cert.ShowDialog()
                Select Case dr
                    Case DialogResult.OK
                        ' OK ends the attempt without the generic error box.
                        Return False
                    Case DialogResult.Cancel
                        ' Cancel ignores certificate errors for this session and reconnects. Since
                        ' the flag is now set, the recursive call skips this certificate branch on
                        ' a second failure.
                        parentLex.ldapConInfo.ldapIgnoreServerCertErrors = True
                        Return connect_to_server(parentLex)
                    Case DialogResult.Abort
                        ' Abort does the same as Cancel but first passes the current profile to
                        ' update_profile with arguments 6 and 1. Any other dialog result falls
                        ' through to the generic error box.
                        update_profile(parentLex.currentProf, lexv.G_storePath, 6, 1)
                        parentLex.ldapConInfo.ldapIgnoreServerCertErrors = True
                        Return connect_to_server(parentLex)
                End Select
            End If
        End If

        ' Shows message as the main text and message1 as the detail collected on the failing path.
        dlgMsgbox = New dlg_msgbox("Connect Error", message, message1, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentLex, 425, 205, 48)
        dlgMsgbox.ShowDialog()
        Return False

    End Function

    ''' <summary>
    ''' Tests anonymous reachability through a fixed cascade: version 3 on the given port (SSL as
    ''' requested), then version 3 plain on the given port, then version 3 on port 389, then version
    ''' 2 plain on the given port. On success it returns the working port, SSL and version in
    ''' ldapConInfo; on total failure it returns False.
    ''' </summary>
    Public Function basic_anonymous_connection(ByVal ldapServer As String, ByVal ldapPort As String, ByVal ldapSSL As Boolean, ByRef ldapConInfo As LdapConnectionInfo, ByRef errDescriptionV3 As String, ByRef errNumberV3 As String, ByRef errDescriptionV2 As String, ByRef errNumberV2 As String) As Boolean

        Dim oDirectoryId As LdapDirectoryIdentifier = Nothing
        Dim myLdapCon As LdapConnection
        Dim oNetCredential As NetworkCredential
        Dim oSearchRequest As SearchRequest
        Dim oSearchResponse As SearchResponse = Nothing
        Dim trySSL As Boolean = ldapSSL
        Dim tryPort As String = ldapPort
        Dim tryV2 As Boolean = False

        ' Every attempt uses TCP and an empty NetworkCredential with AuthType.Anonymous. Each
        ' connection is disposed before the next attempt and before returning.
        oDirectoryId = New LdapDirectoryIdentifier(ldapServer & ":" & ldapPort, False, False)
        oNetCredential = New NetworkCredential("", "")
        myLdapCon = New LdapConnection(oDirectoryId, oNetCredential, AuthType.Anonymous)
        myLdapCon.SessionOptions.ProtocolVersion = 3
        If ldapSSL Then
            myLdapCon.SessionOptions.SecureSocketLayer = True
        End If
        ' trySSL and tryPort always describe the settings of the last attempt, which become the
        ' result.
        trySSL = ldapSSL
        tryPort = ldapPort

        ''basic anonymous bind
        Try
            oSearchRequest = New SearchRequest("", "(objectClass=*)", SearchScope.Base)
            oSearchResponse = myLdapCon.SendRequest(oSearchRequest)
        Catch
            myLdapCon.Dispose()
            ' Second attempt: same port, version 3, SSL forced off.
            oDirectoryId = New LdapDirectoryIdentifier(ldapServer & ":" & ldapPort, False, False)
            oNetCredential = New NetworkCredential("", "")
            myLdapCon = New LdapConnection(oDirectoryId, oNetCredential, AuthType.Anonymous)
            myLdapCon.SessionOptions.ProtocolVersion = 3
            myLdapCon.SessionOptions.SecureSocketLayer = False
            trySSL = False

            ''no SSL, V3 on the original port, retry
            Try
                oSearchRequest = New SearchRequest("", "(objectClass=*)", SearchScope.Base)
                oSearchResponse = myLdapCon.SendRequest(oSearchRequest)
            Catch ex1 As Exception

                ''no plain V3, go for V3 on port 389
                myLdapCon.Dispose()
                ' Third attempt: the port is replaced by 389 whatever was passed in.
                oDirectoryId = New LdapDirectoryIdentifier(ldapServer & ":389", False, False)
                oNetCredential = New NetworkCredential("", "")
                myLdapCon = New LdapConnection(oDirectoryId, oNetCredential, AuthType.Anonymous)
                myLdapCon.SessionOptions.ProtocolVersion = 3
                trySSL = False
                tryPort = "389"
                Try
                    oSearchRequest = New SearchRequest("", "(objectClass=*)", SearchScope.Base)
                    oSearchResponse = myLdapCon.SendRequest(oSearchRequest)

                Catch ex2 As Exception
                    ' The version 3 error reported is from the port 389 attempt, not from the
                    ' earlier ones.
                    errDescriptionV3 = Err.Description
                    errNumberV3 = Err.Number

                    ''no V3 on 389, try plain V2 on original port
                    myLdapCon.Dispose()
                    ' Last attempt: version 2 on the original port without SSL. tryPort is
                    ' restored so a success reports the original port.
                    oDirectoryId = New LdapDirectoryIdentifier(ldapServer & ":" & ldapPort, False, False)
                    oNetCredential = New NetworkCredential("", "")
                    myLdapCon = New LdapConnection(oDirectoryId, oNetCredential, AuthType.Anonymous)
                    myLdapCon.SessionOptions.ProtocolVersion = 2
                    tryPort = ldapPort
                    trySSL = False
                    Try
                        oSearchRequest = New SearchRequest("", "(objectClass=*)", SearchScope.Base)
                        oSearchResponse = myLdapCon.SendRequest(oSearchRequest)
                        ' tryV2 is set only after the version 2 search succeeds. It is the sole
                        ' marker for the version override applied at the end.
                        tryV2 = True
                    Catch ex3 As Exception
                        ' Both version 3 and version 2 error outputs are filled only when every
                        ' attempt fails. After a success they keep the caller's values.
                        errDescriptionV2 = Err.Description
                        errNumberV2 = Err.Number
                        myLdapCon.Dispose()
                        Return False
                    End Try
                End Try
            End Try

        End Try
        ' The connection is only a probe and is not returned. The caller receives connection info
        ' only.
        myLdapCon.Dispose()
        ' The info is built with the successful port and SSL setting, anonymous auth, no user or
        ' password, and an empty control list.
        ldapConInfo = New LdapConnectionInfo(ldapServer, tryPort, "", "", "", 0, AuthType.Anonymous, trySSL, True, False, False, New DirectoryControl() {}, 0, New String() {})
        ' The version is set to 2 only when the last fallback succeeded. Otherwise it keeps
        ' whatever the constructor assigned.
        If tryV2 Then ldapConInfo.ldapProtocolVersion = 2
        Return True
    End Function

#End Region
#Region "Schema"


#End Region
End Module
