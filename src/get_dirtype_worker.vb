' Works out the directory type of one saved connection profile on a BackgroundWorker and records
' the result. The constructor attaches the DoWork and RunWorkerCompleted handlers. DoWork loads
' server and port from the profile file, checks that the port accepts TCP, reads the rootDSE
' anonymously and passes the gathered attributes to mod_ldap.get_dir_type, leaving the code in
' dirType, where 0 means unknown. The completion handler then saves the result to the profile,
' updates the list icon and decrements the parent's worker count. Option Compare Text makes the
' file's string comparisons case-insensitive.
Option Compare Text

Imports System.ComponentModel.BackgroundWorker
Imports System.Threading

Public Class get_dirtype_worker

    ''' <summary>
    ''' Progress and cancellation are switched off here, so a cancel request is signalled through
    ''' parentLex.dirTypeWorkerCancel, which both handlers check.
    ''' </summary>
    Public workerThread As New System.ComponentModel.BackgroundWorker
    Dim parentLex As lex
    Dim parentProf As System.Windows.Forms.ListView
    Dim linkedAttrCheck As System.Windows.Forms.CheckBox
    Dim profileName As String
    Dim serverName As String
    ''' <summary>
    ''' Kept exactly as read from the profile and converted implicitly to a number when handed to
    ''' BeginConnect.
    ''' </summary>
    Dim portNumber As String
    ''' <summary>
    ''' Written by DoWork and read by the completion handler, which also uses it directly as the
    ''' list item's ImageIndex.
    ''' </summary>
    Public dirType As Integer


    ''' <summary>
    ''' Stores only the parent form, list view, profile name and checkbox; server and port are
    ''' loaded later, inside DoWork.
    ''' </summary>
    Public Sub New(ByVal pLex As lex, ByRef pProf As System.Windows.Forms.ListView, ByVal pName As String, ByVal pDir As String, ByVal linkedAttrCheckVar As System.Windows.Forms.CheckBox)

        ''
        '' Set up the worker
        '' 
        workerThread.WorkerReportsProgress = False
        workerThread.WorkerSupportsCancellation = False
        AddHandler workerThread.DoWork, AddressOf Me.get_dirtype_worker_DoWork
        AddHandler workerThread.RunWorkerCompleted, AddressOf Me.get_dirtype_worker_Completed

        parentLex = pLex
        parentProf = pProf
        profileName = pName
        linkedAttrCheck = linkedAttrCheckVar

    End Sub

    ''
    '' Do the actual work on a different thread
    '' 
    Private Sub get_dirtype_worker_DoWork(ByVal sender As System.Object, _
                                     ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim myVal As String
        Dim rootDSEOperationals() As String
        Dim thisEntry As DirectoryServices.Protocols.SearchResultEntry
        Dim attrib As System.DirectoryServices.Protocols.DirectoryAttribute
        Dim dirTypeAttributesFound As System.Collections.Hashtable
        Dim lookFor() As Object = {}
        Dim sTemp As String
        Dim i As Integer
        Dim SearchBase As DirectoryServices.Protocols.SearchRequest
        Dim sr As DirectoryServices.Protocols.SearchResponse = Nothing

        ' Starts as an empty array with upper bound -1, so the ReDim Preserve below can grow it
        ' from zero and the Length check later can see that nothing was added.
        ReDim rootDSEOperationals(-1)
        ''
        '' The connectivity part..
        '' 
        get_server_and_port(serverName, portNumber)

        If serverName = "" Then
            dirType = 0
            Exit Sub
        End If

        If parentLex.dirTypeWorkerCancel Then
            Exit Sub
        End If

        ' Reachability probe: BeginConnect runs asynchronously while this loop polls every 100 ms
        ' until the socket connects or G_connectTimeout seconds pass, e.g. a value of 5 allows
        ' roughly 50 polls.
        Dim objClient As New System.Net.Sockets.TcpClient
        Dim EndTime As Date = Now
        objClient.BeginConnect(serverName, portNumber, Nothing, Nothing)
        While (Now - EndTime).Seconds < G_connectTimeout
            Thread.Sleep(100)
            My.Application.DoEvents()
            If objClient.Connected Then
                Exit While
            End If
        End While

        If Not objClient.Connected Then
            dirType = 0
            objClient.Close()
            Exit Sub
        End If

        ' The socket only proves reachability; LDAP uses its own connection below.
        objClient.Close()

        If parentLex.dirTypeWorkerCancel Then
            Exit Sub
        End If

        Dim creds As System.Net.NetworkCredential
        Dim id As DirectoryServices.Protocols.LdapDirectoryIdentifier
        Dim connection As DirectoryServices.Protocols.LdapConnection = Nothing
        Try
            ''
            '' Always try unprotected first...
            '' may indicate that an old password is wrong..
            ''
            creds = New System.Net.NetworkCredential("", "")
            ' Host and port are joined as "server:port"; both booleans false mean not fully
            ' qualified and connection-oriented.
            id = New DirectoryServices.Protocols.LdapDirectoryIdentifier(serverName & ":" & portNumber, False, False)
            connection = New DirectoryServices.Protocols.LdapConnection(id, creds, System.DirectoryServices.Protocols.AuthType.Anonymous)
            ''
            '' For v3 servers, we need to set the session...
            '' Otherwise, we can go ahead and search... 
            ''
            Try
                ' An empty base DN with base scope reads the rootDSE; version 3 is tried first,
                ' then version 2 on the same connection.
                connection.SessionOptions.ProtocolVersion = 3
                SearchBase = New DirectoryServices.Protocols.SearchRequest("", "(objectClass=*)", DirectoryServices.Protocols.SearchScope.Base)
                sr = CType(connection.SendRequest(SearchBase), DirectoryServices.Protocols.SearchResponse)
            Catch
                Try
                    connection.SessionOptions.ProtocolVersion = 2
                    SearchBase = New DirectoryServices.Protocols.SearchRequest("", "(objectClass=*)", DirectoryServices.Protocols.SearchScope.Base)
                    sr = CType(connection.SendRequest(SearchBase), DirectoryServices.Protocols.SearchResponse)
                Catch
                    ''
                    '' If the anonymous bind fails, perform an unprotected bind and try again.
                    ''
                    creds = New System.Net.NetworkCredential("", "")
                    ' The fallback identifier carries only the server name, so the library's
                    ' default LDAP port applies instead of the profile's port.
                    connection.Dispose()
                    id = New DirectoryServices.Protocols.LdapDirectoryIdentifier(serverName, False, False)
                    connection = New DirectoryServices.Protocols.LdapConnection(id, creds, System.DirectoryServices.Protocols.AuthType.Anonymous)
                    '' 
                    '' For v3 servers, we need to set the session...
                    '' Otherwise, we can go ahead and search... 
                    ''
                    Try
                        connection.SessionOptions.ProtocolVersion = 3
                        SearchBase = New DirectoryServices.Protocols.SearchRequest("", "(objectClass=*)", DirectoryServices.Protocols.SearchScope.Base)
                        sr = CType(connection.SendRequest(SearchBase), DirectoryServices.Protocols.SearchResponse)
                    Catch
                        Try
                            connection.SessionOptions.ProtocolVersion = 2
                            SearchBase = New DirectoryServices.Protocols.SearchRequest("", "(objectClass=*)", DirectoryServices.Protocols.SearchScope.Base)
                            sr = CType(connection.SendRequest(SearchBase), DirectoryServices.Protocols.SearchResponse)
                        Catch ex As Exception
                            ' All four attempts failed; Exit Sub still runs the Finally below, so
                            ' the connection is disposed.
                            dirType = 0
                            Exit Sub
                        End Try
                    End Try
                End Try
            End Try


            ''
            '' We should have the results from the search now...
            'So lets parse the first entry (should be only entry from base search..)
            '' 
            If sr.Entries.Count = 0 Then
                dirType = 0
                Exit Sub
            End If
            ' Collects every rootDSE attribute by name with mod_helper.ciComparer; a duplicate
            ' name would make Add throw, ending in the outer Catch with type 0.
            dirTypeAttributesFound = New System.Collections.Hashtable(mod_helper.ciComparer)
            For Each attrib In sr.Entries(0).Attributes.Values
                mod_ldap.get_attribute_values(attrib, lookFor, True)
                dirTypeAttributesFound.Add(attrib.Name, lookFor)
            Next
            ''
            '' Next set up the default operational attributes for rootDSE query
            '' make sure that all of the default operationals are included..
            ''
            For i = 0 To lexc.C_rootDSEOperationals.Length - 1
                Dim found As Boolean = False
                For Each sTemp In dirTypeAttributesFound.Keys
                    If LCase(lexc.C_rootDSEOperationals(i)) = LCase(sTemp) Then
                        found = True
                        Exit For
                    End If
                Next
                If Not found Then
                    ReDim Preserve rootDSEOperationals(UBound(rootDSEOperationals) + 1)
                    rootDSEOperationals(UBound(rootDSEOperationals)) = lexc.C_rootDSEOperationals(i)
                End If
            Next

            ' Same v3, v2 and port-less fallback sequence, now naming the missing attributes;
            ' failure here is not fatal and only sets sr to Nothing.
            Try
                connection.SessionOptions.ProtocolVersion = 3
                SearchBase = New DirectoryServices.Protocols.SearchRequest("", "(objectClass=*)", DirectoryServices.Protocols.SearchScope.Base, rootDSEOperationals)
                sr = CType(connection.SendRequest(SearchBase), DirectoryServices.Protocols.SearchResponse)
            Catch
                Try
                    connection.SessionOptions.ProtocolVersion = 2
                    SearchBase = New DirectoryServices.Protocols.SearchRequest("", "(objectClass=*)", DirectoryServices.Protocols.SearchScope.Base, rootDSEOperationals)
                    sr = CType(connection.SendRequest(SearchBase), DirectoryServices.Protocols.SearchResponse)
                Catch
                    ''
                    '' If the anonymous bind fails, perform an unprotected bind and try again.
                    ''
                    creds = New System.Net.NetworkCredential("", "")
                    connection.Dispose()
                    id = New DirectoryServices.Protocols.LdapDirectoryIdentifier(serverName, False, False)
                    connection = New DirectoryServices.Protocols.LdapConnection(id, creds, System.DirectoryServices.Protocols.AuthType.Anonymous)
                    '' 
                    '' For v3 servers, we need to set the session...
                    '' Otherwise, we can go ahead and search... 
                    ''
                    Try
                        connection.SessionOptions.ProtocolVersion = 3
                        SearchBase = New DirectoryServices.Protocols.SearchRequest("", "(objectClass=*)", DirectoryServices.Protocols.SearchScope.Base, rootDSEOperationals)
                        sr = CType(connection.SendRequest(SearchBase), DirectoryServices.Protocols.SearchResponse)
                    Catch
                        Try
                            connection.SessionOptions.ProtocolVersion = 2
                            SearchBase = New DirectoryServices.Protocols.SearchRequest("", "(objectClass=*)", DirectoryServices.Protocols.SearchScope.Base, rootDSEOperationals)
                            sr = CType(connection.SendRequest(SearchBase), DirectoryServices.Protocols.SearchResponse)
                        Catch
                            sr = Nothing
                        End Try
                    End Try
                End Try
            End Try

            ' Only attributes that were missing are requested, so merging them normally adds new
            ' keys; an empty request list or a failed search keeps just the first search's
            ' attributes.
            If rootDSEOperationals.Length > 0 AndAlso sr IsNot Nothing AndAlso sr.Entries.Count <> 0 Then
                For Each attrib In sr.Entries(0).Attributes.Values
                    mod_ldap.get_attribute_values(attrib, lookFor, True)
                    dirTypeAttributesFound.Add(attrib.Name, lookFor)
                Next
            End If

            ' The type code is decided from the combined attribute set.
            dirType = mod_ldap.get_dir_type(dirTypeAttributesFound)

        Catch
            ' Any other failure, such as a malformed response, also reports type 0.
            dirType = 0
        Finally
            If connection IsNot Nothing Then connection.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Runs after DoWork finishes; BackgroundWorker raises this on the starting thread's context,
    ''' which is what allows the form controls below to be touched when the worker was started from
    ''' the UI thread.
    ''' </summary>
    Private Sub get_dirtype_worker_Completed(ByVal sender As System.Object, _
                                     ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        Dim thisItem As System.Windows.Forms.ListViewItem
        Dim linkedAttrDefault As Boolean = False

        ' A cancelled run leaves profile, icon and worker count untouched.
        If parentLex.dirTypeWorkerCancel Then
            '' 
            '' this is our fake worker callback..  just die
            '' 
            Exit Sub
        End If

        ' Only a known type is saved: the code goes to profile field 13 and the linked-attribute
        ' default, as "1" or "0", to field 17.
        If dirType <> 0 Then
            linkedAttrDefault = mod_ldap.linked_attribute_handling_default(dirType)

            mod_helper.update_profile(profileName, G_storePath, 13, CStr(dirType))
            mod_helper.update_profile(profileName, G_storePath, 17, IIf(linkedAttrDefault, "1", "0"))
        End If

        ' Profiles are matched by item text, case-insensitively under Option Compare Text.
        For Each thisItem In parentProf.Items
            If thisItem.Text = profileName Then
                thisItem.ImageIndex = dirType
                If Not IsNothing(linkedAttrCheck) Then
                    If thisItem.Selected Then
                        ' Changed only when this profile is selected; with type 0,
                        ' linkedAttrDefault stays False, so the box is cleared.
                        linkedAttrCheck.Checked = CBool(dirType <> 0 And _
                                                        linkedAttrDefault)
                    End If
                End If

                ' The count drops only when the profile's item is still in the list.
                parentLex.dirTypeWorkerCount -= 1
                ' The status label is hidden only after the last worker finishes and only if it
                ' still shows this message, so other messages are left in place.
                If parentLex.dirTypeWorkerCount = 0 And _
                    parentLex.lbl_status1.Text = _
                    "Evaluate directory type..." Then
                    parentLex.lbl_status1.Text = ""
                    parentLex.lbl_status1.Visible = False
                End If

                Exit Sub 'Found our profile...we're done.
            End If
        Next

    End Sub


    ''
    '' load server and port from disk file
    '' 
    Public Sub get_server_and_port(ByRef server As String, ByRef port As String)

        Dim profileString As String
        Dim linesArray() As String

        ' Cleared first so that every early exit hands back a blank server, which DoWork treats as
        ' failure.
        server = ""
        port = ""

        Try
            ' The file is G_storePath followed by "LEXProfile-", the profile name and ".ini"; read
            ' errors simply leave server and port blank.
            profileString = mod_helper.read_prof_data(G_storePath & "LEXProfile-" & profileName & ".ini").Trim
            profileString = profileString.TrimEnd(New Char() {Chr(13)}).TrimEnd(New [Char]() {})
            profileString = profileString.TrimEnd(New [Char]() {Chr(10)})
        Catch
            Exit Sub
        End Try

        ' After CRLF splitting, line one must match the header (compared case-insensitively), line
        ' two is the server and line three the port.
        linesArray = Split(profileString, vbCrLf)
        If linesArray(0) <> "LEX LDAP connection profile [v4]" Then
            Exit Sub
        End If

        server = linesArray(1)
        port = linesArray(2)

    End Sub


End Class
