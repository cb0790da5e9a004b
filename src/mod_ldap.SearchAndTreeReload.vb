' Provides LDAP helpers for the lex form: checking that a DN exists, showing the rootDSE, letting
' the user pick a naming context, listing children, resolving typed text to a DN, building search
' filters, and reloading or inserting tree nodes. The interactive routines share one pattern. They
' set a wait cursor and status label on parentLex and pump messages. They then test the port with
' port_reachable, fall back to basic_anonymous_connection, and report failures in a dlg_msgbox.
' get_childs and resolve_DN run the same paging loop, where ldapResponse_PGControl_Check finds the
' response control whose cookie drives the next request. Option Compare Text makes the plain = and
' <> string comparisons in this module ignore case.
Option Compare Text

Imports System.DirectoryServices.Protocols
Imports System.Net
Imports System.Security.Cryptography.X509Certificates

Imports System.Windows.Forms

Partial Module mod_ldap

#Region "LDAP"


    '---------------------------------------------------------------------------------------------------------
    ' Check, if entry/object with specified distinguished name exists in a directory
    ' VB SP1 +
    '---------------------------------------------------------------------------------------------------------
    Public Function obj_exists(ByVal ldapCon As LdapConnection, ByVal obDN As String, ByVal timeoutSecs As Integer) As Boolean

        ' Stays Nothing only when SendRequest throws, and that path returns before the result code
        ' is read.
        Dim ldapResponse As SearchResponse = Nothing

        Try
            ' Base scope tests just the named entry, and the single attribute name "1.1" asks the
            ' server to return no attributes, so only existence is checked.
            Dim ldapRequest As New SearchRequest(obDN, "(objectClass=*)", SearchScope.Base, New String() {"1.1"})

            ' SendRequest raises DirectoryOperationException for an error result such as a missing
            ' entry, so that case reaches the Catch below rather than the result-code check.
            ldapResponse = CType(ldapCon.SendRequest(ldapRequest, New TimeSpan(0, 0, timeoutSecs)), SearchResponse)

        Catch
            ' Every exception is answered with False, so callers cannot tell an absent object from
            ' a connection or timeout problem.
            Return False
        End Try

        ' Covers a response that arrives without an exception but still carries a non-success
        ' code.
        Return (ldapResponse.ResultCode = ResultCode.Success)
    End Function


    '---------------------------------------------------------------------------------------------------------
    ' Shows the rootDSE entry
    ' VB SP1 +
    '---------------------------------------------------------------------------------------------------------
    Public Sub show_rootDSE(ByVal parentLex As lex, ByVal ldapConInfo As LdapConnectionInfo, ByVal ldapServer As String, ByVal ldapPort As String, ByVal ldapSSL As Boolean)

        ' Set by either failure branch, so the attribute window opens only when the port answered
        ' and, where needed, the anonymous connection succeeded.
        Dim abortRead As Boolean = False

        parentLex.Cursor = Cursors.WaitCursor
        parentLex.lbl_status1.Visible = True
        parentLex.lbl_status1.Text = "Connecting..."
        parentLex.Update()
        ' Pumping messages lets the wait cursor and "Connecting..." label paint before the
        ' blocking port check.
        My.Application.DoEvents()

        ' #########################################################################################
        ' ### Check if able to reach host/port
        ' #########################################################################################
        If Not port_reachable(ldapServer, ldapPort, 0) Then
            Dim msgBox As dlg_msgbox = Nothing

            abortRead = True
            msgBox = New dlg_msgbox("Connect Error", _
                                    "LDAP Server  [" & tailorString(ldapServer, 130) & "]  is not responding on TCP port <" & ldapPort & "> .", _
                                    "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, _
                                    False, parentLex, 325, 110, 60)
            msgBox.ShowDialog()

            ' #########################################################################################
            ' ### Check, if parameters are already there
            ' #########################################################################################
        ElseIf IsNothing(ldapConInfo) Then
            ' #########################################################################################
            ' ### Try anonymous connection
            ' #########################################################################################
            Dim err_ldap_v3 As String = Nothing
            Dim ldap_v3_result As String = Nothing
            Dim err_ldap_v2 As String = Nothing
            Dim ldap_v2_result As String = Nothing

            ' Only tried when the caller supplied no connection info; on failure the v3 and v2
            ' error texts and result codes filled by the call are combined into one detail
            ' message.
            If Not basic_anonymous_connection(ldapServer, ldapPort, ldapSSL, ldapConInfo, err_ldap_v3, ldap_v3_result, err_ldap_v2, ldap_v2_result) Then
                Dim msgBox As dlg_msgbox = Nothing

                abortRead = True
                msgBox = New dlg_msgbox("RootDSE Connect Error", _
                                        "Could not bind to LDAP rootDSE entry of server." & vbNewLine & vbNewLine & "Error message:", _
                                        "LDAPv3 Auth Error:" & vbNewLine & "[" & ldap_v3_result & "] " & Trim(err_ldap_v3) & vbNewLine & vbNewLine & "LDAPv2 Auth Error: " & vbNewLine & "[" & ldap_v2_result & "] " & Trim(err_ldap_v2), _
                                        MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, _
                                        True, parentLex, 425, 205, 48)
                msgBox.ShowDialog()
            End If

        End If

        If Not abortRead Then
            ' Uses the local ldapConInfo, which is either the caller's info or what the anonymous
            ' connection call left in it.
            parentLex.att_window(ldapConInfo, "", "rootDSE")
        End If

        ' Every path, success or error, falls through to here, so the status UI is always reset.
        parentLex.Cursor = Cursors.Default
        parentLex.lbl_status1.Text = ""
        parentLex.lbl_status1.Visible = False
        parentLex.Update()

    End Sub


    '---------------------------------------------------------------------------------------------------------
    ' Fetches NamingContexts
    ' VB SP1 +
    '---------------------------------------------------------------------------------------------------------
    Public Sub fetch_namespace(ByVal parentLex As lex, ByVal ldapServer As String, ByVal ldapPort As String, ByVal ldapSSL As Boolean, _
                               ByVal posx As Integer, ByVal posy As Integer, ByRef textbox As TextBox)

        Dim ldapCon As LdapConnection = Nothing
        Dim ldapRequest As SearchRequest
        Dim ldapResponse As SearchResponse = Nothing
        Dim attr As DirectoryAttribute
        Dim ldapConInfo As LdapConnectionInfo = Nothing
        Dim value_ As String
        Dim err_ldap_v3 As String = Nothing
        Dim ldap_v3_result As String = Nothing
        Dim err_ldap_v2 As String = Nothing
        Dim ldap_v2_result As String = Nothing
        ' Overwritten by get_attribute_values for each attribute in turn; holds one attribute's
        ' values at a time.
        Dim ldap_result_values() As Object = {}
        ' Starts empty (upper bound -1) and grows by one slot per distinct value, in sorted order.
        Dim ldap_result_values_imp() As Object = {}
        Dim sortKeyLen As String
        ' Keyed by a length-prefixed string so iteration yields shorter values first, then by
        ' text; the key check also drops a value that appears in both requested attributes.
        Dim nc As New SortedList
        Dim msgBox_head As String = Nothing
        Dim msgBox_text As String = Nothing
        ' Each path that reaches EndOfHere sets all three message variables first, because the
        ' dialog there indexes msgBox_form(0) to msgBox_form(2).
        Dim msgBox_form() As Integer = Nothing

        parentLex.Cursor = Cursors.WaitCursor
        parentLex.lbl_status1.Visible = True
        parentLex.lbl_status1.Text = "Connecting..."
        parentLex.Update()
        My.Application.DoEvents()

        ' #########################################################################################
        ' ### Check if able to reach host/port
        ' #########################################################################################
        If Not port_reachable(ldapServer, ldapPort, 0) Then
            ' No detail text here, so the dialog at EndOfHere is built with its detail flag
            ' (msgBox_text <> "") set to False.
            msgBox_head = "LDAP Server  [" & tailorString(ldapServer, 130) & "]  is not responding on TCP port <" & ldapPort & "> ."
            msgBox_text = ""
            msgBox_form = {325, 110, 60}

            ' #########################################################################################
            ' ### Try anonymous connection to get naming Contexts
            ' ########################################################################################
        ElseIf Not basic_anonymous_connection(ldapServer, ldapPort, ldapSSL, ldapConInfo, err_ldap_v3, ldap_v3_result, err_ldap_v2, ldap_v2_result) Then
            msgBox_head = "Cannot read naming contexts from rootDSE."
            msgBox_text = "LDAPv3 Auth Error: [" & ldap_v3_result & "] " & Trim(err_ldap_v3) & vbNewLine & _
                            "LDAPv2 Auth Error: [" & ldap_v2_result & "] " & Trim(err_ldap_v2)
            msgBox_form = {325, 175, 45}

        Else
            ' #########################################################################################
            ' ### OK, GO
            ' #########################################################################################

            ldapCon = get_ldapConnection(ldapConInfo, "", "")

            ' The outer Try catches failures while walking the response; the inner one isolates a
            ' failed request so its message comes from tidyError.
            Try
                Try
                    ' Find naming context
                    ldapRequest = New SearchRequest("", "(objectClass=*)", SearchScope.Base, "namingContexts", "subSchemaSubentry")
                    ' An empty base DN with base scope addresses the rootDSE; since
                    ' subSchemaSubentry is requested alongside namingContexts, the schema entry's
                    ' DN also ends up in the list offered to the user.
                    ldapResponse = CType(ldapCon.SendRequest(ldapRequest), SearchResponse)

                Catch ex As Exception
                    msgBox_head = "Cannot read naming contexts from rootDSE."
                    msgBox_text = tidyError(ex)
                    msgBox_form = {325, 175, 45}

                    ' Jumps to the shared error exit without touching ldapResponse.
                    GoTo EndOfHere
                End Try


                ' A rootDSE read that returns no entry, or an entry with none of the requested
                ' attributes, gets its own message instead of producing an empty list.
                If ldapResponse.Entries.Count = 0 Then
                    msgBox_head = "Cannot read naming contexts from rootDSE."
                    msgBox_text = "Error while reading object class." & vbNewLine & "No such object"
                    msgBox_form = {325, 160, 45}

                ElseIf ldapResponse.Entries(0).Attributes.Values.Count = 0 Then
                    msgBox_head = "Cannot read naming contexts from rootDSE."
                    msgBox_text = "Error while reading object class." & vbNewLine & "Attribute(s) cannot be loaded"
                    msgBox_form = {325, 160, 45}

                Else
                    For Each attr In ldapResponse.Entries(0).Attributes.Values
                        get_attribute_values(attr, ldap_result_values, True)

                        For nIdx = 0 To ldap_result_values.Length - 1
                            ' Key is the value length right-aligned in six characters followed by
                            ' the value. Example: "dc=com" becomes "     6dc=com", which sorts
                            ' ahead of "    16cn=Configuration".
                            sortKeyLen = CStr(ldap_result_values(nIdx).Length).PadLeft(6) & ldap_result_values(nIdx)
                            ' SortedList.Add throws on a duplicate key, so a value already
                            ' collected is skipped instead.
                            If Not nc.ContainsKey(sortKeyLen) Then
                                nc.Add(sortKeyLen, ldap_result_values(nIdx))
                            End If
                        Next
                    Next

                    ' Keys come back in sorted order and each one looks up its original value, so
                    ' the length prefix never reaches the list shown to the user.
                    For Each value_ In CType(nc.Keys, ICollection)
                        ' Adds one slot at the end and fills it, preserving the sorted order of
                        ' the keys.
                        ReDim Preserve ldap_result_values_imp(UBound(ldap_result_values_imp) + 1)
                        ldap_result_values_imp(UBound(ldap_result_values_imp)) = nc(value_)
                    Next
                    ' Skips the error dialog and continues in the success section.
                    GoTo All_Fine

                End If

            Catch ex As Exception
                msgBox_head = "Cannot read naming contexts from rootDSE."
                ' Builds the detail from the VB Err object and then appends the exception message
                ' when there is one.
                msgBox_text = "[" & Err.Number & "] " & Trim(Err.Description)
                If Not IsNothing(ex.Message) Then
                    msgBox_text = msgBox_text & vbNewLine & Trim(ex.Message)
                End If
                msgBox_form = {325, 160, 45}

                GoTo EndOfHere

            End Try
        End If

