' Loading the dialog starts a one-shot timer whose tick searches first for Active Directory domain
' controllers and then for Novell eDirectory servers, showing each stage in a progress label, and
' then swaps the progress display for one or two list views. AD discovery combines an LDAP query
' against the logon server's configuration partition with nslookup SRV lookups across DNS suffixes
' taken from the check string and the TCP/IP registry settings. eDirectory discovery reads server
' names from Novell and NetWare registry keys. Both searches wrap their results in NormSortWrapper
' items held in sortArrayAD and sortArrayEDir, and only switch_to_listviews moves them into the
' lists. The shared canceled flag is set when the form closes and is polled between stages. The
' caller reads selectedServer, selectedDomainBase and selectedWasCurrentCreds after an OK result,
' while Abort means nothing was found.
Option Compare Text
Option Explicit On
Option Infer On

Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Math
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.DirectoryServices.Protocols

#Region "dlg_connect_detect namespace"
Partial Public Class dlg_connect_detect

#Region "variables"
    ''' <summary>
    ''' Form the dialog is centered over at load, and which is re-enabled and brought to the front
    ''' on close.
    ''' </summary>
    Private parentControl As Form
    ''' <summary>
    ''' Set only when the form is closing; the tick handler and both searches check it at each stage
    ''' and return early, so a closed dialog stops searching at its next checkpoint.
    ''' </summary>
    Private canceled As Boolean = False
    ''' <summary>
    ''' Host or domain name from the caller; search_ad_servers adds its domain part to the DNS
    ''' suffixes it queries and may overwrite it with a DNS-resolved host name.
    ''' </summary>
    Private checkString As String = ""

    ''' <summary>
    ''' Results of the two searches, set by worker_Tick; switch_to_listviews uses them to pick the
    ''' layout and to decide which lists to fill.
    ''' </summary>
    Public adFound As Boolean
    Public edirFound As Boolean

    ''' <summary>
    ''' Sort column and direction for the AD list, used by both column clicks and the initial fill;
    ''' sortArrayAD collects the items from search_ad_servers until switch_to_listviews loads them.
    ''' </summary>
    Dim sortColumnAD As Integer = 0
    Dim sortArrayAD As New ArrayList
    Dim sortAscAD As Boolean = True

    ''' <summary>
    ''' eDirectory equivalents; nothing here changes these, so the eDirectory list is always sorted
    ''' on column 0 ascending.
    ''' </summary>
    Dim sortColumnEDir As Integer = 0
    Dim sortArrayEDir As New ArrayList
    Dim sortAscEDir As Boolean = True

    ''' <summary>
    ''' Outputs for the caller, filled by lst_SelectedIndexChanged; they keep their last values when
    ''' the selection is later cleared.
    ''' </summary>
    Public selectedServer As String = ""
    Public selectedWasCurrentCreds As Boolean = False
    Public selectedDomainBase As String = ""
#End Region

#Region "public methods"
    ''' <summary>
    ''' Stores the parent form and check string for the later stages; the progress label starts
    ''' empty until the first search stage writes to it.
    ''' </summary>
    Public Sub New(ByVal parentControlVar As Form, ByVal checkStringVar As String)

        'initialize our component
        InitializeComponent()

        'set parent and check string
        parentControl = parentControlVar
        checkString = checkStringVar

        'clear controls
        lbl_progress.Text = ""

    End Sub
#End Region

#Region "private methods"

#Region "lifecycle"
    ''' <summary>
    ''' Centers the dialog over the parent, then starts the worker timer, so the search runs on the
    ''' UI thread from a tick after loading instead of inside the constructor.
    ''' </summary>
    Private Sub dlg_connect_detect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'move to parent center
        Me.Location = New Point(parentControl.Location.X + (parentControl.Width / 2) - (Me.Width / 2), parentControl.Location.Y + (parentControl.Height / 2) - (Me.Height / 2))

        'start the worker
        worker.Enabled = True
        worker.Start()

    End Sub

    ''' <summary>
    ''' Setting canceled first lets a search that is pumping messages through DoEvents see the close
    ''' and return; the parent is re-enabled and made topmost for a moment so it comes to the front
    ''' before it gets focus.
    ''' </summary>
    Private Sub dlg_connect_detect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'set the worker to stop
        canceled = True

        'stop the worker
        worker.Stop()
        worker.Enabled = False

        'focus on the parent dialog
        parentControl.Enabled = True
        parentControl.TopMost = True
        parentControl.Focus()
        parentControl.TopMost = False

    End Sub

    ''' <summary>
    ''' F1 calls online_help for this form; other keys are ignored.
    ''' </summary>
    Private Sub dlg_connect_detect_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                Call online_help(Me, 106010100)
        End Select
    End Sub
