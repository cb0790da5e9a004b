' Replaces ActiveDirectorySecurity, ActiveDirectoryAccessRule, ActiveDirectoryAuditRule and
' ActiveDirectorySecurityInheritance of System.DirectoryServices (.NET Framework). Mono's
' ActiveDirectorySecurity drops flags and object ACEs and cannot add rules; this one keeps the
' descriptor in a RawSecurityDescriptor, which works on Mono, and adds rules as CommonAce/ObjectAce.
Imports System.Security.AccessControl
Imports System.Security.Principal

Namespace System.DirectoryServices

    ''' <summary>
    ''' Lacks the SelfAndChildren and Children members that the .NET enum defines.
    ''' </summary>
    Public Enum ActiveDirectorySecurityInheritance
        None = 0
        All = 1
        Descendents = 2
    End Enum

    ''' <summary>An access rule, kept as the ACE it becomes.</summary>
    Public Class ActiveDirectoryAccessRule
        Friend ReadOnly ace As GenericAce
        ''' <summary>
        ''' This stub only has a Friend constructor, unlike .NET, where this rule has public
        ''' constructors that take an identity, rights and an access control type.
        ''' </summary>
        Friend Sub New(ace As GenericAce)
            Me.ace = ace
        End Sub
    End Class

    ''' <summary>An audit rule, kept as the ACE it becomes.</summary>
    Public Class ActiveDirectoryAuditRule
        Friend ReadOnly ace As GenericAce
        Friend Sub New(ace As GenericAce)
            Me.ace = ace
        End Sub
    End Class

    Public Class ActiveDirectorySecurity
        Private sd As New RawSecurityDescriptor(ControlFlags.None, Nothing, Nothing, Nothing, Nothing)

        Public Sub SetSecurityDescriptorBinaryForm(binaryForm As Byte())
            sd = New RawSecurityDescriptor(binaryForm, 0)
        End Sub

        Public Function GetSecurityDescriptorBinaryForm() As Byte()
            Dim b(sd.BinaryLength - 1) As Byte
            sd.GetBinaryForm(b, 0)
            Return b
        End Function

        Public Sub SetOwner(identity As IdentityReference)
            sd.Owner = DirectCast(identity.Translate(GetType(SecurityIdentifier)), SecurityIdentifier)
        End Sub

        Public Sub SetGroup(identity As IdentityReference)
            sd.Group = DirectCast(identity.Translate(GetType(SecurityIdentifier)), SecurityIdentifier)
        End Sub

        ' Protecting without preserving inheritance drops the inherited ACEs.
        Public Sub SetAccessRuleProtection(isProtected As Boolean, preserveInheritance As Boolean)
            set_protection(ControlFlags.DiscretionaryAclProtected, sd.DiscretionaryAcl, isProtected, preserveInheritance)
        End Sub

        Public Sub SetAuditRuleProtection(isProtected As Boolean, preserveInheritance As Boolean)
            set_protection(ControlFlags.SystemAclProtected, sd.SystemAcl, isProtected, preserveInheritance)
        End Sub

        Private Sub set_protection(flag As ControlFlags, acl As RawAcl, isProtected As Boolean, preserveInheritance As Boolean)
            If isProtected Then
                sd.SetFlags(sd.ControlFlags Or flag)
                ' When preserveInheritance is True, this stub leaves the inherited ACEs marked as
                ' inherited, unlike .NET, which turns them into explicit ACEs.
                If Not preserveInheritance AndAlso acl IsNot Nothing Then
                    For i As Integer = acl.Count - 1 To 0 Step -1
                        If acl(i).IsInherited Then acl.RemoveAce(i)
                    Next
                End If
            Else
                sd.SetFlags(sd.ControlFlags And Not flag)
            End If
        End Sub

        ''' <summary>
        ''' A zero accessMask is accepted in this stub, unlike .NET, whose rule constructor throws
        ''' ArgumentException for it.
        ''' </summary>
        Public Function AccessRuleFactory(identityReference As IdentityReference, accessMask As Integer, isInherited As Boolean, inheritanceFlags As InheritanceFlags, propagationFlags As PropagationFlags, type As AccessControlType, objectType As Guid, inheritedObjectType As Guid) As ActiveDirectoryAccessRule
            Dim qualifier As AceQualifier = If(type = AccessControlType.Allow, AceQualifier.AccessAllowed, AceQualifier.AccessDenied)
            Return New ActiveDirectoryAccessRule(make_ace(qualifier, identityReference, accessMask, isInherited, inheritanceFlags, propagationFlags, AceFlags.None, objectType, inheritedObjectType))
        End Function

        Public Function AuditRuleFactory(identityReference As IdentityReference, accessMask As Integer, isInherited As Boolean, inheritanceFlags As InheritanceFlags, propagationFlags As PropagationFlags, flags As AuditFlags, objectType As Guid, inheritedObjectType As Guid) As ActiveDirectoryAuditRule
            Dim auditAce As AceFlags = If((flags And AuditFlags.Success) <> 0, AceFlags.SuccessfulAccess, AceFlags.None) Or If((flags And AuditFlags.Failure) <> 0, AceFlags.FailedAccess, AceFlags.None)
            Return New ActiveDirectoryAuditRule(make_ace(AceQualifier.SystemAudit, identityReference, accessMask, isInherited, inheritanceFlags, propagationFlags, auditAce, objectType, inheritedObjectType))
        End Function

        ' Explicit ACEs come first, denies before allows.
        Public Sub AddAccessRule(rule As ActiveDirectoryAccessRule)
            If sd.DiscretionaryAcl Is Nothing Then
                sd.DiscretionaryAcl = New RawAcl(GenericAcl.AclRevisionDS, 1)
                sd.SetFlags(sd.ControlFlags Or ControlFlags.DiscretionaryAclPresent)
            End If
            Dim acl As RawAcl = sd.DiscretionaryAcl
            Dim allow As Boolean = DirectCast(rule.ace, QualifiedAce).AceQualifier = AceQualifier.AccessAllowed
            Dim pos As Integer = 0
            Do While pos < acl.Count AndAlso Not acl(pos).IsInherited AndAlso (allow OrElse DirectCast(acl(pos), QualifiedAce).AceQualifier = AceQualifier.AccessDenied)
                pos += 1
            Loop
            ' Every rule is inserted as a new ACE in this stub, unlike .NET, which merges a rule
            ' into a matching existing ACE.
            acl.InsertAce(pos, rule.ace)
        End Sub

        Public Sub AddAuditRule(rule As ActiveDirectoryAuditRule)
            If sd.SystemAcl Is Nothing Then
                sd.SystemAcl = New RawAcl(GenericAcl.AclRevisionDS, 1)
                sd.SetFlags(sd.ControlFlags Or ControlFlags.SystemAclPresent)
            End If
            Dim acl As RawAcl = sd.SystemAcl
            Dim pos As Integer = 0
            Do While pos < acl.Count AndAlso Not acl(pos).IsInherited
                pos += 1
            Loop
            acl.InsertAce(pos, rule.ace)
        End Sub

        Private Shared Function make_ace(qualifier As AceQualifier, identity As IdentityReference, accessMask As Integer, isInherited As Boolean, inheritance As InheritanceFlags, propagation As PropagationFlags, flags As AceFlags, objectType As Guid, inheritedObjectType As Guid) As GenericAce
            Dim sid As SecurityIdentifier = DirectCast(identity.Translate(GetType(SecurityIdentifier)), SecurityIdentifier)
            If (inheritance And InheritanceFlags.ContainerInherit) <> 0 Then flags = flags Or AceFlags.ContainerInherit
            If (inheritance And InheritanceFlags.ObjectInherit) <> 0 Then flags = flags Or AceFlags.ObjectInherit
            ' propagation means nothing without inheritance
            If inheritance <> InheritanceFlags.None Then
                If (propagation And PropagationFlags.NoPropagateInherit) <> 0 Then flags = flags Or AceFlags.NoPropagateInherit
                If (propagation And PropagationFlags.InheritOnly) <> 0 Then flags = flags Or AceFlags.InheritOnly
            End If
            If isInherited Then flags = flags Or AceFlags.Inherited
            If objectType = Guid.Empty AndAlso inheritedObjectType = Guid.Empty Then
                Return New CommonAce(flags, qualifier, accessMask, sid, False, Nothing)
            End If
            Dim objectFlags As ObjectAceFlags = If(objectType <> Guid.Empty, ObjectAceFlags.ObjectAceTypePresent, ObjectAceFlags.None) Or If(inheritedObjectType <> Guid.Empty, ObjectAceFlags.InheritedObjectAceTypePresent, ObjectAceFlags.None)
            Return New ObjectAce(flags, qualifier, accessMask, sid, objectFlags, objectType, inheritedObjectType, False, Nothing)
        End Function
    End Class

End Namespace