' Shared error exit: restores the status UI, shows one dialog built from msgBox_head, msgBox_text
' and msgBox_form, then leaves.
EndOfHere:

        parentLex.Cursor = Cursors.Default
        parentLex.lbl_status1.Text = ""
        parentLex.lbl_status1.Visible = False
        parentLex.Update()

        Dim ms As dlg_msgbox

        ms = New dlg_msgbox("Connect Error", msgBox_head, msgBox_text, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, _
                            (msgBox_text <> ""), parentLex, msgBox_form(0), msgBox_form(1), msgBox_form(2))
        ms.ShowDialog()

        ' Keeps the error path from falling into the success section below.
        Exit Sub
All_Fine:

        parentLex.Cursor = Cursors.Default
        parentLex.lbl_status1.Text = ""
        parentLex.lbl_status1.Visible = False
        parentLex.Update()

        ' #########################################################################################
        ' ### Check if any naming context was found
        ' #########################################################################################

        If UBound(ldap_result_values_imp) < 0 OrElse UBound(ldap_result_values_imp) = 0 AndAlso ldap_result_values_imp(0) = "" Then
            msgBox_head = "Cannot read naming contexts from rootDSE."
            msgBox_text = "This servers doesn't publish any naming contexts."
            msgBox_form = {325, 160, 45}

            ' Reuses the shared error exit, which resets the status UI a second time and shows the
            ' message.
            GoTo EndOfHere

        Else
            ' #########################################################################################
            ' ### Choose the NC to browse in
            ' #########################################################################################
            Dim select_box As New dlg_select_list(ldap_result_values_imp, posx, posy, 0, 0, 1, 0, False)
            select_box.lbl_header.Text = "Server [" & ldapServer & _
                                         "] offers the following naming contexts. The list may include additional entries found by LEX. Choose a path for your LDAP Explorer browse base:"
            select_box.Text = "Fetch Base DN"

            If select_box.ShowDialog() = DialogResult.OK Then
                ' Only the first selected item is taken, and the caller's textbox changes only
                ' when the user confirms with OK.
                textbox.Text = select_box.lst.SelectedItems(0).Text
            End If

            ' The success path ends here without showing any error dialog.
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Scans the request's attached controls for the given type string; a request with no controls
    ''' gives False.
    ''' </summary>
    Public Function ldapRequest_PGControl_Check(ByVal ldapRequest As SearchRequest) As Boolean
        For i = 0 To ldapRequest.Controls.Count - 1
            If ldapRequest.Controls(i).Type = "1.2.840.113556.1.4.319" Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' counter is both the ByRef parameter and the loop variable, so on True it holds the index of
    ''' the matching response control, which callers use to read the cookie. On False it ends at
    ''' Controls.Length.
    ''' </summary>
    Public Function ldapResponse_PGControl_Check(ByVal ldapResponse As SearchResponse, ByRef counter As Integer) As Boolean
        For counter = 0 To ldapResponse.Controls.Length - 1
            If ldapResponse.Controls(counter).Type = "1.2.840.113556.1.4.319" Then
                Return True
            End If
        Next
        Return False
    End Function


    '#################################################################################################################################
    'Returns number of object childs. 
    '#################################################################################################################################
    '---------------------------------------------------------------------------------------------------------
    ' Enumerates all Child-DNs of specified Parent-DN within given LDAP Connection
    ' VB SP1 +
    '---------------------------------------------------------------------------------------------------------
    ' Returns number of childs or -1 if an error occured
    Public Function get_childs(ByVal ldapCon As LdapConnection, ByVal objDN As String, ByVal subtree As Boolean, _
                               ByVal ldapPageSize As Integer, ByRef childs() As String) As Integer

        Dim ldapRequest As SearchRequest
        Dim ldapResponse As SearchResponse = Nothing
        Dim entry As SearchResultEntry
        Dim pagingResponseCounter As Integer
        Dim error_occured As Integer
        Dim nextPage As PageResultRequestControl = Nothing
        ' A page size of 0 turns paging off and the search runs as a single request.
        Dim pagingActive As Boolean = (ldapPageSize <> 0)
        Dim child_counter As Integer = 0
        ' Running child count kept across pages; it sizes childs and becomes the return value.
        Dim null_ As Integer = 0
        ' Starts as a zero-length array before any page arrives, so a search with no children
        ' returns 0 and an empty array.
        ReDim childs(-1)
        Try
            ' Subtree scope returns the base object as well as its descendants, while OneLevel
            ' returns only direct children; only objectClass is requested because just the DNs are
            ' kept.
            ldapRequest = New SearchRequest(objDN, "(objectClass=*)", CType(IIf(subtree, SearchScope.Subtree, SearchScope.OneLevel), SearchScope), New String() {"objectClass"})

            ' #########################################################################################
            ' ### Moduls aus PageResults > 1k-
            ' #########################################################################################
            If pagingActive Then
                nextPage = New PageResultRequestControl(ldapPageSize)
                ' Marked critical so a server that cannot honour the control fails the search
                ' instead of ignoring it.
                nextPage.IsCritical = True
                ldapRequest.Controls.Add(nextPage)
            End If
            ' #########################################################################################
            ' ### PAGINGSPECIFIC
            ' #########################################################################################
            Do
                ldapResponse = CType(ldapCon.SendRequest(ldapRequest), SearchResponse)

                ' #####################################################################################
                ' ### Control abholen
                ' #####################################################################################
                If pagingActive AndAlso Not ldapResponse_PGControl_Check(ldapResponse, pagingResponseCounter) Then
                    ' A response without the expected control ends the function with -1.
                    error_occured = -1
                    GoTo End_Of_Function
                End If
                ' ##################################################################################
                ' ### Ein Modul NACH DER ANDEREN -> siehe microsoft IM HELP zu CONTROL
                ' ### direkt durchsuchen, da man fuer page-results-1k- ein ControlObj. angeben muss
                ' ##################################################################################
                null_ += ldapResponse.Entries.Count
                ' Sizes childs for every entry of this page up front. Example: a page of 3 entries
                ' including objDN makes null_ 3, then the base entry shrinks it to 2 and the other
                ' two DNs fill slots 0 and 1.
                ReDim Preserve childs(null_ - 1)
                For Each entry In ldapResponse.Entries
                    ' The case-insensitive match removes the base entry that a subtree search
                    ' returns along with its descendants.
                    If LCase(entry.DistinguishedName) = LCase(objDN) Then
                        null_ -= 1
                        ReDim Preserve childs(null_ - 1)
                    Else
                        ' child_counter tracks the next free slot separately from null_, because
                        ' null_ was already raised by the whole page's entry count.
                        childs(child_counter) = entry.DistinguishedName
                        child_counter += 1
                    End If
                Next
                If Not pagingActive Then Exit Do
                ' An empty cookie from the server marks the last page.
                If CType(ldapResponse.Controls(pagingResponseCounter), PageResultResponseControl).Cookie.Length = 0 Then Exit Do
                ' The cookie goes into the same control object that is attached to ldapRequest, so
                ' the next SendRequest fetches the following page.
                nextPage.Cookie = CType(ldapResponse.Controls(pagingResponseCounter), PageResultResponseControl).Cookie
            Loop
        Catch ex As DirectoryOperationException
            ' Any failure, including a server refusing the critical control, makes the function
            ' return -1; childs may already hold entries from earlier pages.
            error_occured = -1
        Catch ex As Exception
            error_occured = -1
        End Try


End_Of_Function:

        ' error_occured stays 0 unless a failure set it to -1, so success returns the child count.
        If error_occured <> -1 Then
            Return null_
        Else
            Return error_occured
        End If
    End Function
    ' ### ENDE PAGING-SPECIFIC

    ' #########################################################################################
    ' ### Try to resolve an object's DN by given DN, RDN or string
    ' #########################################################################################
    Public Function resolve_DN(ByVal parentLex As lex, ByVal baseDN As String, ByVal dirType As Integer, _
                               ByVal ldapPageSize As Integer, _
                               ByVal includeWellknownSIDs As Boolean, ByVal multiMode As Boolean, ByVal shortDN As String, _
                               ByVal parentForm As Form, _
                               ByRef results() As String) As String

        Dim ldapCon As LdapConnection = Nothing
        Dim ldapRequest As SearchRequest
        Dim ldapResponse As SearchResponse = Nothing
        Dim entry As SearchResultEntry
        Dim attr As DirectoryAttribute
        Dim rdn_ As String
        Dim ldapFilter As String
        Dim ldap_result_values() As Object = {}
        Dim resultDN As String
        ' Keyed by result DN; each value is a table mapping that entry's attribute names to their
        ' values.
        Dim resolve As New Hashtable(mod_helper.ciComparer)
        ' Well-known SID names containing the search text; the stored values are unused
        ' placeholders.
        Dim resolve_WK_SIDs As New Hashtable(mod_helper.ciComparer)
        ' Maps each DN or SID name to the class label shown in the chooser dialog.
        Dim resolveClass As New Hashtable(mod_helper.ciComparer)
        Dim pagingResponseCounter As Integer
        Dim nextPage As PageResultRequestControl = Nothing
        Dim pagingActive As Boolean = (ldapPageSize <> 0)
        Dim entryStringAttrColl As Hashtable = Nothing
        ' May be replaced by the empty string for dirType 2 below.
        Dim searchBase As String = baseDN

        ' The filter is built from the escaped search text; see simple_filter.
        ldapFilter = simple_filter(dirType, shortDN)


        ' #########################################################################################
        ' ### Skip if searchstring is empty
        ' #########################################################################################
        If shortDN.Length = 0 Then
            ' Empty input resolves to nothing without contacting the server.
            Return ""

            ' #########################################################################################
            ' ### If shortDN is a wellknown-SID - then return it
            ' #########################################################################################
        ElseIf is_formatted_wellknown_sid(shortDN) AndAlso is_wellknown_sid(unformat_wellknown_sid(shortDN), parentLex.schIdx) Then
            ' A formatted well-known SID that the schema index recognises is returned unchanged.
            Return shortDN

            ' #########################################################################################
            ' ### Try GC-Connect
            ' #########################################################################################
        ElseIf dirType = 2 Then
            ' When try_gc_connect succeeds, the search runs from the empty base instead of baseDN.
            If try_gc_connect(parentLex, ldapCon) Then
                searchBase = ""
            End If

        Else
            ' Other directory types use the connection described by parentLex.ldapConInfo.
            ldapCon = get_ldapConnection(parentLex.ldapConInfo, "", "")
        End If
        ' #########################################################################################
        ' ### Check if shortDN is an existing DN
        ' #########################################################################################
        If shortDN.Contains("=") Then
            ' Input containing "=" is first tried as a literal DN; a base read returning exactly
            ' one entry returns the input unchanged, and any error falls through to the filter
            ' search.
            Try
                ldapRequest = New SearchRequest(shortDN, "(objectClass=*)", SearchScope.Base, "objectClass")
                ldapResponse = CType(ldapCon.SendRequest(ldapRequest), SearchResponse)

                If ldapResponse.ResultCode = ResultCode.Success AndAlso ldapResponse.Entries.Count = 1 Then
                    Return shortDN
                End If

            Catch
            End Try
        End If
        ' #########################################################################################
        ' ### Search objects matching the filter
        ' #########################################################################################
        '------------------/ create PageResults-1k-Control/--------------------------

        Try
            ' objectClass and structuralobjectclass are requested so that get_objectClass can
            ' label each hit later.
            ldapRequest = New SearchRequest(searchBase, ldapFilter, SearchScope.Subtree, "objectClass", "structuralobjectclass")

            '#-----#/ Module aus PageResults > 1k
            If pagingActive Then
                nextPage = New PageResultRequestControl(ldapPageSize)
                ' Critical, so a server that cannot honour paging fails the search and the Catch
                ' below returns "".
                nextPage.IsCritical = True
                ldapRequest.Controls.Add(nextPage)
            End If

            Do
                ldapResponse = CType(ldapCon.SendRequest(ldapRequest), SearchResponse)

                ' #####################################################################################
                ' ### Control abholen
                ' #####################################################################################
                If pagingActive AndAlso Not ldapResponse_PGControl_Check(ldapResponse, pagingResponseCounter) Then
                    ' A response without the expected control makes the whole resolve return "".
                    Return ""
                End If
                ' ##################################################################################
                ' ### Ein Modul NACH DER ANDEREN -> siehe microsoft IM HELP zu CONTROL
                ' ### direkt durchsuchen, da man fuer page-results-1k- ein ControlObj. angeben muss
                ' ##################################################################################

                For Each entry In ldapResponse.Entries
                    ' ##################################################################################
                    ' ### Entries zuweisen
                    ' ### zusammmengefasst direct attribute + details
                    ' ###################################################################################
                    entryStringAttrColl = New Hashtable(mod_helper.ciComparer)
                    For Each attr In entry.Attributes.Values
                        get_attribute_values(attr, ldap_result_values, True)
                        entryStringAttrColl.Add(attr.Name, ldap_result_values)
                    Next
                    ' Hashtable.Add throws on a repeated DN key; that exception reaches the Catch
                    ' below and the resolve returns "".
                    resolve.Add(entry.DistinguishedName, entryStringAttrColl)
                Next entry

                If Not pagingActive Then Exit Do

                ' An empty cookie marks the last page.
                If CType(ldapResponse.Controls(pagingResponseCounter), PageResultResponseControl).Cookie.Length = 0 Then Exit Do

                ' Feeding the cookie back through the attached control requests the next page.
                nextPage.Cookie = CType(ldapResponse.Controls(pagingResponseCounter), PageResultResponseControl).Cookie
            Loop
        Catch
            ' Any failure during the search or paging resolves to "".
            Return ""
        End Try
        ' ### END PAGING-SPECIFIC

        If includeWellknownSIDs AndAlso parentLex.gotSchema AndAlso dirType = 2 Then
            For Each resultDN In CType(G_schema(parentLex.schIdx)(12)(6).keys, System.Collections.IEnumerable)
                ' Matches the search text anywhere in the name, ignoring case.
                If InStr(resultDN, shortDN, CompareMethod.Text) > 0 Then
                    Try
                        ' A duplicate key is skipped instead of aborting the loop.
                        resolve_WK_SIDs.Add(resultDN, 0)
                    Catch ex As Exception
                    End Try
                End If
            Next resultDN
        End If


        ' Decides by the combined hit count: none, exactly one, or several needing the user's
        ' choice.
        Select Case resolve.Count + resolve_WK_SIDs.Count
            Case 0 ' Object is missing
                Return ""

            Case 1 ' Name brought success
                ' A single hit is either the only directory DN, returned as is, or the only SID
                ' name, returned in formatted form.
                If resolve.Count = 1 Then
                    For Each resultDN In CType(resolve.Keys, ICollection)
                        Return resultDN

                    Next resultDN
                Else
                    For Each resultDN In CType(resolve_WK_SIDs.Keys, ICollection)
                        Return format_wellknown_sid(resultDN)

                    Next
                End If

            Case Else '> 1 Name brought success
                '     Catch up all DNs/RDNs
                Dim shortDN_unesc As String = unescape_dn(shortDN).ToLower
                For Each resultDN In CType(resolve.Keys, ICollection)
                    rdn_ = get_rdn_pure(resultDN).ToLower

                    ' When G_resolveFoundPerfectMatch is set, the first DN whose RDN text equals
                    ' the search text is returned without asking; Hashtable enumeration order
                    ' decides which one if several match.
                    If G_resolveFoundPerfectMatch AndAlso shortDN_unesc = rdn_ Then
                        Return resultDN
                    End If
                    ' The class label comes from the attributes stored for that DN during the
                    ' search.
                    resolveClass.Add(resultDN, get_objectClass(dirType, resolve(resultDN)))
                Next resultDN

                For Each resultDN In CType(resolve_WK_SIDs.Keys, ICollection)
                    resolveClass.Add(resultDN, "wellKnownSID")
                Next resultDN

                '     Own MsgBox
                Dim dlgReturn As New dlg_resolve_obj(shortDN, resolveClass, multiMode, parentLex, parentForm)

                ' OK with one selection returns that item's Tag; with several, results is filled
                ' and a fixed marker string is returned so the caller knows to read results
                ' instead.
                If dlgReturn.ShowDialog() = DialogResult.OK Then
                    If dlgReturn.lst.SelectedItems.Count = 1 Then
                        Return dlgReturn.lst.SelectedItems(0).Tag
                    Else
                        ReDim results(dlgReturn.lst.SelectedItems.Count - 1)
                        For counter = 0 To dlgReturn.lst.SelectedItems.Count - 1
                            results(counter) = dlgReturn.lst.SelectedItems(counter).Tag
                        Next
                        Return "_______ [ARRAY] _______"
                    End If
                Else
                    ' Cancelling the dialog resolves to "".
                    Return ""
                End If


        End Select

        ' Reached only if a Select branch ends without returning.
        Return ""
    End Function

    ''' <summary>
    ''' Backslash must be replaced first, otherwise the backslashes introduced by the later
    ''' replacements would be escaped again. Example: "a*(b" becomes "a\2a\28b".
    ''' </summary>
    Private Function escape_filter_value(ByVal value As String) As String
        Return value.Replace("\", "\5c").Replace("*", "\2a").Replace("(", "\28").Replace(")", "\29").Replace(ChrW(0), "\00")
    End Function

    Public Function simple_filter(ByVal dirType As Integer, ByVal searchString As String) As String
        ' Escaping turns any "*" in the input into a literal, so the only wildcards are the ones
        ' added below.
        searchString = escape_filter_value(searchString)
        Select Case dirType
            Case 2
                ' dirType 2 uses a single anr term and leaves the name matching to the server.
                Return "(anr=" & searchString & ")"
            Case 4
                ' Type 4 matches rdn instead of name and fullname. Each term is a substring match
                ' on the escaped search string.
                Return "(|(cn=*" & searchString & "*)(ou=*" & searchString & "*)(rdn=*" & searchString & "*)(uid=*" & searchString & "*)(mail=*" & searchString & "*))"

            Case Else
                ' Example: "smith" gives an OR of substring matches,
                ' (|(cn=*smith*)(ou=*smith*)(name=*smith*)(uid=*smith*)(fullname=*smith*)(mail=*smith*)).
                Return "(|(cn=*" & searchString & "*)(ou=*" & searchString & "*)(name=*" & searchString & "*)(uid=*" & searchString & "*)(fullname=*" & searchString & "*)(mail=*" & searchString & "*))"

        End Select
    End Function
    '---------------------------------------------------------------------------------------------------------
    ' Reloads specifc LDAPDirectory Node & all Child Nodes. Subnodes will be deleted and re-loaded. 
    '---------------------------------------------------------------------------------------------------------
    Public Sub reload_node(ByVal parentLex As lex, ByVal node As TreeNode, ByVal getParent As Boolean, ByVal expand As Boolean, ByVal doOutput As Boolean)
        parentLex.th_fill_cache = New get_trv_worker(parentLex, True, False, getParent, node, expand, doOutput)
        ' Set before the worker starts so the wait loop below does not exit at once; the loop ends
        ' only when isOnCache is cleared elsewhere or shutdown begins.
        parentLex.isOnCache = True
        parentLex.th_fill_cache.workerThread.RunWorkerAsync()
        ' Busy-waits with DoEvents, so the caller is blocked until the reload finishes while the
        ' window keeps processing messages, including re-entrant events.
        While parentLex.isOnCache AndAlso Not parentLex.isOnShutDown
            Try
                ' Exceptions raised during message pumping are discarded so the wait continues.
                My.Application.DoEvents()
            Catch
            End Try
        End While
    End Sub
    '---------------------------------------------------------------------------------------------------------
    ' Reloads specifc LDAPDirectory Node & all Child Nodes. Subnodes will be deleted and re-loaded. 
    '---------------------------------------------------------------------------------------------------------
    Public Sub reload_subtree(ByVal parentLex As lex, ByVal node As TreeNode, ByVal expand As Boolean, ByVal doOutput As Boolean)
        ' A missing node ends this branch of the recursion.
        If IsNothing(node) Then Exit Sub
        parentLex.reloadError = False

        ' Each node is reloaded and waited for before its children are visited, so the loop below
        ' walks the freshly loaded child nodes.
        reload_node(parentLex, node, False, expand, doOutput)

        Dim c As TreeNode
        ' Depth-first: each child's whole subtree is reloaded before the next sibling starts.
        For Each c In node.Nodes
            reload_subtree(parentLex, c, expand, doOutput)
        Next
    End Sub
    '---------------------------------------------------------------------------------------------------------
    ' Insert Node next to sibling with same namespace, according to its rdn
    '---------------------------------------------------------------------------------------------------------
    Public Sub insert_node(ByVal parent As TreeNode, ByVal node As TreeNode)
        Dim n1 As TreeNode = Nothing
        Dim insertbefore As Boolean = False
        ' Finds the first sibling whose text sorts after the new node's, ignoring case; n1 still
        ' refers to it after Exit For.
        For Each n1 In parent.Nodes
            If String.Compare(node.Text, n1.Text, True) < 0 Then
                insertbefore = True
                Exit For
            End If
        Next

        ' Inserting before that sibling keeps an ordered list ordered. Example: with siblings
        ' "Alpha" and "Gamma", node "beta" goes to index 1; with no larger sibling, or no siblings
        ' at all, the node is appended.
        If insertbefore Then
            parent.Nodes.Insert(n1.Index, node)
        Else
            parent.Nodes.Add(node)
        End If

    End Sub

#End Region

End Module
