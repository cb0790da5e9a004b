' Reduces an object's security settings to comparable check values, taken either from the
' permission and audit list views of a form or from a raw binary security descriptor, and turns
' single ACEs into 18-entry arrays of display text and raw values. Both check routines fill the
' same ByRef outputs: a byte array for permissions, one for auditing, two inheritance flags, and
' an owner string made of the owner SID followed by the group SID. The form path rebuilds an
' ActiveDirectorySecurity object from the rows' tags and serializes it, while the descriptor path
' copies the stored ACLs. Option Compare Text makes the string =, <> and Select Case comparisons
' here case-insensitive.
Option Compare Text
Imports LEX.LEXException
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports System.Security.Cryptography
Imports System.Security.AccessControl


Partial Module mod_ad

    ''' <summary>
    ''' Rebuilds permission and audit rule sets from list view rows and serializes each one. The
    ''' inheritance outputs come straight from the two checkboxes, and a failure while building one
    ''' rule set empties only that set's byte array.
    ''' </summary>
    Public Sub winform_to_checkdata(ByVal perm As ListView.ListViewItemCollection, ByVal permChk As CheckBox, ByVal audit As ListView.ListViewItemCollection, ByVal auditChk As CheckBox, ByVal owner As System.Security.Principal.SecurityIdentifier, ByVal ownergroup As System.Security.Principal.SecurityIdentifier, ByRef permCheck As Byte(), ByRef permInheritedCheck As Boolean, ByRef auditCheck As Byte(), ByRef auditInheritedCheck As Boolean, ByRef ownerCheck As String)

        permInheritedCheck = permChk.Checked
        auditInheritedCheck = auditChk.Checked

        ' Declared outside the audit loop, so a row whose text matches no case keeps the flags of
        ' the row before it (0 for the first row).
        Dim audit_flags As Integer
        Dim acePerm As System.DirectoryServices.ActiveDirectoryAuditRule
        Dim aceItem As ListViewItem
        Dim adsecurity As System.DirectoryServices.ActiveDirectorySecurity

        Dim acl As System.DirectoryServices.ActiveDirectoryAccessRule
        ' Never assigned, so it holds the default Guid and is used for rows whose object-type tags
        ' are Nothing.
        Dim empty_guid As Guid

        Try

            ' A fresh descriptor per list, so only rows from this list end up in the serialized
            ' result.
            adsecurity = New System.DirectoryServices.ActiveDirectorySecurity
            For Each aceItem In perm
                ' Rows marked "x" in the second column are left out, and under Option Compare Text
                ' an "X" is left out too.
                If aceItem.SubItems(1).Text <> "x" Then
                    ' The row tag is the access mask, so a permission row with mask 0 adds no
                    ' rule.
                    If aceItem.Tag <> 0 Then
                        ' Rows whose identity column shows an error text are skipped instead of
                        ' aborting the whole rebuild.
                        If Not aceItem.SubItems(2).Text.StartsWith("ERROR:") Then
                            ' Only "Grant" (in any case) selects Allow; every other text,
                            ' including "Deny", selects Deny.
                            Dim acePermT As Integer = IIf(aceItem.Text = "Grant", AccessControlType.Allow, AccessControlType.Deny)
                            ' Identity comes from the column 2 tag and the mask from the row tag.
                            ' isInherited is False, so inherited rows are added as explicit rules.
                            ' Inheritance and propagation come from entries 0 and 1 of the column
                            ' 11 tag array, the object type from the column 3 tag, and the
                            ' inherited object type from entry 2.
                            acl = adsecurity.AccessRuleFactory(aceItem.SubItems(2).Tag, _
                                                               aceItem.Tag, _
                                                               False, _
                                                               aceItem.SubItems(11).Tag(0), _
                                                               aceItem.SubItems(11).Tag(1), _
                                                               acePermT, _
                                                               If(aceItem.SubItems(3).Tag Is Nothing, empty_guid, CType(aceItem.SubItems(3).Tag, Guid)), _
                                                               If(aceItem.SubItems(11).Tag(2) Is Nothing, empty_guid, CType(aceItem.SubItems(11).Tag(2), Guid)))

                            adsecurity.AddAccessRule(acl)
                        End If
                    End If
                End If
            Next
            ' The whole descriptor's binary form is the check value; any exception from a bad tag
            ' replaces it with an empty array.
            permCheck = adsecurity.GetSecurityDescriptorBinaryForm()

        Catch
            permCheck = {}
        End Try

        Try

            adsecurity = New System.DirectoryServices.ActiveDirectorySecurity
            ' Unlike the permission loop, audit rows are not filtered on a zero mask tag.
            For Each aceItem In audit
                If aceItem.SubItems(1).Text <> "x" Then
                    If Not aceItem.SubItems(2).Text.StartsWith("ERROR:") Then
                        Select Case aceItem.Text
                            Case "Success"
                                audit_flags = System.Security.AccessControl.AuditFlags.Success
                            Case "Failure"
                                audit_flags = System.Security.AccessControl.AuditFlags.Failure
                            Case "Success+Failure"
                                audit_flags = System.Security.AccessControl.AuditFlags.Success Or System.Security.AccessControl.AuditFlags.Failure
                        End Select

                        ' Same column layout as the permission rows, with audit flags in place of
                        ' allow or deny.
                        acePerm = adsecurity.AuditRuleFactory(aceItem.SubItems(2).Tag, _
                                                              aceItem.Tag, _
                                                              False, _
                                                              aceItem.SubItems(11).Tag(0), _
                                                              aceItem.SubItems(11).Tag(1), _
                                                              audit_flags, _
                                                              If(aceItem.SubItems(3).Tag Is Nothing, empty_guid, CType(aceItem.SubItems(3).Tag, Guid)), _
                                                              If(aceItem.SubItems(11).Tag(2) Is Nothing, empty_guid, CType(aceItem.SubItems(11).Tag(2), Guid)))
                        adsecurity.AddAuditRule(acePerm)
                    End If
                End If
            Next
            auditCheck = adsecurity.GetSecurityDescriptorBinaryForm()

        Catch
            auditCheck = {}
        End Try


        ' Owner and group SID strings are joined with no separator. A Nothing owner or group
        ' throws, is swallowed, and drops that part, so a descriptor with only a group yields just
        ' the group SID.
        ownerCheck = ""
        Try
            ownerCheck = owner.ToString
        Catch
        End Try
        Try
            ownerCheck &= ownergroup.ToString
        Catch
        End Try


    End Sub

    ''' <summary>
    ''' Derives check values from a stored binary descriptor. Unlike the form path, the permission
    ''' and audit outputs hold only the DACL and SACL bytes, not the whole descriptor.
    ''' </summary>
    Public Sub securitydescriptor_to_checkdata(ByVal data As Byte(), ByRef permCheck As Byte(), ByRef permInheritedCheck As Boolean, ByRef auditCheck As Byte(), ByRef auditInheritedCheck As Boolean, ByRef ownerCheck As String)
        Dim rsd As RawSecurityDescriptor
        Dim acl As RawAcl

        ' Outputs are reset first, so an unparsable descriptor returns empty arrays and an empty
        ' owner string. The two Boolean outputs are not set on that path and keep the caller's
        ' values.
        permCheck = {}
        auditCheck = {}
        ownerCheck = ""

        Try
            rsd = New RawSecurityDescriptor(data, 0)
        Catch ex As Exception
            Return
        End Try

        ' Inheritance counts as enabled when the protected flag is clear; a descriptor with
        ' DiscretionaryAclProtected set gives False.
        permInheritedCheck = (rsd.ControlFlags And ControlFlags.DiscretionaryAclProtected) = 0
        auditInheritedCheck = (rsd.ControlFlags And ControlFlags.SystemAclProtected) = 0

        Try
            acl = rsd.DiscretionaryAcl
            ' The buffer is sized exactly to the ACL. A descriptor without a DACL makes acl
            ' Nothing, and the resulting exception leaves an empty array.
            ReDim permCheck(acl.BinaryLength - 1)
            acl.GetBinaryForm(permCheck, 0)
        Catch
            permCheck = {}
        End Try

        Try
            acl = rsd.SystemAcl
            ' Same handling for the SACL; descriptors read without audit data end with an empty
            ' audit array.
            ReDim auditCheck(acl.BinaryLength - 1)
            acl.GetBinaryForm(auditCheck, 0)
        Catch
            auditCheck = {}
        End Try

        ownerCheck = ""
        Try
            ownerCheck = rsd.Owner.ToString
        Catch
        End Try
        Try
            ownerCheck &= rsd.Group.ToString
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Converts an ObjectAce or CommonAce into an 18-entry array: display text, the decoded mask
    ''' columns and a scope description, followed by the raw mask, SID, object-type GUIDs and flags.
    ''' Any failure returns an error array of the same length whose fourth entry starts with
    ''' "ERROR:".
    ''' </summary>
    Public Function ace_to_data(ByVal parentLex As lex, ByVal ace As Object) As Object()
        Dim perm_str As String
        Dim inherited As Boolean

        Dim objectTypeG As Guid
        Dim hasObjectType As Guid
        Dim objectType As String = ""

        Dim propagation As Integer
        Dim inheritance As Integer

        Dim inheritedObjectTypeG As Guid
        Dim hasinheritedObjectType As Guid
        Dim inheritedObjectType As String = ""

        Dim aceMask As Integer
        Dim aceType As Integer
        Dim SecurityIdentifier As SecurityIdentifier = Nothing

        Dim audit_flag As Integer

        Dim mask As Object()
        Dim inheritance_str As String
        Dim objAce As ObjectAce
        Dim xObject As CommonAce
        ' Set when the inheritance and propagation combination has no friendly wording and must be
        ' shown as raw numbers.
        Dim useRawScope As Boolean

        Try
            objAce = Nothing
            xObject = Nothing

            If TypeOf (ace) Is System.Security.AccessControl.ObjectAce Then
                objAce = ace
                inherited = objAce.IsInherited
                aceType = objAce.AceType
                SecurityIdentifier = objAce.SecurityIdentifier
                aceMask = objAce.AccessMask

                ' The object type GUID is only read when its presence flag is set; otherwise both
                ' the string and the Guid are cleared.
                If objAce.ObjectAceFlags And System.Security.AccessControl.ObjectAceFlags.ObjectAceTypePresent Then
                    objectTypeG = objAce.ObjectAceType
                    objectType = objectTypeG.ToString
                    hasObjectType = objAce.ObjectAceType
                    ' An all-zero GUID is blanked like an absent one, so both give the same mask
                    ' decoding and scope text.
                    If objectType = "00000000-0000-0000-0000-000000000000" Then
                        objectType = ""
                    End If
                Else
                    objectType = ""
                    hasObjectType = Nothing
                End If
                inheritance = objAce.InheritanceFlags
                propagation = objAce.PropagationFlags
                ' Same presence check for the inherited object type, which later selects the
                ' class-specific scope text.
                If objAce.ObjectAceFlags And System.Security.AccessControl.ObjectAceFlags.InheritedObjectAceTypePresent Then
                    inheritedObjectTypeG = objAce.InheritedObjectAceType
                    inheritedObjectType = inheritedObjectTypeG.ToString
                    hasinheritedObjectType = objAce.InheritedObjectAceType
                    If inheritedObjectType = "00000000-0000-0000-0000-000000000000" Then
                        inheritedObjectType = ""
                    End If
                Else
                    inheritedObjectType = ""
                    hasinheritedObjectType = Nothing
                End If
                audit_flag = objAce.AuditFlags

            ElseIf TypeOf (ace) Is System.Security.AccessControl.CommonAce Then
                xObject = ace
                inherited = xObject.IsInherited
                aceType = xObject.AceType
                SecurityIdentifier = xObject.SecurityIdentifier
                aceMask = xObject.AccessMask
                objectType = ""
                hasObjectType = Nothing
                inheritance = xObject.InheritanceFlags
                propagation = xObject.PropagationFlags
                inheritedObjectType = ""
                hasinheritedObjectType = Nothing
                audit_flag = xObject.AuditFlags
            Else
                ' Other ACE types raise here and reach the catch with SecurityIdentifier still
                ' Nothing, which produces the "???" error row.
                Err.Raise(-1, , "Unknwon ACE Type")
            End If

            perm_str = ""
            Select Case aceType
                Case System.Security.AccessControl.AceType.AccessAllowed, System.Security.AccessControl.AceType.AccessAllowedCallback, System.Security.AccessControl.AceType.AccessAllowedCallbackObject, System.Security.AccessControl.AceType.AccessAllowedObject
                    perm_str = "Grant"
                Case System.Security.AccessControl.AceType.AccessDenied, System.Security.AccessControl.AceType.AccessDeniedCallback, System.Security.AccessControl.AceType.AccessDeniedCallbackObject, System.Security.AccessControl.AceType.AccessDeniedObject
                    perm_str = "Deny"
                Case System.Security.AccessControl.AceType.SystemAudit, System.Security.AccessControl.AceType.SystemAuditCallback, System.Security.AccessControl.AceType.SystemAuditCallbackObject, System.Security.AccessControl.AceType.SystemAuditObject
                    Select Case audit_flag
                        Case System.Security.AccessControl.AuditFlags.Success
                            perm_str = "Success"
                        Case System.Security.AccessControl.AuditFlags.Failure
                            perm_str = "Failure"
                        ' None is 0, so this case is Success Or Failure (3). An audit flag of None
                        ' matches no case and leaves perm_str empty.
                        Case System.Security.AccessControl.AuditFlags.None Or System.Security.AccessControl.AuditFlags.Failure Or System.Security.AccessControl.AuditFlags.Success
                            perm_str = "Success+Failure"
                    End Select
                Case Else
                    ' Unhandled ACE types show their numeric type, e.g. "??? 17".
                    perm_str = "??? " & aceType
            End Select

            Dim SecurityIdentifier_str As String = SecurityIdentifier.Value
            ' The object type is passed along so the mask decoding can depend on it; an empty
            ' string means no object type.
            mask = aceMask_to_boolarray(parentLex, aceMask, objectType)

            inheritance_str = ""
            useRawScope = False
            ' With an inherited object type, the scope names the target class. NoPropagateInherit
            ' limits it to direct children, and no inheritance at all falls back to raw output.
            If inheritedObjectType <> "" Then
                If inheritance = System.DirectoryServices.ActiveDirectorySecurityInheritance.None Then
                    useRawScope = True
                ElseIf propagation And System.Security.AccessControl.PropagationFlags.NoPropagateInherit Then
                    inheritance_str = "'" & get_ad_class_attr_by_guid(parentLex, inheritedObjectType, True) & "' objects - only direct childs!"
                Else
                    inheritance_str = "'" & get_ad_class_attr_by_guid(parentLex, inheritedObjectType, True) & "' objects"
                End If
            Else
                ' Inheritance is an InheritanceFlags value compared with
                ' ActiveDirectorySecurityInheritance numbers. For example, propagation InheritOnly
                ' (2) with inheritance 1 gives "Child objects only", and propagation 3 with
                ' inheritance 1 gives "Direct child objects only".
                Select Case propagation
                    Case System.Security.AccessControl.PropagationFlags.None
                        Select Case inheritance
                            Case System.DirectoryServices.ActiveDirectorySecurityInheritance.None
                                inheritance_str = "This object only"
                            Case System.DirectoryServices.ActiveDirectorySecurityInheritance.All
                                inheritance_str = "This object and all child objects"
                            Case Else
                                useRawScope = True
                        End Select

                    Case System.Security.AccessControl.PropagationFlags.NoPropagateInherit
                        Select Case inheritance
                            Case System.DirectoryServices.ActiveDirectorySecurityInheritance.None
                                useRawScope = True
                            Case System.DirectoryServices.ActiveDirectorySecurityInheritance.All, System.DirectoryServices.ActiveDirectorySecurityInheritance.Descendents
                                inheritance_str = "This object and all direct child objects"
                            Case Else
                                useRawScope = True
                        End Select

                    Case System.Security.AccessControl.PropagationFlags.InheritOnly
                        Select Case inheritance
                            Case System.DirectoryServices.ActiveDirectorySecurityInheritance.None
                                useRawScope = True
                            Case System.DirectoryServices.ActiveDirectorySecurityInheritance.All
                                inheritance_str = "Child objects only"
                            Case Else
                                useRawScope = True
                        End Select
                    Case System.Security.AccessControl.PropagationFlags.NoPropagateInherit Or System.Security.AccessControl.PropagationFlags.InheritOnly
                        Select Case inheritance
                            Case System.DirectoryServices.ActiveDirectorySecurityInheritance.None
                                useRawScope = True
                            Case System.DirectoryServices.ActiveDirectorySecurityInheritance.All
                                inheritance_str = "Direct child objects only"
                            Case Else
                                useRawScope = True
                        End Select
                    Case Else
                        useRawScope = True
                End Select
            End If
            ' Raw form, e.g. propagation 1 with inheritance 0 gives "[RAW] Propagation: 1,
            ' Inheritance: 0", with the class name appended when an inherited object type exists.
            If useRawScope Then

                If inheritedObjectType <> "" Then
                    inheritance_str = "[RAW] Propagation: " & propagation & ", " & "Inheritance: " & inheritance & ",""" & get_ad_class_attr_by_guid(parentLex, inheritedObjectType, True) & """ Objects"
                Else
                    inheritance_str = "[RAW] Propagation: " & propagation & ", " & "Inheritance: " & inheritance
                End If

            End If

            ' Order: type text, inherited flag, SID string, mask entry 7 then entries 0 to 6,
            ' scope text, raw mask, SID object, object type, inherited object type, inheritance
            ' and propagation.
            Return {perm_str, _
                    inherited, _
                    SecurityIdentifier_str, _
                    mask(7), _
                    mask(0), _
                    mask(1), _
                    mask(2), _
                    mask(3), _
                    mask(4), _
                    mask(5), _
                    mask(6), _
                    inheritance_str, _
                    aceMask, _
                    SecurityIdentifier, _
                    hasObjectType, _
                    hasinheritedObjectType, _
                    inheritance, _
                    propagation _
                   }

        Catch xxx As Exception
            Try
                ' Reading Value from a Nothing SID throws here, so the inner catch handles ACEs
                ' that failed before their SID was read.
                Dim sid_str = SecurityIdentifier.Value
                Return {"!!!", _
                        False, _
                        sid_str, _
                        "ERROR: " & xxx.Message, _
                        False, _
                        False, _
                        False, _
                        False, _
                        False, _
                        False, _
                        False, _
                        "", _
                        "", _
                        0, _
                        SecurityIdentifier, _
                        Nothing, _
                        Nothing, _
                        Nothing _
                       }


            Catch xxx2 As Exception
                ' Last resort when even the SID is unavailable; the SID column shows "???" and the
                ' error message is kept.
                Return {"!!!", _
                        False, _
                        "???", _
                        "ERROR: " & xxx.Message, _
                        False, _
                        False, _
                        False, _
                        False, _
                        False, _
                        False, _
                        False, _
                        "", _
                        "", _
                        0, _
                        Nothing, _
                        Nothing, _
                        Nothing, _
                        Nothing _
                       }

            End Try

        End Try
    End Function
End Module
