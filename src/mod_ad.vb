' Finds an Active Directory global catalog (GC) server for a connection's forest and opens an LDAP
' connection to it, and tests whether a schema entry names an ADAM or AD LDS directory.
' get_nearest_gc reads the nTDSDSA objects under the forest's Sites container and groups GC host
' names by site. It prefers a host in the current server's site, then one in a site linked to it,
' then any host. try_gc_connect calls it and caches both the chosen host (parentLex.adGC) and the
' GC connection (parentLex.adGCCon) on the lex object, so later calls skip the search. Option
' Compare Text makes every = string comparison in this module case-insensitive.
Option Compare Text

Imports System.DirectoryServices.Protocols

Partial Module mod_ad

    Const SEARCH_BASE = 0
    Const SEARCH_ONELEVEL = 1
    Const SEARCH_SUBTREE = 2

    ''' <summary>
    ''' Returns True with the host in nearestGCAdress, storing it in parentLex.adGC first on every
    ''' successful path. On failure it returns False and shows an error dialog unless silent is
    ''' True.
    ''' </summary>
    Public Function get_nearest_gc(ByVal parentLex As lex, ByRef nearestGCAdress As String, silent As Boolean) As Boolean
        Dim forestIndex As Integer = parentLex.schIdx
        Dim gcAdress As String
        Dim forestDN As String
        Dim closestSiteDN As String
        Dim siteName As String
        Dim ldapServer As String
        Dim testSiteDN As String
        Dim forestGCList As New Hashtable
        Dim request As SearchRequest = Nothing
        Dim sitesResponse As SearchResponse = Nothing
        Dim siteLinkSearchResponse As SearchResponse = Nothing
        Dim siteNameSearchResponse As SearchResponse = Nothing

        Dim resultEntry As SearchResultEntry
        Dim attributeValues() As Object = {}
        Dim attribute As DirectoryAttribute
        Dim success As Boolean = False
        Dim replicationMode As Boolean = False
        Dim errorMessage As String = ""

        'if the GC has already been found, return it
        If parentLex.adGC.Length > 0 Then
            nearestGCAdress = parentLex.adGC
            Return True
        End If

        'find the GC in ADAM
        If G_schema(forestIndex)(12)(11) Then
            ' When the schema flag at (12)(11) is set, no search is made: the server already
            ' connected to is cached and returned as the GC.
            nearestGCAdress = parentLex.ldapConInfo.ldapServer
            parentLex.adGC = nearestGCAdress
            Return True
        End If

        'find the GC in AD DS
        Try
            'get all the sites in the forest
            forestDN = G_schema(parentLex.schIdx)(12)(2)
            ' Only the first DNS label is kept, lowercased, so "DC1.a.b" becomes "dc1". It is
            ' later matched against the first label of each host name to find the current server's
            ' site.
            ldapServer = Split(G_schema(parentLex.schIdx)(12)(10).Trim(), ".")(0).ToLower()
            closestSiteDN = ""

            ' Each nTDSDSA object is a domain controller's NTDS Settings child under CN=Servers in
            ' its site. Only its options attribute is requested.
            request = New SearchRequest("CN=Sites," & forestDN, "(objectClass=nTDSDSA)", SearchScope.Subtree, "options")
            sitesResponse = parentLex.ldapCon.SendRequest(request)
            If sitesResponse.ResultCode <> ResultCode.Success Then
                success = False
                errorMessage = "Couldn't read site list:" & vbCrLf & tidyError(sitesResponse)
            Else
                'query all the sites for global catalogs and attempt to locate one
                For Each resultEntry In sitesResponse.Entries
                    replicationMode = False
                    For Each attribute In resultEntry.Attributes.Values
                        get_attribute_values(attribute, attributeValues, True)
                        ' Bit 1 of options marks a GC, so options 1 or 5 give True and 4 gives
                        ' False. If several attributes come back, the last one read decides.
                        replicationMode = attributeValues.Length = 1 AndAlso CBool(CInt(attributeValues(0)) And 1)
                    Next

                    'find the gc's SITE object
                    Try

                        ' Substring(17) drops the leading "CN=NTDS Settings," to give the parent
                        ' server object's DN, whose dNSHostName is then read.
                        request = New SearchRequest(resultEntry.DistinguishedName.Substring(17), "(objectClass=*)", SearchScope.Base, "dNSHostName")
                        siteNameSearchResponse = parentLex.ldapCon.SendRequest(request)
                        ' A non-success result throws, so the Catch below takes the host name from
                        ' the DN instead.
                        If siteNameSearchResponse.ResultCode <> ResultCode.Success OrElse sitesResponse.Entries.Count = 0 Then
                            Throw New Exception

                        Else
                            ' resultEntry now refers to the server object, so the site name below
                            ' is parsed from the server's DN.
                            resultEntry = siteNameSearchResponse.Entries(0)

                            siteName = ""
                            For Each attribute In resultEntry.Attributes.Values
                                get_attribute_values(attribute, attributeValues, True)
                                siteName = attributeValues(0).ToLower()
                            Next
                        End If
                    Catch
                        ' Substring(20) skips "CN=NTDS Settings,CN=", leaving the server's RDN
                        ' value up to the next comma.
                        siteName = resultEntry.DistinguishedName.Substring(20)
                        siteName = Split(siteName, ",")(0).ToLower()
                    End Try

                    ' InStr gives the 1-based position of ",cn=servers,". Adding 15 (its 12
                    ' characters plus "cn=") lands on the site name, so
                    ' "CN=DC1,CN=Servers,CN=Hub,CN=Sites,..." yields "Hub,CN=Sites,...". gcAdress
                    ' therefore holds a site name, not a host.
                    gcAdress = Mid(resultEntry.DistinguishedName, InStr(resultEntry.DistinguishedName.ToLower(), ",cn=servers,") + 15)
                    ' Each escaped comma is swapped for two characters of equal length, so the cut
                    ' falls at the first unescaped comma and "Hub,CN=Sites,..." becomes "hub".
                    gcAdress = Left(gcAdress, InStr(Replace(gcAdress, "\,", ".."), ",") - 1).ToLower()

                    If replicationMode Then
                        ' forestGCList maps a site name to a Hashtable whose keys are the GC host
                        ' names in that site. Only GCs are added, so every site key has at least
                        ' one host.
                        If Not forestGCList.ContainsKey(gcAdress) Then
                            forestGCList.Add(gcAdress, New Hashtable)
                        End If

                        If Not forestGCList(gcAdress).ContainsKey(siteName) Then
                            forestGCList(gcAdress).Add(siteName, 0)
                        End If
                    End If

                    ' The site whose host shares the current server's first label is remembered as
                    ' the closest site, whether or not that host is a GC.
                    If ldapServer = Split(siteName, ".")(0) Then
                        closestSiteDN = gcAdress
                    End If
                Next

                If forestGCList.Count = 0 Then
                    success = False
                    errorMessage = "Could not find any Global Catalogs"
                Else
                    ' With no closest site, the first host in Hashtable enumeration order is
                    ' returned. That order is not defined, so which GC is picked is arbitrary.
                    If closestSiteDN = "" Then
                        For Each gcAdress In forestGCList.Keys
                            For Each siteName In forestGCList(gcAdress).Keys
                                nearestGCAdress = siteName
                                parentLex.adGC = nearestGCAdress
                                success = True
                                Return success
                            Next
                        Next

                        success = False
                        errorMessage = "Could not find any Global Catalogs"
                    Else
                        For Each gcAdress In forestGCList.Keys
                            ' Because a site is a key only if it holds a GC, the inner loop
                            ' returns that site's first host at once.
                            If gcAdress = closestSiteDN Then
                                For Each siteName In forestGCList(gcAdress).Keys
                                    nearestGCAdress = siteName
                                    parentLex.adGC = nearestGCAdress
                                    success = True
                                    Return success
                                Next
                            End If
                        Next

                        'if we couldn't find the appropriate GC try other sites linked to this one
                        request = New SearchRequest("CN=Inter-Site Transports,CN=Sites," & forestDN, "(objectClass=siteLink)", SearchScope.Subtree, "siteList")
                        ' Each siteLink object lists the DNs of its member sites in siteList, the
                        ' only attribute requested.
                        siteLinkSearchResponse = parentLex.ldapCon.SendRequest(request)
                        If siteLinkSearchResponse.ResultCode <> ResultCode.Success Then
                            success = False
                            errorMessage = "Couldn't read site link list:" & vbCrLf & tidyError(siteLinkSearchResponse)

                        Else
                            'get all sites with links to closest site and include those first then other sites
                            Dim linkedSiteCollection As New Collection

                            For Each siteLinkEntry As SearchResultEntry In siteLinkSearchResponse.Entries
                                For Each attribute In siteLinkEntry.Attributes.Values
                                    ' Reset for each attribute so that only the current link's
                                    ' values are scanned below.
                                    attributeValues = {}
                                    get_attribute_values(attribute, attributeValues, True)
                                Next

                                For x = 0 To attributeValues.Length - 1
                                    ' For every link that contains the closest site, each other
                                    ' member site's RDN is queued. No key is given, so a site in
                                    ' several links is added more than once, which only repeats a
                                    ' lookup.
                                    If get_rdn_pure(attributeValues(x)).ToLower() = closestSiteDN Then
                                        For y = 0 To attributeValues.Length - 1
                                            If x <> y Then
                                                linkedSiteCollection.Add(get_rdn_pure(attributeValues(y)).ToLower(), Nothing, Nothing, Nothing)
                                            End If
                                        Next
                                    End If
                                Next
                            Next

                            'first check the linked sites for a GC
                            For Each testSiteDN In linkedSiteCollection
                                ' Linked sites are tried in the order their links were read, and
                                ' the first one holding a GC wins.
                                For Each gcAdress In forestGCList.Keys
                                    If gcAdress = testSiteDN Then
                                        For Each siteName In forestGCList(gcAdress).Keys
                                            nearestGCAdress = siteName
                                            parentLex.adGC = nearestGCAdress
                                            success = True
                                            Return success
                                        Next
                                    End If
                                Next
                            Next

                            'then check all remaining sites for a GC
                            For Each gcAdress In forestGCList.Keys
                                ' As a last resort, the first host of any site is returned, in
                                ' Hashtable order.
                                For Each siteName In forestGCList(gcAdress).Keys
                                    nearestGCAdress = siteName
                                    parentLex.adGC = nearestGCAdress
                                    success = True
                                    Return success
                                Next
                            Next

                            'No GC found
                            success = False
                            errorMessage = "Could not find any Global Catalogs"
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Search exceptions that are not caught by the inner Try end here. The message is
            ' shown below unless silent is True.
            errorMessage = tidyError(ex)
        End Try

        ' Every failure path, including a caught exception, reaches this point and returns False.
        If silent = False Then
            Dim d = New dlg_msgbox("Error", "Could not find nearest Global Catalog", errorMessage, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentLex, 425, 185, 38)
            d.ShowDialog()
        End If
        Return False
    End Function

    'Don't try to connect to GC twice if we were already asked to connect to it
    'since it's a costly activity
    Public Function try_gc_connect(parentLex As lex, ByRef ldapCon As LdapConnection) As Boolean
        ' Ports 3268 and 3269 are the global catalog's plain and SSL ports. If the current
        ' connection already uses one, the current server is used and True is returned.
        If parentLex.ldapConInfo.ldapPort <> "3268" AndAlso parentLex.ldapConInfo.ldapPort <> "3269" Then
            Dim nearestGCAdress As String = ""

            'Check if we already have a GC connection for this environment object
            If Not IsNothing(parentLex.adGCCon) Then
                ' A connection cached by an earlier call is reused, so the host search and port
                ' probes are skipped.
                ldapCon = parentLex.adGCCon
                Return True
            Else
                If get_nearest_gc(parentLex, nearestGCAdress, True) Then
                    'try SSL, then plain
                    If parentLex.ldapConInfo.ldapSSL AndAlso port_reachable(nearestGCAdress, "3269", 0) Then
                        ' Two separate connections are created: one is cached on parentLex for
                        ' later calls and the other is returned to the caller.
                        parentLex.adGCCon = get_ldapConnection(parentLex.ldapConInfo, "3269", nearestGCAdress)
                        ldapCon = get_ldapConnection(parentLex.ldapConInfo, "3269", nearestGCAdress)
                        Return True
                    ElseIf port_reachable(nearestGCAdress, "3268", 0) Then
                        parentLex.adGCCon = get_ldapConnection(parentLex.ldapConInfo, "3268", nearestGCAdress)
                        ldapCon = get_ldapConnection(parentLex.ldapConInfo, "3268", nearestGCAdress)
                        Return True
                    Else
                        ' Falls back to a connection on the current server but returns False, so
                        ' the caller knows it is not a GC.
                        ldapCon = get_ldapConnection(parentLex.ldapConInfo, "", "")
                        Return False
                    End If
                Else
                    ldapCon = get_ldapConnection(parentLex.ldapConInfo, "", "")
                    Return False
                End If
            End If
        Else
            ldapCon = get_ldapConnection(parentLex.ldapConInfo, "", "") 'Use current server instead of going for a different GC
            Return True
        End If
    End Function

    ''' <summary>
    ''' schIdx has no declared type. The string at G_schema(schIdx)(1)(1) is compared with three
    ''' fixed names, and Option Compare Text makes each match ignore case.
    ''' </summary>
    Public Function isADAM(ByVal schIdx) As Boolean
        If G_schema(schIdx)(1)(1) = "Windows Server 2003 ADAM" OrElse G_schema(schIdx)(1)(1) = "Windows Server 2008 AD LDS" OrElse G_schema(schIdx)(1)(1) = "Windows Server 2008 R2 AD LDS" Then
            Return True
        Else
            Return False
        End If
    End Function

End Module
