Option Compare Text

#Region "Imports"

Imports System.Net
Imports System.Net.Sockets

Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports System.Text.RegularExpressions

#End Region

Partial Module mod_ldap

    ''' <summary>
    ''' Returns a Boolean in an Object. It starts an asynchronous TCP connect and then polls
    ''' Connected until timeout seconds have passed. The port string goes through CInt, so a
    ''' non-numeric port throws inside the Try and gives False, as any other exception does.
    ''' </summary>
    Public Function port_reachable(ByVal server As String, ByVal port As String, Optional ByVal timeout As Integer = 0) As Object

        ' Zero means "use G_connectTimeout". A negative value is kept, so the loop below never
        ' runs and the result is whatever Connected shows right after BeginConnect.
        If timeout = 0 Then
            timeout = G_connectTimeout
        End If

        Dim startTime As Date
        Dim netcl As TcpClient

        Try
            netcl = New TcpClient
            startTime = Now
            netcl.BeginConnect(server, CInt(port), Nothing, Nothing)

            ' The wait is measured in elapsed wall-clock seconds from startTime. The loop does not
            ' sleep; DoEvents keeps the form processing messages while it spins.
            While (Now - startTime).TotalSeconds < timeout

                My.Application.DoEvents()
                If netcl.Connected Then Exit While

            End While

            ' If the deadline passes before the handshake completes, Connected is still False, so
            ' the result is False. Close then abandons the pending attempt.
            port_reachable = netcl.Connected
            netcl.Close()

        Catch
            ' netcl is Nothing only when the TcpClient constructor itself failed.
            If netcl IsNot Nothing Then netcl.Close()
            port_reachable = False
        End Try

    End Function

    ''' <summary>
    ''' Finds the G_schema entry whose element 0 equals server, or appends a new one. Both results
    ''' come back through the ByRef parameters: idx is the entry's index and newIdx says whether it
    ''' was just created. Under Option Compare Text the "=" test is case-insensitive, so "LDAP1" and
    ''' "ldap1" share one entry.
    ''' </summary>
    Public Sub search_schema_array(ByVal server As String, ByRef idx As Integer, ByRef newIdx As Boolean)

        newIdx = False

        ' idx is the ByRef loop variable, so Exit Sub leaves it pointing at the match. With an
        ' empty G_schema, UBound is -1 and the loop body never runs.
        For idx = 0 To UBound(G_schema)

            If G_schema(idx)(0) = server Then
                'server schema already exist

                Exit Sub

            End If

        Next idx

        'if not exists create a new schema
        newIdx = True
        ' Example: with two entries (indexes 0 and 1) and no match, idx becomes 2 and the array
        ' grows to three entries.
        idx = UBound(G_schema) + 1
        ReDim Preserve G_schema(idx)

        ' Entry layout as config_for_LDAP fills it: (0) server; (1) {dirType, dirVersion}; (2)
        ' valid base DNs, replaced by an array there; (3) container classes; (5) class structure;
        ' (6) attribute name to {syntax, singleValue, notModifiable}; (7) operational attribute
        ' names; (8) and (9) raw objectClasses and attributeTypes strings; (11) schema base DN;
        ' (13) set TRUE only after a successful schema parse.
        G_schema(idx) = {server, _
                         New Object() {0, ""}, _
                         False, _
                         New Collections.Hashtable(ciComparer), _
                         New Collections.Hashtable(ciComparer), _
                         New Collections.Hashtable(ciComparer), _
                         New Collections.Hashtable(ciComparer), _
                         New Collections.Hashtable(ciComparer), _
                         New Object() {}, _
                         New Object() {}, _
                        New Collections.Hashtable(ciComparer), _
                        "", _
                        New Object() {}, _
                        False _
                        }

    End Sub

    Public Function get_credentials(ByVal user As String, ByVal pass As String, ByVal useCurrent As Boolean) As NetworkCredential

        If useCurrent Then
            get_credentials = CredentialCache.DefaultNetworkCredentials()
        Else
            Dim matchObj As Match
            Dim regObj As New Regex("^(?<domain>[\w]+)\\(?<user>[\w]+)$")
            matchObj = regObj.Match(user)

            If matchObj.Success Then
                get_credentials = New NetworkCredential(matchObj.Groups("user").Value, pass, matchObj.Groups("domain").Value)
            Else
                get_credentials = New NetworkCredential(user, pass)
            End If
        End If

    End Function

    ''' <summary>
    ''' Builds the connection object but does not bind; the bind happens on the first request. An
    ''' empty override falls back to the server or port stored in ldapConInfo.
    ''' </summary>
    Public Function get_ldapConnection(ByVal ldapConInfo As LdapConnectionInfo, Optional ByVal overridePort As String = "", Optional ByVal overrideServer As String = "") As LdapConnection

        If overridePort = "" Then
            overridePort = ldapConInfo.ldapPort
        End If

        If overrideServer = "" Then
            overrideServer = ldapConInfo.ldapServer
        End If

        ' The address is "server:port", for example "host:636". The two False arguments say the
        ' name is not a fully qualified DNS host name and the connection is not connectionless
        ' (UDP).
        Dim svrid As LdapDirectoryIdentifier = New LdapDirectoryIdentifier(overrideServer & ":" & overridePort, False, False)
        ' The credentials are built here but used only when the connection binds.
        Dim netCreds As NetworkCredential
        netCreds = get_credentials(ldapConInfo.ldapUser, ldapConInfo.ldapPass, ldapConInfo.ldapUseCurrentCreds)

        ' ldapAuthType is converted to Integer and then taken as the AuthType enumeration value.
        get_ldapConnection = New LdapConnection(svrid, netCreds, CInt(ldapConInfo.ldapAuthType))

        get_ldapConnection.SessionOptions.ProtocolVersion = ldapConInfo.ldapProtocolVersion
        get_ldapConnection.SessionOptions.ReferralHopLimit = 0
        ' Referrals are not chased, so a referral comes back to the caller instead of opening more
        ' connections.
        get_ldapConnection.SessionOptions.ReferralChasing = ReferralChasingOptions.None
        ' This 24-hour value is how long the client waits for each request. The 10-second
        ' TimeLimit set in config_for_LDAP only limits the server.
        get_ldapConnection.Timeout = New TimeSpan(24, 0, 0)

        If ldapConInfo.ldapSSL Then
            get_ldapConnection.SessionOptions.SecureSocketLayer = True
        End If

        ' When this option is set, the result of ignore_server_cert_handler decides whether the
        ' server certificate is accepted, in place of the default check.
        If ldapConInfo.ldapIgnoreServerCertErrors Then
            get_ldapConnection.SessionOptions.VerifyServerCertificate = New VerifyServerCertificateCallback(AddressOf ignore_server_cert_handler)
        End If

    End Function

    ''' <summary>
    ''' Replaces time placeholders in a filter. GT tokens become time strings in the format given by
    ''' timeStringSyntax, and MS tokens become interval tick counts. Each pass handles only the
    ''' first token found in this ElseIf order and replaces every occurrence of it. The call then
    ''' repeats itself until nothing changes. Contains is case-sensitive, but Replace uses text
    ''' comparison, so a token is only found when written in this exact case.
    ''' </summary>
    Public Function absolut_ldap_filter(ByVal infilter As String, ByVal timeStringSyntax As Integer) As String

        ' Each recursive pass reads Now again. Two different tokens in one filter can therefore
        ' come from instants a few milliseconds apart.
        Dim dtnow As Date = Now

        absolut_ldap_filter = infilter

        'LDAP Time Syntax
        If infilter.Contains("%NowGT%") Then

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%NowGT%", datetime_to_timestring(dtnow, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%YesterdayMidnightGT%") Then
            ' The "Yesterday" token yields midnight at the start of the current day. At 15:30 it
            ' gives 00:00 of the same day, while the Today token below gives 00:00 of the next
            ' day.
            Dim tmp As New Date(dtnow.Year, dtnow.Month, dtnow.Day, 0, 0, 0)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%YesterdayMidnightGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%TodayMidnightGT%") Then
            Dim tmp As Date = New Date(dtnow.Year, dtnow.Month, dtnow.Day, 0, 0, 0).AddDays(1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%TodayMidnightGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%OneHourBeforeGT%") Then

            Dim tmp As Date = dtnow.AddHours(-1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneHourBeforeGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%OneDayBeforeGT%") Then

            Dim tmp As Date = dtnow.AddDays(-1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneDayBeforeGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%OneWeekBeforeGT%") Then

            Dim tmp As Date = dtnow.AddDays(-7)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneWeekBeforeGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%OneMonthBeforeGT%") Then

            ' AddMonths moves to the last valid day when needed. For example, the 31st minus one
            ' month, landing in a 30-day month, becomes the 30th.
            Dim tmp As Date = dtnow.AddMonths(-1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneMonthBeforeGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%ThreeMonthBeforeGT%") Then

            Dim tmp As Date = dtnow.AddMonths(-3)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%ThreeMonthBeforeGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%SixMonthBeforeGT%") Then

            Dim tmp As Date = dtnow.AddMonths(-6)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%SixMonthBeforeGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%OneYearBeforeGT%") Then

            Dim tmp As Date = dtnow.AddYears(-1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneYearBeforeGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%OneHourAheadGT%") Then

            Dim tmp As Date = dtnow.AddHours(1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneHourAheadGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%OneDayAheadGT%") Then

            Dim tmp As Date = dtnow.AddDays(1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneDayAheadGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%OneWeekAheadGT%") Then

            Dim tmp As Date = dtnow.AddDays(7)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneWeekAheadGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%OneMonthAheadGT%") Then

            Dim tmp As Date = dtnow.AddMonths(1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneMonthAheadGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%ThreeMonthAheadGT%") Then

            Dim tmp As Date = dtnow.AddMonths(3)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%ThreeMonthAheadGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%SixMonthAheadGT%") Then

            Dim tmp As Date = dtnow.AddMonths(6)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%SixMonthAheadGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

        ElseIf infilter.Contains("%OneYearAheadGT%") Then

            Dim tmp As Date = dtnow.AddYears(1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneYearAheadGT%", datetime_to_timestring(tmp, timeStringSyntax), , , vbTextCompare)

            'LDAP Interval Syntax
        ElseIf infilter.Contains("%NowMS%") Then

            ' The interval branches mirror the GT branches token for token. They use
            ' datetime_to_intervalticks and ignore timeStringSyntax.
            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%NowMS%", datetime_to_intervalticks(dtnow), , , vbTextCompare)

        ElseIf infilter.Contains("%YesterdayMidnightMS%") Then
            Dim tmp As New Date(dtnow.Year, dtnow.Month, dtnow.Day, 0, 0, 0)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%YesterdayMidnightMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%TodayMidnightMS%") Then
            Dim tmp As Date = New Date(dtnow.Year, dtnow.Month, dtnow.Day, 0, 0, 0).AddDays(1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%TodayMidnightMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%OneHourBeforeMS%") Then

            Dim tmp As Date = dtnow.AddHours(-1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneHourBeforeMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%OneDayBeforeMS%") Then

            Dim tmp As Date = dtnow.AddDays(-1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneDayBeforeMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%OneWeekBeforeMS%") Then

            Dim tmp As Date = dtnow.AddDays(-7)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneWeekBeforeMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%OneMonthBeforeMS%") Then

            Dim tmp As Date = dtnow.AddMonths(-1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneMonthBeforeMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%ThreeMonthBeforeMS%") Then

            Dim tmp As Date = dtnow.AddMonths(-3)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%ThreeMonthBeforeMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%SixMonthBeforeMS%") Then

            Dim tmp As Date = dtnow.AddMonths(-6)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%SixMonthBeforeMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%OneYearBeforeMS%") Then

            Dim tmp As Date = dtnow.AddYears(-1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneYearBeforeMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%OneHourAheadMS%") Then

            Dim tmp As Date = dtnow.AddHours(1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneHourAheadMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%OneDayAheadMS%") Then

            Dim tmp As Date = dtnow.AddDays(1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneDayAheadMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%OneWeekAheadMS%") Then

            Dim tmp As Date = dtnow.AddDays(7)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneWeekAheadMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%OneMonthAheadMS%") Then

            Dim tmp As Date = dtnow.AddMonths(1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneMonthAheadMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%ThreeMonthAheadMS%") Then

            Dim tmp As Date = dtnow.AddMonths(3)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%ThreeMonthAheadMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%SixMonthAheadMS%") Then

            Dim tmp As Date = dtnow.AddMonths(6)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%SixMonthAheadMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        ElseIf infilter.Contains("%OneYearAheadMS%") Then
            Dim tmp As Date = dtnow.AddYears(1)

            absolut_ldap_filter = _
                Replace(absolut_ldap_filter, "%OneYearAheadMS%", datetime_to_intervalticks(tmp), , , vbTextCompare)

        End If

        ' Recursion ends when a pass replaces nothing. Every pass that changes the filter removes
        ' all occurrences of one token, so the depth is at most the number of distinct tokens
        ' present.
        If absolut_ldap_filter <> infilter Then
            absolut_ldap_filter = mod_ldap.absolut_ldap_filter(absolut_ldap_filter, timeStringSyntax)
        End If

    End Function

    ''' <summary>
    ''' Returns ldapFilterPure as it is, except that an empty filter becomes "(objectClass=*)",
    ''' which matches every entry.
    ''' </summary>
    Public Function build_ldap_filter(ByVal parentLex As lex) As String

        Dim rfilter As String = ""

        If parentLex.ldapFilterPure = "" Then
            Return "(objectClass=*)"
        End If

        If parentLex.ldapFilterPure = "(objectClass=*)" Then
            Return "(objectClass=*)"
        Else
            Return parentLex.ldapFilterPure
        End If

    End Function

    ''' <summary>
    ''' Builds a filter matching any container class. One class gives a single term; several give an
    ''' OR, for example "(|(objectClass=container)(objectClass=organizationalUnit))". The terms
    ''' follow the Keys enumeration order of containerClasses. An empty set yields "(|)".
    ''' </summary>
    Public Function build_container_filter(ByVal parentLex As lex) As String

        Dim tmpobjClass As String
        Dim rfilter As String = ""

        If parentLex.containerClasses.Count = 1 Then

            For Each tmpobjClass In parentLex.containerClasses.Keys
                rfilter = "(objectClass=" & tmpobjClass & ")"
            Next tmpobjClass

        Else
            rfilter = "(|"
            For Each tmpobjClass In parentLex.containerClasses.Keys
                rfilter &= "(objectClass=" & tmpobjClass & ")"
            Next tmpobjClass
            rfilter &= ")"
        End If

        Return rfilter

    End Function

    ''' <summary>
    ''' Like build_container_filter, but it also adds the pseudo-container classes for the directory
    ''' type. Index n of pseudoContainersArray matches dirType n: 1 OpenLDAP, 3 EDir, 5 DirX, 6
    ''' iPlanet and 7 Generic, as set in config_for_LDAP. A dirType above 7 falls back to the plain
    ''' container filter.
    ''' </summary>
    Public Function build_pseudo_filter(ByVal parentLex As lex) As String

        Dim tmpContClass As String
        Dim contClassName() As String = {}
        Dim contClassNameLow() As String = {}
        Dim i As Integer
        Dim pseudoContainersArray() As Object = {New String() {}, _
                                                 G_pseudoContainersOpenLDAP, _
                                                 G_pseudoContainersADS, _
                                                 G_pseudoContainersEDir, _
                                                 G_pseudoContainersE55, _
                                                 G_pseudoContainersDirX, _
                                                 G_pseudoContainersiPlanet, _
                                                 G_pseudoContainersGeneric _
                                                }

        Dim rfilter As String = ""

        If parentLex.dirType > UBound(pseudoContainersArray) Then
            Return build_container_filter(parentLex)
        End If

        ' get containerclasses from menu
        For Each tmpContClass In parentLex.containerClasses.Keys

            ReDim Preserve contClassName(UBound(contClassName) + 1)
            contClassName(UBound(contClassName)) = tmpContClass

            ReDim Preserve contClassNameLow(UBound(contClassNameLow) + 1)
            contClassNameLow(UBound(contClassNameLow)) = tmpContClass.ToLower()

        Next tmpContClass

        ' get resource contClasses
        For i = 0 To UBound(pseudoContainersArray(parentLex.dirType))
            ' Array.IndexOf is case-sensitive, so both sides are lower-cased. A pseudo class is
            ' skipped when it matches a container class in any case. contClassNameLow is not
            ' extended here, so only container classes are checked, not pseudo classes added
            ' earlier in this loop.
            If Array.IndexOf(contClassNameLow, pseudoContainersArray(parentLex.dirType)(i).Tolower()) < 0 Then
                ReDim Preserve contClassName(UBound(contClassName) + 1)
                contClassName(UBound(contClassName)) = pseudoContainersArray(parentLex.dirType)(i)
            End If
        Next i

        ' One class gives a single term. Zero classes gives "(|)", and two or more give an OR of
        ' all the terms.
        If contClassName.Length = 1 Then
            rfilter = "(objectClass=" & contClassName(0) & ")"
        Else
            rfilter = "(|"
            For i = 0 To contClassName.Length - 1
                rfilter &= "(objectClass=" & contClassName(i) & ")"
            Next i
            rfilter &= ")"
        End If

        Return rfilter

    End Function

    ''' <summary>
    ''' Registers fixed definitions for common operational attributes. Each uses the same {syntax
    ''' OID, singleValue, notModifiable} layout as the attribute table that config_for_LDAP builds.
    ''' Every entry is read-only. The timestamp, name and ID entries are single-valued, while the
    ''' schema-description entries are multi-valued.
    ''' </summary>
    Public Sub fill_StandardOperationals()

        ' The timestamps use syntax ...1.24, and the creator, modifier and subschema names use
        ' ...1.12. The CSN and UUID entries are stored as ...1.15.
        StandardOperationals.Add("createTimestamp", {"1.3.6.1.4.1.1466.115.121.1.24", True, True})
        StandardOperationals.Add("modifyTimestamp", {"1.3.6.1.4.1.1466.115.121.1.24", True, True})
        StandardOperationals.Add("creatorsName", {"1.3.6.1.4.1.1466.115.121.1.12", True, True})
        StandardOperationals.Add("modifiersName", {"1.3.6.1.4.1.1466.115.121.1.12", True, True})
        StandardOperationals.Add("subschemaSubentry", {"1.3.6.1.4.1.1466.115.121.1.12", True, True})
        StandardOperationals.Add("attributeTypes", {"1.3.6.1.4.1.1466.115.121.1.3", False, True})
        StandardOperationals.Add("objectClasses", {"1.3.6.1.4.1.1466.115.121.1.37", False, True})
        StandardOperationals.Add("matchingRules", {"1.3.6.1.4.1.1466.115.121.1.30", False, True})
        StandardOperationals.Add("matchingRuleUse", {"1.3.6.1.4.1.1466.115.121.1.31", False, True})
        StandardOperationals.Add("ldapSyntaxes", {"1.3.6.1.4.1.1466.115.121.1.54", False, True})
        StandardOperationals.Add("dITContentRules", {"1.3.6.1.4.1.1466.115.121.1.16", False, True})
        StandardOperationals.Add("dITStructureRules", {"1.3.6.1.4.1.1466.115.121.1.17", False, True})
        StandardOperationals.Add("nameForms", {"1.3.6.1.4.1.1466.115.121.1.35", False, True})
        StandardOperationals.Add("entryCSN", {"1.3.6.1.4.1.1466.115.121.1.15", True, True})
        StandardOperationals.Add("entryUUID", {"1.3.6.1.4.1.1466.115.121.1.15", True, True})
        StandardOperationals.Add("contextCSN", {"1.3.6.1.4.1.1466.115.121.1.15", True, True})

    End Sub

End Module
