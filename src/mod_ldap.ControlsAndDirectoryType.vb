' Identifies the directory product and version from a rootDSE table, attaches LDAP controls to
' requests or control arrays, and merges standard operational attributes into a cached schema. The
' control helpers skip requests whose DN is empty, and two of them ignore an OID that is already
' present. Option Compare Text makes every = and Like comparison in this module case-insensitive.
' String methods such as StartsWith are not affected by it.
Option Compare Text

Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports System.Runtime.InteropServices
Imports System.text

Partial Module mod_ldap

	''' <summary>
	''' Copies each StandardOperationals entry into the schema at idx. It goes into the
	''' attribute-type table with its value, and into the operational-may table with 0. Keys already
	''' present are skipped, so repeat calls do not fail on a duplicate Add.
	''' </summary>
	Public Sub add_standard_operationals(ByVal idx As Integer)

		Dim s As String

		For Each s In StandardOperationals.Keys
			If Not lexv.G_schema(idx)(SCHEMA.ALL_ATTRIBUTE_TYPES).ContainsKey(s) Then
				lexv.G_schema(idx)(SCHEMA.ALL_ATTRIBUTE_TYPES).Add(s, StandardOperationals.Item(s))
			End If
			If Not lexv.G_schema(idx)(SCHEMA.OPERATIONAL_MAY).ContainsKey(s) Then
				lexv.G_schema(idx)(SCHEMA.OPERATIONAL_MAY).Add(s, 0)
			End If
		Next

	End Sub

	Public Sub add_ldapcontrols(ByRef ldapRequest As DirectoryServices.Protocols.DirectoryRequest, ByVal ldapControls() As DirectoryControl)

		Dim c As Integer
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		If IsNothing(ldapRequest) Then Return
		If IsNothing(ldapControls) Then Return
		If ldapControls.Length = 0 Then Return
		' The empty-DN guards cover only search, modify and modify-DN requests. Any other request
		' type gets its controls regardless of its DN.
		If TypeOf ldapRequest Is System.DirectoryServices.Protocols.SearchRequest AndAlso DirectCast(ldapRequest, System.DirectoryServices.Protocols.SearchRequest).DistinguishedName.Length = 0 Then Return
		If TypeOf ldapRequest Is System.DirectoryServices.Protocols.ModifyRequest AndAlso DirectCast(ldapRequest, System.DirectoryServices.Protocols.ModifyRequest).DistinguishedName.Length = 0 Then Return
		If TypeOf ldapRequest Is System.DirectoryServices.Protocols.ModifyDNRequest AndAlso DirectCast(ldapRequest, System.DirectoryServices.Protocols.ModifyDNRequest).DistinguishedName.Length = 0 Then Return
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		For c = 0 To ldapControls.Length - 1
			' Unlike add_single_ldapcontrol, this adds every control with no OID check, so
			' duplicates can be attached.
			ldapRequest.Controls.Add(ldapControls(c))
		Next
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	End Sub

	Public Sub add_single_ldapcontrol(ByRef ldapRequest As DirectoryServices.Protocols.DirectoryRequest, ByVal ldapControlOID As String, ByVal data() As Byte, ByVal isCritical As Boolean, ByVal serverSide As Boolean)

		Dim ctrl As DirectoryControl
		Dim found As Boolean = False
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		If IsNothing(ldapRequest) Then Return
		If TypeOf ldapRequest Is System.DirectoryServices.Protocols.SearchRequest AndAlso DirectCast(ldapRequest, System.DirectoryServices.Protocols.SearchRequest).DistinguishedName.Length = 0 Then Return
		If TypeOf ldapRequest Is System.DirectoryServices.Protocols.ModifyRequest AndAlso DirectCast(ldapRequest, System.DirectoryServices.Protocols.ModifyRequest).DistinguishedName.Length = 0 Then Return
		If TypeOf ldapRequest Is System.DirectoryServices.Protocols.ModifyDNRequest AndAlso DirectCast(ldapRequest, System.DirectoryServices.Protocols.ModifyDNRequest).DistinguishedName.Length = 0 Then Return
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		For Each ctrl In ldapRequest.Controls
			If ctrl.Type = ldapControlOID Then
				found = True
				Exit For
			End If
		Next
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		If Not found Then
			ldapRequest.Controls.Add(New DirectoryControl(ldapControlOID, data, isCritical, serverSide))
		End If
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	End Sub

	''' <summary>
	''' Grows the caller's array, which is passed ByRef, only when no element has the OID. A Nothing
	''' array stays Nothing, so callers must start from an empty array.
	''' </summary>
	Public Sub build_ldapcontrol_array(ByRef array() As DirectoryControl, ByVal ldapControlOID As String, ByVal data() As Byte, ByVal isCritical As Boolean, ByVal serverSide As Boolean)

		Dim n As Integer
		Dim found As Boolean = False
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		If IsNothing(array) Then
			Return
		End If
		For n = 0 To array.Length - 1
			If array(n).Type = ldapControlOID Then
				found = True
				Exit For
			End If
		Next
		If Not found Then
			' ReDim to upper bound array.Length adds exactly one slot. For example, a length of 2
			' becomes 3, and the new control goes into index 2.
			ReDim Preserve array(array.Length)
			array(array.Length - 1) = New DirectoryControl(ldapControlOID, data, isCritical, serverSide)
		End If
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	End Sub
	Public Function get_dir_type(ByVal rootDSE As Hashtable) As Integer

		Dim s As String
		Dim x As Integer
		Dim ret As Integer = DIR.GENERIC
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		If rootDSE.ContainsKey(RDSE.SUP_CAPABILITIES) Then
			' The capability check runs before the key scan, so it decides the result even when
			' other markers are also present.
			For x = 0 To UBound(rootDSE.Item(RDSE.SUP_CAPABILITIES))
				If rootDSE.Item(RDSE.SUP_CAPABILITIES)(x) = "1.2.840.113556.1.4.800" Then Return DIR.AD
			Next
		End If
		' Keys are visited in Hashtable order, which is not insertion order. When markers for
		' several products are present, whichever key comes first decides the result.
		For Each s In rootDSE.Keys
			If s = "isGlobalCatalogReady" OrElse _
				s = "highestCommittedUSN" Then Return DIR.AD
			If s = "ogSupportedProfile" Then Return DIR.ORACLE
			If s = "vendorName" Then
				' Only the first vendorName value is tested. Like is case-insensitive here, so
				' "novell" also matches.
				If rootDSE.Item(s)(0) Like "*Novell*" Then Return DIR.EDIR
				If rootDSE.Item(s)(0) Like "*Sun*" Then Return DIR.IPLANET
				If rootDSE.Item(s)(0) Like "*Netscape*" Then Return DIR.IPLANET
			End If
			If s = "namingContexts" Then
				For x = 0 To UBound(rootDSE.Item(s))
					' StartsWith is case-sensitive despite Option Compare Text, so a context
					' beginning "OU=_ABViews_" does not match.
					If CStr(rootDSE.Item(s)(x)).StartsWith("ou=_ABViews_") Then Return DIR.DOMINO
				Next
			End If
			If s = "objectClass" OrElse _
				s = "structuralObjectClass" Then
				For x = 0 To UBound(rootDSE.Item(s))
					If rootDSE.Item(s)(x) = "OpenLDAProotDSE" Then Return DIR.OPENLDAP
				Next
			End If
		Next
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		Return ret
		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	End Function

	Public Function get_dir_version(ByVal rootDSE As Hashtable, ByVal dirType As Integer) As String

		Dim ret As String = ""
		Dim w2k, w2k3, w2k8, adam, adamr2 As Boolean
		Dim x As Integer

		If dirType = DIR.AD Then
			If rootDSE.ContainsKey(RDSE.SUP_CAPABILITIES) Then
				' Every capability is scanned before any decision is made, because the version
				' depends on combinations of flags, not on the first match.
				w2k = False : adam = False : w2k3 = False : w2k8 = False : adamr2 = False
				For x = 0 To rootDSE.Item(RDSE.SUP_CAPABILITIES).Length - 1
					If rootDSE.Item(RDSE.SUP_CAPABILITIES)(x) = "1.2.840.113556.1.4.800" Then w2k = True
					If rootDSE.Item(RDSE.SUP_CAPABILITIES)(x) = "1.2.840.113556.1.4.1851" Then adam = True
					If rootDSE.Item(RDSE.SUP_CAPABILITIES)(x) = "1.2.840.113556.1.4.1670" Then w2k3 = True
					If rootDSE.Item(RDSE.SUP_CAPABILITIES)(x) = "1.2.840.113556.1.4.1935" Then w2k8 = True
					If rootDSE.Item(RDSE.SUP_CAPABILITIES)(x) = "1.2.840.113556.1.4.2080" Then adamr2 = True
				Next
				' The checks run from most specific to least. For example, the capability set
				' {…1851, …1935} has no …2080, so it falls to the second check and yields "Windows
				' Server 2008 AD LDS".
				If adam AndAlso adamr2 Then Return "Windows Server 2008 R2 AD LDS"
				If adam AndAlso w2k8 Then Return "Windows Server 2008 AD LDS"
				If adam AndAlso w2k3 Then Return "Windows Server 2003 ADAM"
				If adamr2 Then Return "Windows Server 2008 R2 AD DS"
				If w2k8 Then Return "Windows Server 2008 AD DS"
				If w2k3 Then Return "Windows Server 2003"
				If w2k Then Return "Windows Server 2000"
			End If
		End If

		' This is reached for non-AD types, or for AD when no known capability matched. It returns
		' the first vendor-version value, or "" if there is none.
		If rootDSE.ContainsKey(RDSE.VENDOR_VERSION) Then
			Return rootDSE.Item(RDSE.VENDOR_VERSION)(0)
		End If
		Return ret

	End Function

End Module
