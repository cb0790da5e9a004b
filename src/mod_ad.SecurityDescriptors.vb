' Converts Active Directory security descriptors between their binary form and the list-view rows
' and arrays the UI edits, and writes owner and group changes back over LDAP.
' get_ad_inherited_aces briefly writes an unprotected copy of an object's descriptor, reads back
' what the directory stores, lists the inherited ACEs and then restores the original value.
' securitydescriptor_to_winform decodes a descriptor into owner, group and per-ACE arrays from
' ace_to_data, and winform_to_securitydescriptor rebuilds a descriptor from list items whose Tags
' hold those same fields. The list-item layout built in get_ad_inherited_aces (column 1 "x", Tags
' on columns 2, 3 and 11) is the layout winform_to_securitydescriptor reads back, so the two must
' change together.
Option Compare Text

Imports System.DirectoryServices.Protocols
Imports System.Windows.Forms
Imports System.Collections
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.DirectoryServices

Partial Module mod_ad
    ''' <summary>
    ''' read ace from raw data
    ''' </summary>
    ''' <param name="parentLex">parent LEX-instance</param>
    ''' <param name="objDN">dn of object</param>
    ''' <param name="attrName">name of SD attribute (ntSD or nTSecurityDescriptor)</param>
    ''' <param name="perm">defines type of aces to list: true=permissions, false=auditing</param>
    ''' <param name="wasEmpty">SD was empty before</param>
    ''' <param name="oldValueInPut">value if SD was not empty before</param>
    ''' <param name="parentForm">ui-element for setting focus when prompting for password to enable rulepriotection</param>
    ''' <param name="result"></param>
    ''' <param name="errorMsg">result message</param>
    ''' <returns>true on success</returns>
    Public Function get_ad_inherited_aces(ByVal parentLex As lex,
                                          ByVal objDN As String,
                                          ByVal attrName As String,
                                          ByVal perm As Boolean,
                                          ByVal wasEmpty As Boolean,
                                          ByVal oldValueInPut As Byte(),
                                          ByVal parentForm As Form,
                                          ByRef result() As System.Windows.Forms.ListViewItem,
                                          ByRef errorMsg As String) As Boolean
        Dim dialogRes As DialogResult
        Dim lavListItem As ListViewItem
        Dim searchreq As SearchRequest = Nothing
        Dim Response As SearchResponse = Nothing
        Dim entry As SearchResultEntry
        Dim attr As DirectoryAttribute
        Dim attributes As New Hashtable(ciComparer)
        Dim object_ACL As Byte()
        Dim rawdata As Byte()
        Dim dacl As RawAcl
        Dim ace As Object()
        Dim aceData As Object()
        Dim i As Integer
        Dim rawSD As RawSecurityDescriptor
        Dim daclInheritedFromStart As Boolean
        Dim originalValue As Byte()
        Dim dirSecCurrent As New ActiveDirectorySecurity
        Dim sdWritten As Boolean = False

        aceData = New Object() {}
        ' The caller's value is used as the original descriptor unless wasEmpty is set, in which
        ' case it is read fresh from the directory below.
        originalValue = oldValueInPut
        dacl = Nothing
        daclInheritedFromStart = False
        errorMsg = ""
        ' An empty array with upper bound -1 lets the UBound + 1 growth further down start at
        ' index 0.
        ReDim result(-1)

        Try
            'get object's DACL
            If wasEmpty Then
                ' Base-scope search on the object itself that asks only for the descriptor
                ' attribute, so Entries(0) is that object.
                searchreq = New SearchRequest(objDN, "(objectClass=*)", SearchScope.Base, attrName)
                Response = parentLex.ldapCon.SendRequest(searchreq)
                For Each attr In Response.Entries(0).Attributes.Values
                    get_attribute_octets(attr, aceData, True)
                    attributes.Add(attr.Name, aceData)
                Next

                If Not attributes.ContainsKey(attrName) Then
                    errorMsg = "Attribute <" & attrName & "> not found."
                    Return False
                End If
                ' The first value of the attribute is taken as the descriptor bytes.
                originalValue = attributes(attrName)(0)
            End If

            ' Protection is cleared only on the list being examined: the DACL when perm is True,
            ' the SACL otherwise; with isProtected False the second argument has no effect.
            dirSecCurrent.SetSecurityDescriptorBinaryForm(originalValue)
            If perm Then
                dirSecCurrent.SetAccessRuleProtection(False, False)
            Else
                dirSecCurrent.SetAuditRuleProtection(False, False)
            End If

            ' object_ACL is the unprotected descriptor; it is written now and passed later as the
            ' current value when the original is restored.
            object_ACL = DirectCast(dirSecCurrent.GetSecurityDescriptorBinaryForm(), Byte())

            'overwrite SD
            If Not write_attribute(parentLex.ldapCon, objDN, attrName, parentLex.ldapConInfo.ldapControls, parentLex.dirType, False, False, originalValue, object_ACL, parentForm, False, False, dialogRes) Then
                errorMsg = "Could not set RuleProtection for attribute <" & attrName & ">."
                Return False
            End If
            ' From here on the directory holds the modified descriptor, so the Catch block must
            ' write originalValue back.
            sdWritten = True
            ' The table and aceData are reset before the second read; otherwise Hashtable.Add
            ' would throw on the duplicate attribute name.
            attributes.Clear()
            aceData = New Object() {}

            'get current disacretary-acl and save for restauration
            searchreq = New SearchRequest(objDN, "(objectClass=*)", SearchScope.Base, attrName)
            Response = parentLex.ldapCon.SendRequest(searchreq)
            For Each attr In Response.Entries(0).Attributes.Values
                get_attribute_octets(attr, aceData, True)
                attributes.Add(attr.Name, aceData)
            Next

            ' If the attribute is gone, the original is restored here directly and sdWritten is
            ' cleared so no second restore is attempted.
            If Not attributes.ContainsKey(attrName) Then
                errorMsg = "Attribute <" & attrName & "> not found."
                sdWritten = False
                write_attribute(parentLex.ldapCon, objDN, attrName, parentLex.ldapConInfo.ldapControls, parentLex.dirType, False, False, object_ACL, originalValue, parentForm, False, False, dialogRes)
                Return False
            End If
            rawdata = attributes(attrName)(0)

            rawSD = New RawSecurityDescriptor(rawdata, 0)
            If perm Then
                ' daclInheritedFromStart is set only when the chosen ACL is present; if it is
                ' absent no rows are added, but the descriptor is still restored and True is
                ' returned with an empty result.
                If (rawSD.ControlFlags And ControlFlags.DiscretionaryAclPresent) <> 0 Then
                    dacl = rawSD.DiscretionaryAcl
                    daclInheritedFromStart = True
                End If
            Else
                If (rawSD.ControlFlags And ControlFlags.SystemAclPresent) <> 0 Then
                    dacl = rawSD.SystemAcl
                    daclInheritedFromStart = True
                End If
            End If

            If daclInheritedFromStart Then
                ' Only ACEs whose ace(1) flag is True become rows, so explicit entries in the
                ' re-read descriptor are left out of the result.
                For i = 0 To dacl.Count - 1
                    'get ace
                    ace = ace_to_data(parentLex, dacl(i))

                    'extract ace & add listitem
                    If CBool(ace(1)) Then
                        lavListItem = New ListViewItem
                        lavListItem.Text = CStr(ace(0))
                        lavListItem.ForeColor = G_noFilledColor
                        ' The "x" in column 1 makes winform_to_securitydescriptor skip these rows,
                        ' so listed inherited ACEs are never written back as explicit rules.
                        lavListItem.SubItems.Add("x")
                        lavListItem.SubItems.Add(ace(2) & " " & ace(12))

                        lavListItem.SubItems.Add(ace(3))
                        lavListItem.SubItems.AddRange(New String() {IIf(CBool(ace(4)), "x", ""), IIf(CBool(ace(5)), "x", ""), IIf(CBool(ace(6)), "x", ""), IIf(CBool(ace(7)), "x", ""), _
                                                                    IIf(CBool(ace(8)), "x", ""), IIf(CBool(ace(9)), "x", ""), IIf(CBool(ace(10)), "x", "")})
                        lavListItem.SubItems.Add(ace(11))
                        ' The row Tag holds ace(12), which winform_to_securitydescriptor reads
                        ' back with CInt(item.Tag) as the access mask of the rule.
                        lavListItem.Tag = ace(12)
                        lavListItem.SubItems(1).Tag = False
                        ' Column 2's Tag is cast to IdentityReference and column 3's Tag to Guid
                        ' (object type) when the rule is rebuilt.
                        lavListItem.SubItems(2).Tag = ace(13)
                        lavListItem.SubItems(3).Tag = ace(14)
                        lavListItem.SubItems(4).Tag = ace(4)
                        lavListItem.SubItems(5).Tag = ace(5)
                        lavListItem.SubItems(6).Tag = ace(6)
                        lavListItem.SubItems(7).Tag = ace(7)
                        lavListItem.SubItems(8).Tag = ace(8)
                        lavListItem.SubItems(9).Tag = ace(9)
                        lavListItem.SubItems(10).Tag = ace(10)
                        ' Column 11's Tag is the array {ace(16), ace(17), ace(15)}, read back by
                        ' index as the inheritance flags, propagation flags and inherited object
                        ' type Guid, in the order AccessRuleFactory and AuditRuleFactory take
                        ' them.
                        lavListItem.SubItems(11).Tag = New Object() {ace(16), ace(17), ace(15)}

                        ' The result array grows by one slot for each listed ACE.
                        ReDim Preserve result(UBound(result) + 1)
                        result(UBound(result)) = lavListItem
                    End If
                Next
            End If

            'restore old SD
            If Not write_attribute(parentLex.ldapCon, objDN, attrName, parentLex.ldapConInfo.ldapControls, parentLex.dirType, False, False, object_ACL, originalValue, parentForm, False, False, dialogRes) Then
                errorMsg = "Could not write old value for attribute <" & attrName & ">!"
                Return False
            End If

            Return True
        Catch ex As Exception
            errorMsg = ex.Message
            ' A restore is attempted only if the modified descriptor was written; a failing
            ' restore is swallowed so errorMsg keeps the first exception's message.
            If sdWritten Then
                Try
                    write_attribute(parentLex.ldapCon, objDN, attrName, parentLex.ldapConInfo.ldapControls, parentLex.dirType, False, False, object_ACL, originalValue, parentForm, False, False, dialogRes)
                Catch
                End Try
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' set owner and group of an object in AD
    ''' </summary>
    ''' <param name="parentLex">parent LEX-instance</param>
    ''' <param name="objDN">dn of object</param>
    ''' <param name="ownerSid">sid of new owner</param>
    ''' <param name="groupSID">sid of new owner-group</param>
    ''' <param name="errorDescription">optional output of error description</param>
    ''' <returns>true on success</returns>
    Public Function set_ad_owner(ByVal parentLex As lex,
                                 ByVal objDN As String,
                                 ByVal ownerSid As SecurityIdentifier,
                                 ByVal groupSID As SecurityIdentifier,
                                 ByRef errorDescription As String) As Boolean
        Dim modReq As ModifyRequest = Nothing
        Dim modRes As ModifyResponse = Nothing
        Dim object_value As Byte() = Nothing
        ' A fresh ActiveDirectorySecurity with only owner and group set; its DACL and SACL are not
        ' meant to reach the object.
        Dim dirsecCurrent As New ActiveDirectorySecurity

        Try
            'change owners
            dirsecCurrent.SetOwner(ownerSid)
            dirsecCurrent.SetGroup(groupSID)
            object_value = DirectCast(dirsecCurrent.GetSecurityDescriptorBinaryForm(), Byte())

            'set new security descriptor
            modReq = New ModifyRequest(objDN,
                                        DirectoryAttributeOperation.Replace,
                                        "nTSecurityDescriptor",
                                        New Object() {object_value})
            add_ldapcontrols(modReq, parentLex.ldapConInfo.ldapControls)
            ' The flag control with Owner Or Group tells the server to apply only those parts of
            ' the replaced nTSecurityDescriptor, so the object's existing DACL and SACL stay
            ' untouched; marking it critical makes the server reject the request rather than
            ' ignore the control.
            Dim dirSecFlags As New SecurityDescriptorFlagControl(SecurityMasks.Group Or SecurityMasks.Owner)
            dirSecFlags.IsCritical = True
            dirSecFlags.ServerSide = True
            modReq.Controls.Add(dirSecFlags)
            modRes = DirectCast(parentLex.ldapCon.SendRequest(modReq), ModifyResponse)

            ' A non-success result and a thrown exception both produce False, with the text
            ' formatted through tidyError.
            If modRes.ResultCode = ResultCode.Success Then
                errorDescription = ""
                Return True
            Else
                errorDescription = tidyError(modRes)
                Return False
            End If
        Catch ex As Exception
            errorDescription = tidyError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' determines position of ace in list
    ''' </summary>
    ''' <param name="lst">listview with CHANGE aces</param>
    ''' <param name="sid">raw sid to compare</param>
    ''' <returns>0=no ace, 1=change ace exists, 2=change-ace is first ace</returns>
    Public Function sid_marker(ByVal lst As ListView,
                               ByVal sid As Byte()) As Integer
        Dim i As Integer

        For i = 0 To lst.Items.Count - 1
            ' Each item's Tag must hold the raw SID bytes, or DirectCast throws. The first match
            ' decides: a match at index 0 gives 2, a match at index 3 gives 1, and no match gives
            ' 0.
            If hexray_is_equal(sid, DirectCast(lst.Items(i).Tag, Byte())) Then
                If i = 0 Then
                    Return 2
                Else
                    Return 1
                End If
            End If
        Next

        Return 0
    End Function


    ''' <summary>
    ''' extract items from RawSecurityDescriptor
    ''' </summary>
    ''' <param name="parentLex">parent LEX-instance</param>
    ''' <param name="data">raw data of SD (byte-array)</param>
    ''' <param name="owner">REF:display of owner</param>
    ''' <param name="ownerSID">REF:SID of owner</param>
    ''' <param name="ownerGroup">REF:display of owner-group</param>
    ''' <param name="perm">REF:aces</param>
    ''' <param name="permInherited">REF:SD is inherited from parent</param>
    ''' <param name="audit">REF:aces</param>
    ''' <param name="auditInherited">REF:SD is inherited from parent</param>
    ''' <returns>true in case of success</returns>
    Public Function securitydescriptor_to_winform(ByVal parentLex As lex,
                                                  ByVal data As Byte(),
                                                  ByRef owner As String,
                                                  ByRef ownerSID As SecurityIdentifier,
                                                  ByRef ownerGroup As String,
                                                  ByRef ownerGroupSID As SecurityIdentifier,
                                                  ByRef perm() As Object, ByRef permInherited As Boolean,
                                                  ByRef audit() As Object, ByRef auditInherited As Boolean) As Boolean
        Dim rawSD As RawSecurityDescriptor
        Dim dacl As RawAcl
        Dim ai As Integer
        ' Both outputs start as empty arrays, so callers get zero-length arrays when an ACL is
        ' absent or parsing fails.
        perm = New Object() {}
        audit = New Object() {}

        Try
            rawSD = New RawSecurityDescriptor(data, 0)

            'evaluate owner & group
            Try
                ' ownerSID is assigned before .Value is read, so a descriptor without an owner
                ' leaves ownerSID as Nothing and owner as "" when Value throws.
                ownerSID = rawSD.Owner
                owner = rawSD.Owner.Value
            Catch ex As Exception
                owner = ""
            End Try
            Try
                ' Same handling as the owner: a missing group gives Nothing and "".
                ownerGroupSID = rawSD.Group
                ownerGroup = rawSD.Group.Value
            Catch ex As Exception
                ownerGroup = ""
            End Try

            ' Inherited means the protected flag is clear; for example, flags containing
            ' DiscretionaryAclProtected give permInherited = False.
            permInherited = (rawSD.ControlFlags And ControlFlags.DiscretionaryAclProtected) = 0
            auditInherited = (rawSD.ControlFlags And ControlFlags.SystemAclProtected) = 0

            ' The present flag and a non-null ACL are both required; perm is then sized to exactly
            ' one element per ACE, each the array built by ace_to_data.
            If (rawSD.ControlFlags And ControlFlags.DiscretionaryAclPresent) <> 0 AndAlso Not IsNothing(rawSD.DiscretionaryAcl) Then
                dacl = rawSD.DiscretionaryAcl
                ReDim perm(dacl.Count - 1)
                For ai = 0 To dacl.Count - 1
                    perm(ai) = ace_to_data(parentLex, dacl(ai))
                Next
            End If

            Dim controlflag As Object = rawSD.ControlFlags

            If (rawSD.ControlFlags And ControlFlags.SystemAclPresent) <> 0 AndAlso Not IsNothing(rawSD.SystemAcl) Then
                dacl = rawSD.SystemAcl
                ReDim audit(dacl.Count - 1)
                For ai = 0 To dacl.Count - 1
                    audit(ai) = ace_to_data(parentLex, dacl(ai))
                Next
            End If
            ' A missing owner or group still counts as success; only a parse failure or an
            ' exception from ace_to_data returns False.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' generate rawSecurityDescriptor from items
    ''' </summary>
    ''' <param name="perm">aces</param>
    ''' <param name="permInherited">sd is inherited from parent</param>
    ''' <param name="audit">aces</param>
    ''' <param name="auditInherited">sd is inherited from parent</param>
    ''' <param name="owner">OPTIONAL: owner</param>
    ''' <param name="ownergroup">OPTIONAL: owner-group</param>
    ''' <param name="data">generated data</param>
    ''' <returns>true on success</returns>
    Public Function winform_to_securitydescriptor(ByVal perm As ListView.ListViewItemCollection,
                                                  ByVal permInherited As Boolean,
                                                  ByVal audit As ListView.ListViewItemCollection,
                                                  ByVal auditInherited As Boolean,
                                                  ByVal owner As SecurityIdentifier,
                                                  ByVal ownergroup As SecurityIdentifier,
                                                  ByRef data As Byte()) As Boolean
        ' The descriptor starts empty, so the output holds only the rules taken from the lists
        ' plus the protection flags, owner and group set below.
        Dim direcSec2Set As New ActiveDirectorySecurity
        Dim adAce As ActiveDirectoryAccessRule
        Dim adAceAudit As ActiveDirectoryAuditRule
        Dim item As ListViewItem
        Dim auditFlag As Integer
        Try
            'evaluate perm
            For Each item In perm
                ' Rows are skipped when column 1 is "x" (inherited rows from
                ' get_ad_inherited_aces), when the mask in Tag is 0, or when column 2 starts with
                ' "ERROR:"; Option Compare Text makes the "x" test case-insensitive.
                If item.SubItems(1).Text <> "x" AndAlso item.Tag <> 0 AndAlso Not item.SubItems(2).Text.StartsWith("ERROR:") Then
                    ' Each rule is created as non-inherited; row text "Grant" (any case, under
                    ' Option Compare Text) gives Allow, any other text gives Deny.
                    adAce = DirectCast(direcSec2Set.AccessRuleFactory(DirectCast(item.SubItems(2).Tag, IdentityReference),
                                                                      CInt(item.Tag),
                                                                      False,
                                                                      item.SubItems(11).Tag(0),
                                                                      item.SubItems(11).Tag(1),
                                                                      CInt(IIf(item.Text = "Grant", AccessControlType.Allow, AccessControlType.Deny)),
                                                                      CType(item.SubItems(3).Tag, Guid),
                                                                      CType(item.SubItems(11).Tag(2), Guid)), ActiveDirectoryAccessRule)
                    direcSec2Set.AddAccessRule(adAce)
                End If
            Next

            'evaluate audit
            For Each item In audit
                ' Unlike the permission loop, audit rows are not checked for a zero mask.
                If item.SubItems(1).Text <> "x" AndAlso Not item.SubItems(2).Text.StartsWith("ERROR:") Then
                    ' auditFlag is not reset per row, so text matching none of the cases reuses
                    ' the previous row's flags, or 0 for the first row.
                    Select Case item.Text
                        Case "Success"
                            auditFlag = AuditFlags.Success
                        Case "Failure"
                            auditFlag = AuditFlags.Failure
                        Case "Success+Failure"
                            auditFlag = AuditFlags.Failure Or AuditFlags.Success
                    End Select
                    adAceAudit = DirectCast(direcSec2Set.AuditRuleFactory(CType(item.SubItems(2).Tag, IdentityReference),
                                                                      CInt(item.Tag),
                                                                      False,
                                                                      item.SubItems(11).Tag(0),
                                                                      item.SubItems(11).Tag(1),
                                                                      auditFlag,
                                                                      CType(item.SubItems(3).Tag, Guid),
                                                                      CType(item.SubItems(11).Tag(2), Guid)), ActiveDirectoryAuditRule)
                    direcSec2Set.AddAuditRule(adAceAudit)
                End If
            Next


            ' Protection is the inverse of the inherited flags; because every rule added above is
            ' non-inherited, passing False for preserveInheritance drops nothing from this
            ' descriptor.
            direcSec2Set.SetAccessRuleProtection(Not permInherited, False)
            direcSec2Set.SetAuditRuleProtection(Not auditInherited, False)
            direcSec2Set.SetOwner(owner)
            direcSec2Set.SetGroup(ownergroup)
            ' The binary form produced here is the output; on any exception False is returned and
            ' data is left unchanged.
            data = direcSec2Set.GetSecurityDescriptorBinaryForm

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
