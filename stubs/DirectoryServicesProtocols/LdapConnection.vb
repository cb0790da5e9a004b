' Replaces System.DirectoryServices.Protocols.LdapConnection of the .NET Framework, with its
' LdapSessionOptions, LdapDirectoryIdentifier, VerifyServerCertificateCallback, the exceptions and
' the AuthType, ReferralChasingOptions and PartialResultProcessing enums. Mono's copy throws
' NotImplementedException; here the protocol work is done by Novell.Directory.Ldap (Mono's GAC).
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports Mono.Security.Interface
Imports N = Novell.Directory.Ldap

Namespace System.DirectoryServices.Protocols

    Public Enum AuthType
        Anonymous = 0
        Basic = 1
        Negotiate = 2
        Ntlm = 3
        Digest = 4
        Sicily = 5
        Dpa = 6
        Msn = 7
        External = 8
        Kerberos = 9
    End Enum

    Public Enum ReferralChasingOptions
        None = 0
    End Enum

    Public Enum PartialResultProcessing
        NoPartialResultSupport = 0
    End Enum

    Public Delegate Function VerifyServerCertificateCallback(connection As LdapConnection, certificate As X509Certificate) As Boolean

    ''' <summary>"server:port" or "server" (default port: 389, 636 for SSL).</summary>
    Public Class LdapDirectoryIdentifier
        Friend ReadOnly host As String
        Friend ReadOnly port As Integer

        ' Connectionless (UDP) LDAP is not available through Novell; the connection is made over TCP.
        Public Sub New(server As String, fullyQualifiedDnsHostName As Boolean, connectionless As Boolean)
            host = If(server, "")
            Dim c As Integer = host.LastIndexOf(":"c)
            If c > 0 AndAlso (host.IndexOf(":"c) = c OrElse host(c - 1) = "]"c) AndAlso Integer.TryParse(host.Substring(c + 1), port) Then
                host = host.Substring(0, c)
            End If
            host = host.Trim("["c, "]"c)
        End Sub
    End Class

    Public Class LdapSessionOptions
        Public Property ProtocolVersion As Integer = 3
        Public Property SecureSocketLayer As Boolean
        Public Property VerifyServerCertificate As VerifyServerCertificateCallback
        ' Referrals are never chased: a referral comes back as result code 10.
        Public Property ReferralChasing As ReferralChasingOptions
        Public Property ReferralHopLimit As Integer
    End Class

    Public Class LdapException
        Inherits Exception
        Public ReadOnly Property ErrorCode As Integer
        Public ReadOnly Property ServerErrorMessage As String

        Public Sub New(errorCode As Integer, message As String, Optional serverErrorMessage As String = Nothing)
            MyBase.New(message)
            Me.ErrorCode = errorCode
            Me.ServerErrorMessage = serverErrorMessage
        End Sub
    End Class

    Public Class DirectoryOperationException
        Inherits Exception
        Public ReadOnly Property Response As DirectoryResponse

        Public Sub New(response As DirectoryResponse, message As String)
            MyBase.New(message)
            Me.Response = response
        End Sub
    End Class

    Public Class LdapConnection
        Implements IDisposable

        Private ReadOnly directory As LdapDirectoryIdentifier
        Private ReadOnly credential As NetworkCredential
        Private authKind As AuthType
        Private novell As N.LdapConnection
        Private boundAs As String   ' AuthType, credential and protocol version of the current bind
        Private ReadOnly sync As New Object

        Public Property Timeout As TimeSpan = New TimeSpan(0, 0, 30)
        Public ReadOnly Property SessionOptions As New LdapSessionOptions

        ' Without a credential, Negotiate means the current Windows user.
        Public Sub New(identifier As LdapDirectoryIdentifier)
            Me.New(identifier, Nothing, Protocols.AuthType.Negotiate)
        End Sub

        Public Sub New(identifier As LdapDirectoryIdentifier, credential As NetworkCredential, authenticationType As AuthType)
            directory = identifier
            Me.credential = credential
            Me.AuthType = authenticationType
            If authenticationType = Protocols.AuthType.Anonymous AndAlso has_credential() Then
                Throw New ArgumentException("An anonymous connection cannot take a credential.")
            End If
        End Sub

        Public Property AuthType As AuthType
            Get
                Return authKind
            End Get
            Set(value As AuthType)
                If value < Protocols.AuthType.Anonymous OrElse value > Protocols.AuthType.Kerberos Then Throw New ComponentModel.InvalidEnumArgumentException("value", value, GetType(AuthType))
                authKind = value
            End Set
        End Property

        Private Function has_credential() As Boolean
            Return credential IsNot Nothing AndAlso (Not String.IsNullOrEmpty(credential.UserName) OrElse Not String.IsNullOrEmpty(credential.Password))
        End Function

        Public Function SendRequest(request As DirectoryRequest) As DirectoryResponse
            Return SendRequest(request, Timeout)
        End Function

        Public Function SendRequest(request As DirectoryRequest, requestTimeout As TimeSpan) As DirectoryResponse
            Dim con As N.LdapConnection = bound_connection()
            Dim cons As New N.LdapSearchConstraints()
            cons.TimeLimit = CInt(Math.Min(requestTimeout.TotalMilliseconds, Integer.MaxValue))
            cons.MaxResults = 0         ' SizeLimit 0: no client side limit (Novell's default is 1000)
            cons.ReferralFollowing = False
            Dim controls As N.LdapControl() = request.Controls.Cast(Of DirectoryControl)().Where(Function(c) c.ServerSide).Select(Function(c) c.to_novell()).ToArray()
            If controls.Length > 0 Then cons.setControls(controls)

            Dim entries As New List(Of SearchResultEntry)
            Dim done As N.LdapResponse = Nothing
            Try
                Dim queue As N.LdapMessageQueue = request.send(con, cons)
                Do
                    Dim m As N.LdapMessage = queue.getResponse()
                    If TypeOf m Is N.LdapSearchResult Then
                        entries.Add(New SearchResultEntry(DirectCast(m, N.LdapSearchResult).Entry))
                    ElseIf TypeOf m Is N.LdapResponse Then
                        done = DirectCast(m, N.LdapResponse)
                    End If      ' continuation references are dropped
                Loop While done Is Nothing
            Catch ex As N.LdapException
                Throw ldap_error(ex.ResultCode, ex.LdapErrorMessage)
            End Try

            ' 81 and up are the client library's own codes (connect error, timeout, ...)
            If done.ResultCode >= 81 Then Throw ldap_error(done.ResultCode, done.ErrorMessage)
            Dim response As DirectoryResponse = request.response(done, entries)
            Select Case done.ResultCode
                Case 0, 5, 6, 9, 10     ' success, compare false/true, referral v2, referral
                    Return response
                Case Else
                    Throw New DirectoryOperationException(response, error_text(done.ResultCode))
            End Select
        End Function

        Public Function BeginSendRequest(request As DirectoryRequest, partialMode As PartialResultProcessing, callback As AsyncCallback, state As Object) As IAsyncResult
            Dim send As Func(Of DirectoryRequest, DirectoryResponse) = AddressOf SendRequest
            Return send.BeginInvoke(request, callback, state)
        End Function

        Public Function EndSendRequest(asyncResult As IAsyncResult) As DirectoryResponse
            Dim send = DirectCast(DirectCast(asyncResult, Runtime.Remoting.Messaging.AsyncResult).AsyncDelegate, Func(Of DirectoryRequest, DirectoryResponse))
            Return send.EndInvoke(asyncResult)
        End Function

        ''' <summary>
        ''' Connects on the first request and again when the connection dropped, and binds when
        ''' AuthType, credential or protocol version differ from the last bind.
        ''' </summary>
        Private Function bound_connection() As N.LdapConnection
            SyncLock sync
                If novell Is Nothing OrElse Not novell.Connected Then
                    close_novell()
                    Dim con As New N.LdapConnection()
                    ' Novell's finalizers can race its reader thread and kill the process, and the one of
                    ' its inner Connection waits for ever for a write lock when the AppDomain unloads.
                    GC.SuppressFinalize(con)
                    GC.SuppressFinalize(inner_connection(con))
                    con.SecureSocketLayer = SessionOptions.SecureSocketLayer
                    Dim port As Integer = If(directory.port > 0, directory.port, If(SessionOptions.SecureSocketLayer, 636, 389))
                    Try
                        SyncLock tlsSync
                            hook_tls()
                            tlsPending = Me
                            Try
                                con.Connect(directory.host, port)
                            Finally
                                tlsPending = Nothing
                            End Try
                        End SyncLock
                    Catch ex As Exception     ' Novell's connect error, or the TLS handshake refused
                        Throw ldap_error(81, Nothing)
                    End Try
                    novell = con
                    SyncLock open
                        open.Add(con)
                    End SyncLock
                    boundAs = Nothing
                End If

                Dim user As String = "", password As String = ""
                If credential IsNot Nothing Then
                    user = If(credential.UserName, "")
                    If Not String.IsNullOrEmpty(credential.Domain) Then user = credential.Domain & "\" & user
                    password = If(credential.Password, "")
                End If
                Select Case authKind
                    Case Protocols.AuthType.Anonymous
                    Case Protocols.AuthType.Basic
                    Case Else
                        ' Novell has no Negotiate, Kerberos, NTLM, ... (it would send the password in
                        ' clear): with a credential they fail. Without one they bind as the Windows
                        ' logon user; the stand-in for that logon session is LEX_LOGON_USER and
                        ' LEX_LOGON_PASSWORD (a simple bind), else the bind is anonymous.
                        If has_credential() Then Throw ldap_error(86, Nothing)
                        user = If(Environment.GetEnvironmentVariable("LEX_LOGON_USER"), "")
                        password = If(Environment.GetEnvironmentVariable("LEX_LOGON_PASSWORD"), "")
                        If user = "" OrElse password = "" Then user = "" : password = ""
                End Select
                Dim bindKey As String = CInt(authKind) & vbNullChar & user & vbNullChar & password & vbNullChar & SessionOptions.ProtocolVersion
                If bindKey <> boundAs Then
                    boundAs = Nothing
                    Try
                        novell.Bind(SessionOptions.ProtocolVersion, user, password, New N.LdapConstraints(CInt(Math.Min(Timeout.TotalMilliseconds, Integer.MaxValue)), False, Nothing, 0))
                    Catch ex As N.LdapException
                        Throw ldap_error(ex.ResultCode, ex.LdapErrorMessage)
                    End Try
                    boundAs = bindKey
                End If
                Return novell
            End SyncLock
        End Function

        Private Sub close_novell()
            If novell Is Nothing Then Return
            Try
                stop_reader(novell)
                novell.Disconnect()
            Catch
            End Try
            SyncLock open
                open.Remove(novell)
            End SyncLock
            novell = Nothing
        End Sub

        ' Connections still open are closed at exit: the reader thread of a TLS connection would
        ' hold up Mono's shutdown for about 40 s.
        Private Shared ReadOnly open As New HashSet(Of N.LdapConnection)

        Shared Sub New()
            AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf close_all
            AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf close_all
        End Sub

        Private Shared Sub close_all(sender As Object, e As EventArgs)
            SyncLock open
                For Each con As N.LdapConnection In open
                    Try
                        stop_reader(con)
                        con.Disconnect()
                    Catch
                    End Try
                Next
            End SyncLock
        End Sub

        ' Novell's Disconnect closes the stream while its reader thread still reads from it; Mono's
        ' SslStream then throws an AggregateException and its NetworkStream an ObjectDisposedException,
        ' which the reader (it catches IOException and ThreadAbortException) lets through, and that ends
        ' the process. So the reader is stopped first: a TLS reader is aborted; on a plain connection the
        ' socket's receive side is shut down, so the reader's read ends at end of stream, an IOException
        ' it catches, and the reader stops on its own.
        ' Novell's internal Connection object behind an LdapConnection.
        Private Shared Function inner_connection(con As N.LdapConnection) As Object
            Return GetType(N.LdapConnection).GetField("conn", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(con)
        End Function

        Private Shared Sub stop_reader(con As N.LdapConnection)
            Dim inner As Object = inner_connection(con)
            If inner Is Nothing Then Return
            Dim reader As Threading.Thread = TryCast(inner.GetType().GetField("reader", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(inner), Threading.Thread)
            If reader Is Nothing OrElse reader Is Threading.Thread.CurrentThread Then Return
            Dim client As Sockets.TcpClient = Nothing
            If Not con.SecureSocketLayer Then client = TryCast(inner.GetType().GetField("socket", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(inner), Sockets.TcpClient)
            If client Is Nothing Then
                reader.Abort()
            Else
                client.Client.Shutdown(Sockets.SocketShutdown.Receive)
            End If
            reader.Join(2000)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            SyncLock sync
                close_novell()
            End SyncLock
            GC.SuppressFinalize(Me)
        End Sub

        ' While the AppDomain unloads or the process ends, Novell's Disconnect can wait for ever on a
        ' reader thread that is already gone, so a connection dropped without Dispose is left to the OS.
        Protected Overrides Sub Finalize()
            If AppDomain.CurrentDomain.IsFinalizingForUnload() OrElse Environment.HasShutdownStarted Then Return
            close_novell()
        End Sub

        Private Shared Function ldap_error(code As Integer, serverMessage As String) As LdapException
            If code = 91 Then code = 81   ' Novell's "Connect Error" is S.DS.P's "server unavailable"
            Return New LdapException(code, error_text(code), serverMessage)
        End Function

        Friend Shared Function error_text(code As Integer) As String
            Select Case code
                Case 49 : Return "The supplied credential is invalid."
                Case 81 : Return "The LDAP server is unavailable."
                Case 85 : Return "The operation was aborted because the client side timeout limit was exceeded."
                Case 86 : Return "The authentication method is not supported."
                Case 87 : Return "The search filter is incorrect."
                Case Else : Return N.LdapException.resultCodeToString(code)
            End Select
        End Function

        ' Novell's SslStream has no validation callback of its own; Mono's default TLS settings give
        ' the one hook that sees the server's certificate. It runs on another thread, so the
        ' connection being opened waits in tlsPending while tlsSync is held around Connect.
        Private Shared ReadOnly tlsSync As New Object
        Private Shared tlsPending As LdapConnection
        Private Shared tlsHooked As Boolean

        Private Shared Sub hook_tls()
            If tlsHooked Then Return
            If MonoTlsSettings.DefaultSettings Is Nothing Then MonoTlsSettings.DefaultSettings = New MonoTlsSettings()
            MonoTlsSettings.DefaultSettings.RemoteCertificateValidationCallback = AddressOf check_certificate
            tlsHooked = True
        End Sub

        Private Shared Function check_certificate(targetHost As String, certificate As X509Certificate, chain As X509Chain, errors As MonoSslPolicyErrors) As Boolean
            Dim con As LdapConnection = tlsPending
            If con IsNot Nothing AndAlso con.SessionOptions.VerifyServerCertificate IsNot Nothing Then
                Return con.SessionOptions.VerifyServerCertificate(con, certificate)
            End If
            Return errors = MonoSslPolicyErrors.None
        End Function
    End Class

End Namespace
