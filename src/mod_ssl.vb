Option Compare Text
Option Strict On
Option Explicit On

Imports System.DirectoryServices.Protocols
Imports System.Net
Imports System.Security.Cryptography.X509Certificates


Module mod_ssl

    ''' <summary>
    ''' Shared between the two calls below: check_server_cert clears it, the capturing handler fills
    ''' it during the TLS handshake, and check_server_cert then polls it.
    ''' </summary>
    Private x509Data As Byte()

    ''' <summary>
    ''' Matches the VerifyServerCertificateCallback signature and returns True for every
    ''' certificate, letting the handshake continue without inspecting it.
    ''' </summary>
    Public Function ignore_server_cert_handler(ByVal ldapCon As LdapConnection, ByVal cert As X509Certificate) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Works in two passes: an authenticated base search over SSL whose outcome is kept in
    ''' certReqOK, then an anonymous connection whose callback captures the server certificate into
    ''' cert. It returns False only when that second request throws; when no certificate is captured
    ''' or parsed it returns True with cert Nothing, so callers must check cert separately from the
    ''' result.
    ''' </summary>
    Public Function check_server_cert(ByVal parentLex As lex, ByVal ldapConID As LdapDirectoryIdentifier, ByVal ldapCreds As NetworkCredential, ByRef cert As X509Certificate2) As Boolean


        ' The stored ldapAuthType value is cast straight to the AuthType enum, so it must hold a
        ' valid member of that enum.
        Dim ldapCon As New LdapConnection(ldapConID, ldapCreds, CType(parentLex.ldapConInfo.ldapAuthType, System.DirectoryServices.Protocols.AuthType))
        Dim request As SearchRequest
        Dim response As SearchResponse = Nothing
        Dim errMsg As Object = Nothing
        Dim showErr As Boolean = False

        Dim certReqOK As Boolean = True

        'Do SSL request to server
        ldapCon.SessionOptions.ProtocolVersion = 3
        ldapCon.SessionOptions.SecureSocketLayer = True
        Try
            ' Reads only the ldapBase entry itself with three attributes; the response content is
            ' not used, only whether the request throws.
            request = New SearchRequest(parentLex.ldapConInfo.ldapBase, "(objectClass=*)", SearchScope.Base, New String() {"objectClass", "structuralObjectClass", "subSchemaSubEntry"})
            response = CType(ldapCon.SendRequest(request), SearchResponse)
        Catch ex As Exception
            ' Any failure here, authentication or TLS alike, only clears certReqOK; execution
            ' still goes on to fetch the certificate.
            certReqOK = False
        End Try

        'Recreate SSL connection (needed for certificate fetching); it reads the RootDSE anonymously, as the handler below accepts any certificate
        ldapCon.Dispose()
        ldapCon = New LdapConnection(ldapConID, Nothing, System.DirectoryServices.Protocols.AuthType.Anonymous)
        ldapCon.SessionOptions.ProtocolVersion = 3
        ldapCon.SessionOptions.SecureSocketLayer = True
        ' Cleared so the wait loop below can only see data captured by this connection's
        ' handshake.
        x509Data = Nothing

        'Set new server verification callback function
        ldapCon.SessionOptions.VerifyServerCertificate = New VerifyServerCertificateCallback(AddressOf check_server_cert_handler)

        Try
            ' Empty base with base scope addresses the root entry, and the single attribute "1.1"
            ' asks for no attributes, so the request exists only to force a handshake.
            request = New SearchRequest("", "(objectClass=*)", SearchScope.Base, New String() {"1.1"})
            response = CType(ldapCon.SendRequest(request), SearchResponse)
        Catch ex As Exception
            ldapCon.Dispose()
            cert = Nothing
            ' The only path that returns False; cert is cleared so the caller never sees a stale
            ' value.
            Return False
        End Try

        ' tsTimeout starts at about zero and grows with elapsed time; the loop spins until the
        ' handler fills x509Data or two seconds pass.
        Dim nowTicks As Long = Now.Ticks
        Dim tsTimeout As TimeSpan = New TimeSpan(Now.Ticks - nowTicks)
        'Wait for callback function to set x509Data variable. To prevent deadlocks, a timeoutcheck is included.
        While x509Data Is Nothing AndAlso tsTimeout.TotalSeconds < 2
            tsTimeout = New TimeSpan(Now.Ticks - nowTicks)
        End While
        ' Disposed only after the wait, so the callback has had its chance to run on this
        ' connection.
        ldapCon.Dispose()

        ' No certificate within two seconds still returns True, with cert Nothing marking that
        ' nothing was captured.
        If x509Data Is Nothing Then
            cert = Nothing
            Return True
        End If


        Dim x509Cert As X509Certificate = Nothing

        'Try to instantiate certifcate by using the saved data in x509Data
        Try
            ' Builds the certificate from the raw bytes copied by the handler; bytes that cannot
            ' be parsed end in the catch below.
            x509Cert = New X509Certificate(x509Data)
            cert = New X509Certificate2(x509Cert)
        Catch ex As Exception
            cert = Nothing
            ' Parse failure is reported like a missing certificate: True with cert Nothing.
            Return True
        End Try


        'all good
        Return certReqOK

    End Function


    ''' <summary>
    ''' Clone gives x509Data its own byte array, separate from the one the callback argument
    ''' returns; returning True lets the handshake, and so check_server_cert's request, complete.
    ''' </summary>
    Public Function check_server_cert_handler(ByVal ldapCon As LdapConnection, ByVal cert As X509Certificate) As Boolean

        'this function belongs to the check_server_cert_handler function above, 
        'it transfers the received cert to the global var x509Data

        x509Data = CType(cert.GetRawCertData().Clone(), Byte())
        Return True

    End Function

    ''' <summary>
    ''' Clears txt, then appends up to three sections (validity period, name mismatch, chain
    ''' problems), each separated by a blank line. It records each section heading's start offset
    ''' and length in LinesWithError, then bolds those ranges.
    ''' </summary>
    Public Sub check_cert_richtextbox(ByVal x509 As X509Certificate2, ByVal cn As String, ByRef txt As RichTextBox)

        Dim LinesWithError As New Hashtable
        Dim x509Chain As X509Chain

        Dim errMsg As String = ""
        txt.Text = ""

        'check validities
        Dim certValidFrom As TimeSpan = New TimeSpan(x509.NotAfter.Ticks - Now.Ticks)
        ' certValidFrom is NotAfter minus now and turns negative once the certificate has expired;
        ' certValidTill is now minus NotBefore and is negative before it starts, so either sign
        ' flags the period.
        Dim certValidTill As TimeSpan = New TimeSpan(Now.Ticks - x509.NotBefore.Ticks)

        If certValidFrom.Ticks < 0 OrElse certValidTill.Ticks < 0 Then
            Dim selStart As Integer = txt.Text.Length
            txt.Text &= "Certification validity period is violated."
            ' Key is the heading's start offset, value its length minus one; a heading at offset 0
            ' with 42 characters is stored as (0, 41), so the bold run stops before its last
            ' character.
            LinesWithError.Add(selStart, txt.Text.Length - selStart - 1)
            txt.Text &= vbLf & "The certificate is valid between " & vbLf & CStr(x509.NotBefore) &
            " and " & CStr(x509.NotAfter)
        End If

        'compare server name from server with common name attribute of certificate
        If Not cn = get_rdn_pure(x509.SubjectName.Name) Then
            ' Reached when cn differs from the common name get_rdn_pure extracts, compared
            ' case-insensitively because of Option Compare Text.
            If txt.Text.Length > 0 Then
                txt.Text &= vbLf & vbLf
            End If

            Dim selStart As Integer = txt.Text.Length
            txt.Text &= "The server name which is stored in the certificate doesn't match the name of the server you trying to connect to."
            LinesWithError.Add(selStart, txt.Text.Length - selStart - 1)
            txt.Text &= vbLf & "Common name value in certificate: " & get_rdn_pure(x509.SubjectName.Name) &
            vbLf & "LDAP server you try to connect:   " & cn
        End If


        'validate certificate
        x509Chain = New X509Chain
        ' Revocation is checked offline only, skipping the root, with a one-second URL retrieval
        ' timeout.
        x509Chain.ChainPolicy.RevocationFlag = X509RevocationFlag.ExcludeRoot
        x509Chain.ChainPolicy.RevocationMode = X509RevocationMode.Offline
        x509Chain.ChainPolicy.UrlRetrievalTimeout = New TimeSpan(0, 0, 1)
        x509Chain.ChainPolicy.VerificationFlags = X509VerificationFlags.AllFlags
        ' Build's Boolean result is discarded; only the ChainStatus entries are read below, so
        ' every listed status is reported.
        x509Chain.Build(x509)

        If x509Chain.ChainStatus.Length > 0 Then
            If txt.Text.Length > 0 Then
                txt.Text &= vbLf & vbLf
            End If

            Dim selStart As Integer = txt.Text.Length
            txt.Text &= "The certificate is invalid (This may include some non-critical warnings):"
            LinesWithError.Add(selStart, txt.Text.Length - selStart - 1)
            For i As Integer = 0 To x509Chain.ChainStatus.Length - 1
                ' Each status entry is rendered by cert_errror as a number, name and description,
                ' set off by blank lines.
                txt.Text &= vbLf & vbLf & cert_errror(x509Chain.ChainStatus(i).Status)
            Next
        End If

        'make errormessages bold
        For Each lineStartPos As Integer In LinesWithError.Keys
            ' The recorded ranges do not overlap, so the Hashtable's unspecified key order does
            ' not change the result.
            txt.Select(lineStartPos, CInt(LinesWithError.Item(lineStartPos)))
            txt.SelectionFont = New Font(txt.Font, FontStyle.Bold)
        Next


        ' Clears the selection and puts the caret at the start so the bolding selection is not
        ' left visible.
        txt.Select(0, 0)

    End Sub


    ''' <summary>
    ''' Writes the raw certificate to a unique .cer file in the temp folder, queues that file for
    ''' later deletion, and opens it with the open command registered for .cer files. Each failure
    ''' shows a dlg_msgbox and stops.
    ''' </summary>
    Public Sub display_Cert(ByVal x509 As X509Certificate2, ByVal parentForm As Form)

        Dim certData(-1) As Byte
        Dim regData As String = ""
        Dim certOpenApp As String = ""
        Dim certOpenCommand As String = ""
        ' Reads the TEMP environment variable; an unset or empty value aborts before any file is
        ' written.
        Dim tempDir As String = Environ("Temp")
        Dim certOpenArgs As String = ""

        If IsNothing(tempDir) OrElse tempDir = "" Then
            Dim dlg As New dlg_msgbox("Cert Display Error", _
                                      "Could not display the certificate: Tempfile could not be created.", _
                                      "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, parentForm, 325, 110, 60)
            dlg.ShowDialog()
            Exit Sub
        End If

        ' tempDir now holds the full file path, made unique by the current tick count, for example
        ' LEX_<ticks>.cer.
        tempDir = IO.Path.Combine(tempDir, "LEX_" & CStr(Now.Ticks) & ".cer")

        'fetch certificate
        Try
            certData = x509.GetRawCertData()
        Catch ex As Exception
            Dim dlg As New dlg_msgbox("Cert Display Error", _
                                      "Could not create certificate temp file, Error was:", _
                                      ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, parentForm, 325, 110, 60)
            dlg.ShowDialog()
            Exit Sub
        End Try

        'store file, delete after lex is terminated.

        Try
            Dim fStream As New System.IO.FileStream(tempDir, IO.FileMode.Create, IO.FileAccess.Write)
            ' Queued right after creation, so the file is listed for removal even if the write
            ' below fails.
            G_filesToRemove.Add(tempDir)

            fStream.Write(certData, 0, certData.Length)
            ' Closed before the viewer is launched so the whole file is on disk when it is read.
            fStream.Close()
        Catch ex As Exception
            Dim dlg As New dlg_msgbox("Cert Display Error", _
                                      "Could not write certificate temp file, Error was:", _
                                      ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, parentForm, 325, 110, 60)
            dlg.ShowDialog()
            Exit Sub
        End Try


        'open repective application

        If mod_global_settings.get_reg_str("HKEY_CLASSES_ROOT\.cer", "", regData) Then
            ' The first read gives the default value of the .cer key, used as the key name whose
            ' shell\open\command default value is read here.
            If mod_global_settings.get_reg_str("HKEY_CLASSES_ROOT\" & regData & "\shell\open\command", "", certOpenCommand) Then

                'open application via cmd
                Try
                    ' The executable is the text before the first space; the rest becomes
                    ' arguments with every %1, in any case, replaced by the quoted temp path, so
                    ' "viewer.exe /open %1" yields viewer.exe and /open "<path>".
                    certOpenApp = certOpenCommand.Split(" "c)(0)
                    certOpenArgs = Trim(Replace(certOpenCommand.Substring(certOpenApp.Length), "%1", """" & tempDir & """", 1, -1, CompareMethod.Text))
                    ' Starts the viewer 20 pixels right of and below the parent form's top-left
                    ' corner.
                    runAtPos(certOpenApp, certOpenArgs, False, parentForm.Location.X + 20, parentForm.Location.Y + 20)
                Catch ex As Exception
                    Dim dlg As New dlg_msgbox("Cert Display Error", _
                                              "Could not execute the certificate display command, Error was:", _
                                              certOpenApp & " " & certOpenArgs & vbNewLine & vbNewLine & _
                                              ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, parentForm, 325, 110, 60)
                    dlg.ShowDialog()
                End Try
            Else
                ' Shown when the command key cannot be read; the outer else gives the same message
                ' when the .cer key itself is missing.
                Dim dlg As New dlg_msgbox("Cert Display Error", _
                                          "Could not display the certificate: Registry read error.", _
                                          "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, parentForm, 325, 110, 60)
                dlg.ShowDialog()

            End If
        Else
            Dim dlg As New dlg_msgbox("Cert Display Error", _
                                       "Could not display the certificate: Registry read error.", _
                                       "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, parentForm, 325, 110, 60)
            dlg.ShowDialog()

        End If

    End Sub


    ''' <summary>
    ''' Maps each named chain status to "[number] Name", a line feed, then a description;
    ''' NotTimeValid, for example, gives "[1] NotTimeValid" followed by its text.
    ''' </summary>
    Private Function cert_errror(ByVal errNum As X509ChainStatusFlags) As String

        Select Case errNum
            Case X509ChainStatusFlags.CtlNotSignatureValid
                Return "[" & CStr(CInt(errNum)) & "] CtlNotSignatureValid" & vbLf & "The certificate trust list (CTL) contains an invalid signature"

            Case X509ChainStatusFlags.CtlNotTimeValid
                Return "[" & CStr(CInt(errNum)) & "] CtlNotTimeValid" & vbLf & "The certificate trust list (CTL) is not valid because of an invalid time value, such as one that indicates that the CTL has expired"

            Case X509ChainStatusFlags.CtlNotValidForUsage
                Return "[" & CStr(CInt(errNum)) & "] CtlNotValidForUsage" & vbLf & "The certificate trust list (CTL) is not valid for this use"

            Case X509ChainStatusFlags.Cyclic
                Return "[" & CStr(CInt(errNum)) & "] Cyclic" & vbLf & "The X509 chain could not be built"

            Case X509ChainStatusFlags.HasExcludedNameConstraint
                Return "[" & CStr(CInt(errNum)) & "] HasExcludedNameConstraint" & vbLf & "The X509 chain is invalid because a certificate has excluded a name constraint"

            Case X509ChainStatusFlags.HasNotDefinedNameConstraint
                Return "[" & CStr(CInt(errNum)) & "] HasNotDefinedNameConstraint" & vbLf & "The certificate has an undefined name constant"

            Case X509ChainStatusFlags.HasNotPermittedNameConstraint
                Return "[" & CStr(CInt(errNum)) & "] HasNotPermittedNameConstraint" & vbLf & "The certificate has an impermissible name constraint"

            Case X509ChainStatusFlags.HasNotSupportedNameConstraint
                Return "[" & CStr(CInt(errNum)) & "] HasNotSupportedNameConstraint" & vbLf & "The certificate does not have a supported name constant or has a name constant that is unsupported"

            Case X509ChainStatusFlags.InvalidBasicConstraints
                Return "[" & CStr(CInt(errNum)) & "] InvalidBasicConstraints" & vbLf & "The X509 chain is invalid due to invalid basic constraints"

            Case X509ChainStatusFlags.InvalidExtension
                Return "[" & CStr(CInt(errNum)) & "] InvalidExtension" & vbLf & "The X509 chain is invalid due to an invalid extension"

            Case X509ChainStatusFlags.InvalidNameConstraints
                Return "[" & CStr(CInt(errNum)) & "] InvalidNameConstraints" & vbLf & "The X509 chain is invalid due to invalid name constraints"

            Case X509ChainStatusFlags.InvalidPolicyConstraints
                Return "[" & CStr(CInt(errNum)) & "] InvalidPolicyConstraints" & vbLf & "The X509 chain is invalid due to invalid policy constraints"

            Case X509ChainStatusFlags.NoError
                Return "[" & CStr(CInt(errNum)) & "] NoError" & vbLf & "No Error found in certificate chain"

            Case X509ChainStatusFlags.NoIssuanceChainPolicy
                Return "[" & CStr(CInt(errNum)) & "] NoIssuanceChainPolicy" & vbLf & "There is no certificate policy extension in the certificate. This error would occur if a group policy has specified that all certificates must have a certificate policy"

            Case X509ChainStatusFlags.NotSignatureValid
                Return "[" & CStr(CInt(errNum)) & "] NotSignatureValid" & vbLf & "The X509 chain is invalid due to an invalid certificate signature"

            Case X509ChainStatusFlags.NotTimeNested
                Return "[" & CStr(CInt(errNum)) & "] NotTimeNested" & vbLf & "The CA certificate and the issued certificate have validity periods that are not nested"

            Case X509ChainStatusFlags.NotTimeValid
                Return "[" & CStr(CInt(errNum)) & "] NotTimeValid" & vbLf & "The X509 chain is not valid due to an invalid time value, such as a value that indicates an expired certificate"

            Case X509ChainStatusFlags.NotValidForUsage
                Return "[" & CStr(CInt(errNum)) & "] NotValidForUsage" & vbLf & "The key usage is not valid"
            Case X509ChainStatusFlags.OfflineRevocation
                Return "[" & CStr(CInt(errNum)) & "] OfflineRevocation" & vbLf & "The online certificate revocation list (CRL) the X509 chain relies on is currently offline"


            Case X509ChainStatusFlags.PartialChain
                Return "[" & CStr(CInt(errNum)) & "] PartialChain" & vbLf & "The X509 chain could not be built up to the root certificate"

            Case X509ChainStatusFlags.RevocationStatusUnknown
                Return "[" & CStr(CInt(errNum)) & "] RevocationStatusUnknown" & vbLf & "It is not possible to determine whether the certificate has been revoked. This can be due to the certificate revocation list (CRL) being offline or unavailable"

            Case X509ChainStatusFlags.Revoked
                Return "[" & CStr(CInt(errNum)) & "] Revoked" & vbLf & "The X509 chain is invalid due to a revoked certificate"

            Case X509ChainStatusFlags.UntrustedRoot
                Return "[" & CStr(CInt(errNum)) & "] Untrusted Root" & vbLf & "The X509 chain is invalid due to an untrusted root certificate"

            Case Else
                ' Values not listed, including combined flag values, yield only the bracketed
                ' number.
                Return "[" & CStr(CInt(errNum)) & "]"
        End Select

    End Function

End Module