#End Region

#Region "events"
    ''' <summary>
    ''' OK keeps whatever lst_SelectedIndexChanged last stored in the selected fields.
    ''' </summary>
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel button shown during the search; closing runs FormClosing, which sets canceled.
    ''' </summary>
    Private Sub btn_wait_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_wait_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared by both lists with a late-bound sender; a double-click that leaves a selection acts
    ''' like OK.
    ''' </summary>
    Private Sub lst_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lst_ad.DoubleClick, lst_edir.DoubleClick
        If sender.SelectedItems.Count <> 0 Then
            btn_ok_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub lst_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lst_ad.SelectedIndexChanged, lst_edir.SelectedIndexChanged
        If sender.SelectedItems.Count <> 0 Then

            'get server
            selectedServer = sender.SelectedItems(0).Text
            ' In AD rows column 1 holds the domain: server DC1 in corp.local gives selectedServer
            ' DC1.corp.local and selectedDomainBase DC=corp,DC=local. The Tag is True only for
            ' servers found through the LDAP query, which bound with Negotiate and no explicit
            ' credentials.
            If sender.Equals(lst_ad) Then
                If sender.SelectedItems(0).SubItems(1).Text <> "" Then
                    selectedServer = selectedServer & "." & sender.SelectedItems(0).SubItems(1).Text
                End If
                selectedDomainBase = "DC=" & Replace(sender.SelectedItems(0).SubItems(1).Text, ".", ",DC=")
                selectedWasCurrentCreds = sender.SelectedItems(0).Tag
            Else
                ' eDirectory rows have no domain column, so they give no base DN and no
                ' current-credential flag.
                selectedDomainBase = ""
                selectedWasCurrentCreds = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Clicking the current sort column flips the direction and a new column starts ascending.
    ''' Items are copied into NormSortWrapper objects, sorted with NormSortWrapper.SortComparer, and
    ''' added back while redraw is suspended.
    ''' </summary>
    Private Sub lst_ad_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_ad.ColumnClick
        Dim intI As Integer, intCount As Integer = lst_ad.Items.Count

        'set the cursor
        Me.Cursor = Cursors.WaitCursor

        'set sorting metadata
        If e.Column = sortColumnAD Then
            sortAscAD = Not (sortAscAD)
        Else
            'set the sort column to the new one
            sortColumnAD = e.Column
            sortAscAD = True
        End If

        'clean up selected items
        If lst_ad.SelectedItems.Count > 1 Then
            ' A multi-selection is dropped; a single selection survives the rebuild and is
            ' scrolled into view afterwards.
            lst_ad.SelectedItems.Clear()
        End If

        'turn off redraw during sort
        lst_ad.BeginUpdate()

        'load the sort array
        Dim arrayTemp As New ArrayList
        For intI = 0 To intCount - 1
            arrayTemp.Add(New NormSortWrapper(lst_ad.Items.Item(intI)))
        Next

        'sort the array
        arrayTemp.Sort(0, arrayTemp.Count, New NormSortWrapper.SortComparer(sortAscAD, sortColumnAD, 0))

        'add the items to the listview from the array
        lst_ad.Items.Clear()
        ' intCount was taken before Clear, so it still matches the number of wrappers in
        ' arrayTemp.
        For intI = 0 To intCount - 1
            lst_ad.Items.Add(CType(arrayTemp(intI), NormSortWrapper).sortItem)
        Next

        'make sure that if something is already selected, it is highlighted
        If lst_ad.SelectedItems.Count = 1 Then
            lst_ad.SelectedItems(0).EnsureVisible()
        End If

        'turn on redraw
        lst_ad.EndUpdate()

        'set the cursor
        Me.Cursor = Cursors.Default

    End Sub
#End Region

    ''' <summary>
    ''' Runs once after both searches: hides the progress controls, lets the result panel fill a now
    ''' sizable form, sizes the form for one or two lists and loads the collected arrays in sorted
    ''' order.
    ''' </summary>
    Public Sub switch_to_listviews()

        lbl.Visible = False
        pgb.Visible = False
        btn_wait_cancel.Visible = False
        lbl_progress.Visible = False
        pnl_main.Dock = DockStyle.Fill
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable

        ' With nothing found the dialog closes with Abort, which the caller can tell apart from
        ' Cancel.
        If Not adFound AndAlso Not edirFound Then

            'if we didn't find either, we need to destroy the form
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()

        Else

            'set sizes based on what we've found
            If Not (adFound AndAlso edirFound) Then

                'size and sort
                Me.Size = New Size(544, 190)
                Me.MinimumSize = New Size(544, 145)
                ' When only one kind was found, the other kind's row in pnl_main gets height 0 and
                ' the form uses the shorter size, so one list fills the panel and takes focus.
                If Not adFound Then
                    pnl_main.RowStyles(0).Height = 0
                    lst_edir.Select()
                    lst_edir.Focus()
                Else
                    pnl_main.RowStyles(1).Height = 0
                    lst_ad.Select()
                    lst_ad.Focus()
                End If
            Else

                'size and sort
                Me.Size = New Size(544, 302)
                Me.MinimumSize = New Size(544, 232)
                lst_ad.Select()
                lst_ad.Focus()
            End If

        End If

        'sort lists
        If adFound Then
            ' Sorted with the current AD sort state (column 0 ascending unless a column click
            ' changed it) before the items go into lst_ad.
            sortArrayAD.Sort(0, sortArrayAD.Count, New NormSortWrapper.SortComparer(sortAscAD, sortColumnAD, 0))
            lst_ad.BeginUpdate()
            lst_ad.Items.Clear()
            For intI As Integer = 0 To sortArrayAD.Count - 1
                lst_ad.Items.Add(CType(sortArrayAD(intI), NormSortWrapper).sortItem)
            Next
            lst_ad.EndUpdate()
        End If
        If edirFound Then
            sortArrayEDir.Sort(0, sortArrayEDir.Count, New NormSortWrapper.SortComparer(sortAscEDir, sortColumnEDir, 0))
            lst_edir.BeginUpdate()
            lst_edir.Items.Clear()
            For intI As Integer = 0 To sortArrayEDir.Count - 1
                lst_edir.Items.Add(CType(sortArrayEDir(intI), NormSortWrapper).sortItem)
            Next
            lst_edir.EndUpdate()
        End If

        'show the panel
        pnl_main.Visible = True

    End Sub

    ''' <summary>
    ''' The timer serves as a one-shot trigger: it is stopped first so the long search inside this
    ''' handler cannot fire again on the next interval. canceled is checked between the AD search,
    ''' the eDirectory search and the list display, so closing the form mid-search skips the
    ''' remaining stages.
    ''' </summary>
    Private Sub worker_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles worker.Tick

        'start by setting the worker to disabled
        worker.Stop()
        worker.Enabled = False

        'check for canceled
        If canceled Then Exit Sub

        'search for AD servers
        adFound = search_ad_servers()

        'check for canceled
        If canceled Then Exit Sub

        'get novell status
        edirFound = search_edir_servers()

        'check for canceled
        If canceled Then Exit Sub

        'deal with listviews
        Call switch_to_listviews()

    End Sub
    ''' <summary>
    ''' Finds domain controllers in two phases, LDAP against the logon server and then DNS SRV
    ''' lookups, and merges both into hashServersFound. Each value there is an array of domain,
    ''' site, global catalog flag, root-domain marker and LDAP-origin flag. Returns True and fills
    ''' sortArrayAD when either phase found at least one server; an early cancel exits with False.
    ''' </summary>
    Function search_ad_servers() As Boolean
        Dim hashServersFound As Hashtable
        Dim hashGCFound As Hashtable
        Dim intI As Integer
        Dim swTCP As TcpClient
        Dim startDate As Date
        Dim ldapFound As Boolean
        Dim server As String
        Dim mydomain As String
        Dim rootDomain As String
        Dim domain As String
        Dim site As String
        Dim current As Boolean
        Dim connection As LdapConnection = Nothing
        Dim directory As LdapDirectoryIdentifier = Nothing
        Dim requestLDAP As SearchRequest = Nothing
        Dim answerLDAP As SearchResponse = Nothing
        Dim answerLDAP2 As SearchResponse = Nothing
        Dim entryLDAP As SearchResultEntry
        Dim dirAttr As DirectoryServices.Protocols.DirectoryAttribute
        Dim valueArray() As Object = New Object(-1) {}
        Dim hashAttr As Hashtable = Nothing
        Dim rmatch As System.Text.RegularExpressions.Match
        Dim strTag As String
        Dim strTempPath As String
        Dim strTempFile As String
        Dim strData() As String
        Dim regx As System.Text.RegularExpressions.Regex
        Dim hashDomains As Hashtable
        Dim keySub As Microsoft.Win32.RegistryKey
        Dim ifaceCount As Integer
        Dim dnsSuffix() As String

        'get connection var set
        ldapFound = True

        'reset values
        mydomain = ""
        rootDomain = ""
        current = False

        'create hashtables
        hashServersFound = New Hashtable
        hashGCFound = New Hashtable
        hashDomains = New Hashtable

        'create listview objects variable
        Dim lvItem As ListViewItem = Nothing

        If canceled Then
            Exit Function
        End If

        'check ADS available
        lbl_progress.Text = "Searching for AD Domain Controllers (with LDAP)..."
        lbl_progress.Update()
        ' LOGONSERVER such as \\DC1 becomes DC1, and a dotted name keeps only its first label;
        ' this name is the LDAP target and is later compared with server names to mark the logon
        ' server.
        mydomain = Split(Replace(Environ("LOGONSERVER"), "\\", ""), ".")(0)
        If IsNothing(mydomain) Then
            mydomain = ""
        End If

        'try for port availability
        swTCP = New TcpClient
        ' Probes TCP 389 on the logon server before any LDAP call, polling every 100 ms and
        ' pumping messages so Cancel works, until it connects, is canceled, or the Seconds part of
        ' the elapsed time reaches G_connectTimeout. No connection skips the LDAP phase.
        startDate = Now
        swTCP.BeginConnect(mydomain, 389, Nothing, Nothing)
        Do While (Now - startDate).Seconds < G_connectTimeout
            Thread.Sleep(100)
            My.Application.DoEvents()
            If canceled Then
                swTCP.Close()
                Exit Function
            End If
            If swTCP.Connected Then
                Exit Do
            End If
        Loop
        If Not swTCP.Connected Then
            ldapFound = False
        End If
        swTCP.Close()
        If ldapFound Then

            'try for connection
            Try

                'set ldap objects
                directory = New LdapDirectoryIdentifier(mydomain & ":389", False, False)
                connection = New LdapConnection(directory)

                'handle differing protocols
                Try

                    'set connection auth and version
                    connection.AuthType = DirectoryServices.Protocols.AuthType.Negotiate
                    connection.SessionOptions.ProtocolVersion = 3

                    'create search object
                    requestLDAP = New SearchRequest("", "(objectClass=*)", DirectoryServices.Protocols.SearchScope.Base)

                    'send request
                    answerLDAP = CType(connection.SendRequest(requestLDAP), SearchResponse)
                Catch
                    Try

                        'set connection auth and version
                        connection.SessionOptions.ProtocolVersion = 2

                        'create search object
                        requestLDAP = New SearchRequest("", "(objectClass=*)", DirectoryServices.Protocols.SearchScope.Base)

                        'send request
                        answerLDAP = CType(connection.SendRequest(requestLDAP), SearchResponse)
                    Catch
                        ldapFound = False
                    End Try
                End Try
                ' OrElse keeps answerLDAP from being read when both attempts failed.
                If Not ldapFound OrElse answerLDAP.Entries.Count = 0 Then

                    'we can't do an LDAP check
                    ldapFound = False

                Else

                    'we're set
                    hashAttr = New Hashtable(ciComparer)

                    'get answer entry
                    For Each dirAttr In answerLDAP.Entries(0).Attributes.Values
                        get_attribute_values(dirAttr, valueArray, True)
                        hashAttr.Add(dirAttr.Name, valueArray)
                    Next

                    'finalize
                    ldapFound = hashAttr.ContainsKey("configurationNamingContext")

                End If

            Catch
                ldapFound = False
            End Try

            'checkpoint
            If canceled Then
                ' The connection is released before the early exit.
                If connection IsNot Nothing Then connection.Dispose()
                Exit Function
            End If

            'start authenticated connection
            If ldapFound Then

                'get the root domain from the configuration naming context
                rootDomain = Replace(LCase(hashAttr("configurationNamingContext")(0)), "cn=configuration,dc=", "")
                rootDomain = Replace(rootDomain, ",dc=", ".")

                'enumerate available LDAP
                If ldapFound Then

                    'try for connection
                    Try

                        'we're set
                        requestLDAP = New SearchRequest("CN=Sites," & hashAttr("configurationNamingContext")(0), "(objectClass=nTDSDSA)", DirectoryServices.Protocols.SearchScope.Subtree, "msDS-HasDomainNCs", "options")

                        'send request
                        answerLDAP = CType(connection.SendRequest(requestLDAP), SearchResponse)

                        'get answer entry
                        For Each entryLDAP In answerLDAP.Entries

                            'reset vals
                            current = False
                            domain = ""

                            'get values
                            For Each dirAttr In entryLDAP.Attributes.Values
                                get_attribute_values(dirAttr, valueArray, True)
                                Select Case dirAttr.Name.ToLower
                                    Case "options"
                                        ' Bit 1 of an nTDSDSA options value marks a global
                                        ' catalog; the flag stored as current later fills the GC
                                        ' column.
                                        If valueArray.Length = 1 AndAlso (CInt(valueArray(0)) And 1) Then
                                            current = True
                                        Else
                                            current = False
                                        End If
                                    ' Option Compare Text lets this Select Case match the
                                    ' lowercased attribute name despite the mixed case of the
                                    ' label; the first naming context DC=corp,DC=local becomes
                                    ' corp.local.
                                    Case "msDS-hasDomainNcs"
                                        If valueArray.Length > 0 Then
                                            domain = Replace(valueArray(0).ToLower, "dc=", "")
                                            domain = Replace(domain, ",", ".")
                                        End If
                                End Select
                            Next

                            'get server and site
                            server = entryLDAP.DistinguishedName.Substring(20)
                            server = Split(server, ",")(0).ToLower
                            site = Mid(entryLDAP.DistinguishedName, InStr(entryLDAP.DistinguishedName.ToLower, ",cn=servers,") + 15)
                            ' Replacing each escaped comma with two dots keeps the length the same
                            ' but hides it from InStr, so a site name with a comma in it is not
                            ' cut short.
                            site = Strings.Left(site, InStr(Replace(site, "\,", ".."), ",") - 1)

                            'if the domain is blank, we should try to get the domain
                            If domain = "" Then
                                ' With no domain from msDS-HasDomainNCs, reads dNSHostName from
                                ' the server object (the DN minus CN=NTDS Settings,) and drops the
                                ' first label, so dc1.corp.local gives corp.local. hashAttr is
                                ' reused because the rootDSE values are no longer read, and any
                                ' error leaves the domain blank.
                                Try

                                    'we're set
                                    requestLDAP = New SearchRequest(entryLDAP.DistinguishedName.Substring(17), "(objectClass=*)", DirectoryServices.Protocols.SearchScope.Base, "dNSHostName")

                                    'send request
                                    answerLDAP2 = CType(connection.SendRequest(requestLDAP), SearchResponse)

                                    'reset entries
                                    hashAttr.Clear()

                                    'get attributes
                                    If answerLDAP2.Entries.Count > 0 Then

                                        'we have an answer, get domain
                                        For Each dirAttr In answerLDAP2.Entries(0).Attributes.Values
                                            get_attribute_values(dirAttr, valueArray, True)
                                            hashAttr.Add(dirAttr.Name, valueArray)
                                        Next

                                        'get the answer
                                        If hashAttr.ContainsKey("dNSHostname") Then
                                            domain = hashAttr("dNSHostname")(0)
                                            If InStr(domain, ".") > 0 Then
                                                domain = Mid(domain, InStr(domain, ".") + 1)
                                            End If
                                        End If
                                    End If
                                Catch
                                End Try
                            End If

                            'add the server
                            If Not hashServersFound.ContainsKey(server.ToUpper & " " & domain) Then
                                hashServersFound.Add(server.ToUpper & " " & domain, {domain, site, current, IIf(LCase(domain) = LCase(rootDomain), "x", ""), True})
                            End If
                        Next
                    Catch
                        ldapFound = False
                    End Try

                End If

            End If

        End If

        If connection IsNot Nothing Then connection.Dispose()

        'checkpoint
        If canceled Then Exit Function

        'nslookups
        lbl_progress.Text = "Searching for AD Domain Controllers (with DNS)..."
        lbl_progress.Update()

        'set temp directory
        strTempPath = Environ("Temp")
        If IsNothing(strTempPath) OrElse strTempPath = "" Then
            Return False
        End If
        If Strings.Left(strTempPath, 1) <> "\" Then
            strTempPath = strTempPath & "\"
        End If

        'check for domain in checkstring
        If checkString.Length > 0 Then
            If checkString.Contains(".") Then
                If Not hashDomains.ContainsKey(checkString) Then
                    hashDomains.Add(checkString, 0)
                End If
            Else
                Try
                    checkString = Dns.GetHostEntry(checkString).HostName
                Catch
                End Try
            End If
            If checkString.Contains(".") AndAlso Not checkString.EndsWith(".") Then
                checkString = checkString.Substring(Me.checkString.IndexOf(".") + 1)
                If Not hashDomains.ContainsKey(checkString) Then
                    hashDomains.Add(checkString, 0)
                End If
            End If
        End If

        'get information from registry
        rootDomain = "???"

        'get domain
        Try
            domain = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\", "Domain", ""))
        Catch
            domain = ""
        End Try
        If Not IsNothing(domain) AndAlso domain <> "" Then
            domain = Trim(domain)
            If Strings.Right(domain, 1) = "." Then
                domain = Strings.Left(domain, Len(domain) - 1)
            End If
            Do While InStr(domain, ".") > 0
                If Not hashDomains.ContainsKey(domain) Then
                    hashDomains.Add(domain, 0)
                End If
                domain = Mid(domain, InStr(domain, ".") + 1)
            Loop
        End If

        'get DHCP domain
        Try
            domain = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\", "DhcpDomain", ""))
        Catch
            domain = ""
        End Try
        If Not IsNothing(domain) AndAlso domain <> "" Then
            domain = Trim(domain)
            If Strings.Right(domain, 1) = "." Then
                domain = Strings.Left(domain, Len(domain) - 1)
            End If
            Do While InStr(domain, ".") > 0
                If Not hashDomains.ContainsKey(domain) Then
                    hashDomains.Add(domain, 0)
                End If
                domain = Mid(domain, InStr(domain, ".") + 1)
            Loop
        End If

        'check search list
        Try
            ' SearchList is comma-separated; each entry is trimmed and expanded like the domain
            ' values.
            server = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\", "SearchList", ""))
        Catch
            server = ""
        End Try
        If Not IsNothing(server) AndAlso server <> "" Then
            For intI = 0 To UBound(Split(server, ",")) Step 1
                domain = Trim(Split(server, ",")(intI))
                If Strings.Right(domain, 1) = "." Then
                    domain = Strings.Left(domain, Len(domain) - 1)
                End If
                Do While InStr(domain, ".") > 0
                    If Not hashDomains.ContainsKey(domain) Then
                        hashDomains.Add(domain, 0)
                    End If
                    domain = Mid(domain, InStr(domain, ".") + 1)
                Loop
            Next
        End If

        'check interfaces
        Try

            'get keys
            keySub = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces\")

            'set currentkey
            dnsSuffix = keySub.GetSubKeyNames
            For ifaceCount = 0 To UBound(dnsSuffix) Step 1

                'DNS domain
                Try
                    domain = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces\" & dnsSuffix(ifaceCount) & "\", "Domain", ""))
                Catch
                    domain = ""
                End Try
                If Not IsNothing(domain) AndAlso domain <> "" Then
                    domain = Trim(domain)
                    If Strings.Right(domain, 1) = "." Then
                        domain = Strings.Left(domain, Len(domain) - 1)
                    End If
                    Do While InStr(domain, ".") > 0
                        If Not hashDomains.ContainsKey(domain) Then
                            hashDomains.Add(domain, 0)
                        End If
                        domain = Mid(domain, InStr(domain, ".") + 1)
                    Loop
                End If

                'DHCP domain
                Try
                    domain = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces\" & dnsSuffix(ifaceCount) & "\", "DhcpDomain", ""))
                Catch
                    domain = ""
                End Try
                If Not IsNothing(domain) AndAlso domain <> "" Then
                    domain = Trim(domain)
                    If Strings.Right(domain, 1) = "." Then
                        domain = Strings.Left(domain, Len(domain) - 1)
                    End If
                    Do While InStr(domain, ".") > 0
                        If Not hashDomains.ContainsKey(domain) Then
                            hashDomains.Add(domain, 0)
                        End If
                        domain = Mid(domain, InStr(domain, ".") + 1)
                    Loop
                End If
            Next
            keySub.Close()

        Catch
        End Try

        'start nslookups
        For Each domain In hashDomains.Keys

            'check cancel
            If canceled Then
                Exit Function
            End If

            'loop through GC addresses from SRV records
            Try

                'set filenames and temp file
                strTempFile = strTempPath & "LEX_" & DateAndTime.Now.Ticks & ".tmp"

                'run nslookup into the temp file
                If System.Text.RegularExpressions.Regex.IsMatch(domain, "^[A-Za-z0-9._-]+$") AndAlso run("cmd.exe", "/c " & """" & "nslookup -type=SRV _gc._tcp." & domain & "> " & """" & strTempFile & """" & """", True, True, Nothing) = 0 Then

                    'get our data from the temp file
                    strData = Split(My.Computer.FileSystem.ReadAllText(strTempFile), vbCrLf)

                    'run through our file and look for server names
                    For intI = 0 To strData.Length - 1

                        'check for lines with servers
                        regx = New System.Text.RegularExpressions.Regex("^\s*(svr|SVR|Svr).*=\s*(?<server>.*)$")

                        'get our match
                        rmatch = regx.Match(strData(intI))
                        If rmatch.Success Then

                            'add
                            server = UCase(Split(rmatch.Groups("server").Value, ".")(0))
                            If Not hashGCFound.ContainsKey(server) Then
                                hashGCFound.Add(server, 0)
                            End If
                        End If
                    Next
                End If

                'delete temp file
                My.Computer.FileSystem.DeleteFile(strTempFile)

            Catch
            End Try
        Next

        'start nslookups
        For Each domain In hashDomains.Keys

            'check cancel
            If canceled Then
                Exit Function
            End If

            'loop through LDAP addresses from SRV records
            Try

                'set filenames and temp file
                strTempFile = strTempPath & "LEX_" & DateAndTime.Now.Ticks & ".tmp"

                'run nslookup into the temp file
                If System.Text.RegularExpressions.Regex.IsMatch(domain, "^[A-Za-z0-9._-]+$") AndAlso run("cmd.exe", "/c " & """" & "nslookup -type=SRV _ldap._tcp." & domain & "> " & """" & strTempFile & """" & """", True, True, Nothing) = 0 Then

                    'get our data from the temp file
                    strData = Split(My.Computer.FileSystem.ReadAllText(strTempFile), vbCrLf)

                    'run through our file and look for server names
                    For intI = 0 To strData.Length - 1

                        'check for lines with servers
                        regx = New System.Text.RegularExpressions.Regex("^\s*(svr|SVR|Svr).*=\s*(?<server>.*)$")

                        'get our match
                        rmatch = regx.Match(strData(intI))
                        If rmatch.Success Then

                            'add
                            server = UCase(Split(rmatch.Groups("server").Value, ".")(0))
                            If Not hashServersFound.ContainsKey(server.ToUpper & " " & domain) Then
                                hashServersFound.Add(server.ToUpper & " " & domain, {domain, "?", hashGCFound.ContainsKey(server), "?", False})
                            End If
                        End If
                    Next
                End If

                'delete temp file
                My.Computer.FileSystem.DeleteFile(strTempFile)

            Catch
            End Try
        Next

        'checkpoint
        ldapFound = hashServersFound.Count > 0

        'check for canceled
        If canceled Then Exit Function

        'sort through AD servers
        If ldapFound Then

            'do we have servers?
            For Each strTag In hashServersFound.Keys

                ' Columns are the name (the key up to its first space), domain, site, x when the
                ' name equals the logon server, x for a global catalog, and the root marker; the
                ' Tag holds the LDAP-origin flag read on selection.
                lvItem = New ListViewItem(Split(strTag, " ")(0))
                lvItem.Tag = hashServersFound(strTag)(4)
                lvItem.SubItems.Add(hashServersFound(strTag)(0))
                lvItem.SubItems.Add(hashServersFound(strTag)(1))
                lvItem.SubItems.Add(IIf(LCase(Split(strTag, " ")(0)) = LCase(mydomain), "x", ""))
                lvItem.SubItems.Add(IIf(hashServersFound(strTag)(2), "x", ""))
                lvItem.SubItems.Add(hashServersFound(strTag)(3))

                'set image key
                lvItem.ImageIndex = 0

                sortArrayAD.Add(New NormSortWrapper(lvItem))

            Next

            'return
            Return True

        End If

        'return false
        Return False

    End Function

    ''' <summary>
    ''' Collects eDirectory server names from Novell NMAS, NWGINA and preferred-server values under
    ''' HKLM and from NetWare NDS connections under HKCU, using a Hashtable to skip duplicates. Each
    ''' name becomes an uppercased item with image 1 in sortArrayEDir, and the function returns True
    ''' when at least one name was found. A value or key that cannot be read is skipped.
    ''' </summary>
    Public Function search_edir_servers() As Boolean
        Dim intI As Integer
        Dim strNovellServer As String
        Dim hashServersFound As New Hashtable
        Dim myListItem As ListViewItem = Nothing
        Dim driverNumber As Integer
        Dim zwChecked As Boolean
        Dim openPreferredKey As RegistryKey
        Dim currentPreferredKey As String()
        Dim openKey As Microsoft.Win32.RegistryKey
        Dim currentKey As String()

        'show progress
        lbl_progress.Text = "Searching for Novell eDirectory Servers..."
        lbl_progress.Update()
        Call delay(1)

        'check for canceled
        If canceled Then
            Exit Function
        End If

        'get the NMAS server
        Try
            strNovellServer = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Novell\NMAS\1.0\Requested\Server\", "Selected Server", ""))
        Catch
            strNovellServer = ""
        End Try
        If Not IsNothing(strNovellServer) AndAlso strNovellServer <> "" Then
            strNovellServer = Trim$(strNovellServer)
            If Not hashServersFound.ContainsKey(strNovellServer) Then
                hashServersFound.Add(strNovellServer, 0)
            End If
        End If

        'get the NMAS 1.1 server
        Try
            strNovellServer = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Novell\NMAS\1.1\Requested\Server\", "Selected Server", ""))
        Catch
            strNovellServer = ""
        End Try
        If Not IsNothing(strNovellServer) AndAlso strNovellServer <> "" Then
            strNovellServer = Trim(strNovellServer)
            If Not hashServersFound.ContainsKey(strNovellServer) Then
                hashServersFound.Add(strNovellServer, 0)
            End If
        End If

        'see if there is a default NDS server in the registry
        Try
            strNovellServer = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Novell\NWGINA\Login Screen\", "DefaultNDSServer", ""))
        Catch
            strNovellServer = ""
        End Try
        If Not IsNothing(strNovellServer) AndAlso strNovellServer <> "" Then
            strNovellServer = Trim(strNovellServer)
            If Not hashServersFound.ContainsKey(strNovellServer) Then
                hashServersFound.Add(strNovellServer, 0)
            End If
        End If

        'see if there is a default bindery server in the registry
        Try
            strNovellServer = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Novell\NWGINA\Login Screen\", "DefaultBinderyServer", ""))
        Catch
            strNovellServer = ""
        End Try
        If Not IsNothing(strNovellServer) AndAlso strNovellServer <> "" Then
            strNovellServer = Trim(strNovellServer)
            If Not hashServersFound.ContainsKey(strNovellServer) Then
                hashServersFound.Add(strNovellServer, 0)
            End If
        End If

        'see if there are preferred servers in the registry
        Try

            'get keys
            openPreferredKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Novell\Login\History\Preferred Servers\")

            'set currentkey
            currentPreferredKey = openPreferredKey.GetValueNames
            For intI = 0 To UBound(currentPreferredKey) Step 1

                'skip the size value
                If LCase(currentPreferredKey(intI)) <> "size" Then

                    'try to set driver number
                    Try
                        driverNumber = CInt(currentPreferredKey(intI))
                    Catch
                    End Try

                    'get server
                    Try
                        strNovellServer = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Novell\Login\History\Preferred Servers\", currentPreferredKey(intI), ""))
                    Catch
                        strNovellServer = ""
                    End Try
                    If Not IsNothing(strNovellServer) AndAlso strNovellServer <> "" Then
                        strNovellServer = Trim(strNovellServer)
                        If Not hashServersFound.ContainsKey(strNovellServer) Then
                            hashServersFound.Add(strNovellServer, 0)
                        End If
                    End If

                End If
            Next
            openPreferredKey.Close()
        Catch
        End Try

        'see if there are NDS connections that have been made in the past
        Try

            'get keys
            openKey = Registry.CurrentUser.OpenSubKey("Software\NetWare\NDSConnections\")

            'set currentkey
            currentKey = openKey.GetSubKeyNames
            For intI = 0 To UBound(currentKey) Step 1

                'get server name
                Try
                    ' A RemotePath such as \\SRV1\VOL1 loses its double backslash and everything
                    ' after the next backslash, which leaves SRV1.
                    strNovellServer = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\NetWare\NDSConnections\" & currentKey(intI) & "\", "RemotePath", ""))
                Catch
                    strNovellServer = ""
                End Try
                If Not IsNothing(strNovellServer) AndAlso strNovellServer <> "" Then

                    'set strNovellServer
                    strNovellServer = Replace(Trim(strNovellServer), "\\", "")
                    strNovellServer = Split(strNovellServer, "\")(0)

                    'check for duplicates
                    If Not hashServersFound.ContainsKey(strNovellServer) Then
                        hashServersFound.Add(strNovellServer, 0)
                    End If
                End If
            Next
            openKey.Close()

        Catch
        End Try

        'fill in listview
        zwChecked = hashServersFound.Count > 0
        ' Items go only into sortArrayEDir here; lst_edir is filled later by switch_to_listviews.
        If zwChecked Then

            'add items
            For Each strNovellServer In hashServersFound.Keys
                myListItem = New ListViewItem(UCase(strNovellServer))
                myListItem.ImageIndex = 1
                sortArrayEDir.Add(New NormSortWrapper(myListItem))
            Next

            'return
            Return True
        End If

        'False
        Return False

    End Function

#End Region

End Class
#End Region
