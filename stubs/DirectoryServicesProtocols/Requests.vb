' Replaces the request classes of System.DirectoryServices.Protocols (.NET Framework):
' DirectoryRequest, SearchRequest, AddRequest, ModifyRequest, DeleteRequest, ModifyDNRequest and the
' SearchScope and DirectoryAttributeOperation enums. Each request hands itself to
' Novell.Directory.Ldap's queue API, which reports every result code in an LdapResponse.
Imports N = Novell.Directory.Ldap

Namespace System.DirectoryServices.Protocols

    Public Enum SearchScope
        Base = 0
        OneLevel = 1
        Subtree = 2
    End Enum

    Public Enum DirectoryAttributeOperation
        Add = 0
        Delete = 1
        Replace = 2
    End Enum

    Public MustInherit Class DirectoryRequest
        Public ReadOnly Property Controls As New DirectoryControlCollection

        Friend MustOverride Function send(con As N.LdapConnection, cons As N.LdapSearchConstraints) As N.LdapMessageQueue

        ''' <summary>
        ''' Only AddRequest keeps this default, so an add yields a plain DirectoryResponse in this
        ''' stub, while System.DirectoryServices.Protocols answers an AddRequest with an
        ''' AddResponse.
        ''' </summary>
        Friend Overridable Function response(done As N.LdapResponse, entries As List(Of SearchResultEntry)) As DirectoryResponse
            Return New DirectoryResponse(done)
        End Function
    End Class

    Public Class SearchRequest
        Inherits DirectoryRequest
        Public Property DistinguishedName As String
        Public Property TypesOnly As Boolean
        Public Property TimeLimit As TimeSpan
        ''' <summary>
        ''' Filter, scope and attribute list are set only through the constructor here; the
        ''' library's SearchRequest also exposes them as the settable properties Filter, Scope and
        ''' Attributes.
        ''' </summary>
        Private ReadOnly filter As String
        Private ReadOnly searchIn As SearchScope
        Private ReadOnly attributeNames As String()

        Public Sub New(distinguishedName As String, ldapFilter As String, scope As SearchScope, ParamArray attributeList As String())
            Me.DistinguishedName = distinguishedName
            filter = ldapFilter
            searchIn = scope
            attributeNames = attributeList
        End Sub

        Friend Overrides Function send(con As N.LdapConnection, cons As N.LdapSearchConstraints) As N.LdapMessageQueue
            cons.ServerTimeLimit = CInt(TimeLimit.TotalSeconds)
            ' no attribute list: all user attributes
            Dim attrs As String() = If(attributeNames Is Nothing OrElse attributeNames.Length = 0, Nothing, attributeNames)
            Return con.Search(If(DistinguishedName, ""), searchIn, If(filter, "(objectClass=*)"), attrs, TypesOnly, CType(Nothing, N.LdapSearchQueue), cons)
        End Function

        Friend Overrides Function response(done As N.LdapResponse, entries As List(Of SearchResultEntry)) As DirectoryResponse
            Return New SearchResponse(done, entries)
        End Function
    End Class

    Public Class AddRequest
        Inherits DirectoryRequest
        Private ReadOnly dn As String
        Private ReadOnly attributes As DirectoryAttribute()

        Public Sub New(distinguishedName As String, ParamArray attributes As DirectoryAttribute())
            dn = distinguishedName
            Me.attributes = attributes
        End Sub

        Friend Overrides Function send(con As N.LdapConnection, cons As N.LdapSearchConstraints) As N.LdapMessageQueue
            Dim attrs As New N.LdapAttributeSet()
            For Each a As DirectoryAttribute In attributes
                attrs.Add(a.to_novell())
            Next
            Return con.Add(New N.LdapEntry(dn, attrs), CType(Nothing, N.LdapResponseQueue), cons)
        End Function
    End Class

    Public Class ModifyRequest
        Inherits DirectoryRequest
        Public Property DistinguishedName As String
        Private ReadOnly modifications As New List(Of DirectoryAttributeModification)

        Public Sub New(distinguishedName As String, ParamArray modifications As DirectoryAttributeModification())
            Me.DistinguishedName = distinguishedName
            Me.modifications.AddRange(modifications)
        End Sub

        ' No values: Delete removes the whole attribute.
        Public Sub New(distinguishedName As String, operation As DirectoryAttributeOperation, attributeName As String, ParamArray values As Object())
            Me.DistinguishedName = distinguishedName
            Dim m As New DirectoryAttributeModification() With {.Name = attributeName, .Operation = operation}
            If values IsNot Nothing Then
                For Each v As Object In values
                    m.Add(v)
                Next
            End If
            modifications.Add(m)
        End Sub

        Friend Overrides Function send(con As N.LdapConnection, cons As N.LdapSearchConstraints) As N.LdapMessageQueue
            Dim mods As N.LdapModification() = modifications.Select(Function(m) New N.LdapModification(CInt(m.Operation), m.to_novell())).ToArray()
            Return con.Modify(DistinguishedName, mods, CType(Nothing, N.LdapResponseQueue), cons)
        End Function

        Friend Overrides Function response(done As N.LdapResponse, entries As List(Of SearchResultEntry)) As DirectoryResponse
            Return New ModifyResponse(done)
        End Function
    End Class

    Public Class DeleteRequest
        Inherits DirectoryRequest
        Private ReadOnly dn As String

        Public Sub New(distinguishedName As String)
            dn = distinguishedName
        End Sub

        Friend Overrides Function send(con As N.LdapConnection, cons As N.LdapSearchConstraints) As N.LdapMessageQueue
            Return con.Delete(dn, CType(Nothing, N.LdapResponseQueue), cons)
        End Function

        Friend Overrides Function response(done As N.LdapResponse, entries As List(Of SearchResultEntry)) As DirectoryResponse
            Return New DeleteResponse(done)
        End Function
    End Class

    Public Class ModifyDNRequest
        Inherits DirectoryRequest
        Public Property DistinguishedName As String
        ' Nothing renames the entry in place.
        Public Property NewParentDistinguishedName As String
        Public Property DeleteOldRdn As Boolean = True
        Private ReadOnly newRdn As String

        Public Sub New(distinguishedName As String, newParentDistinguishedName As String, newName As String)
            Me.DistinguishedName = distinguishedName
            Me.NewParentDistinguishedName = newParentDistinguishedName
            newRdn = newName
        End Sub

        Friend Overrides Function send(con As N.LdapConnection, cons As N.LdapSearchConstraints) As N.LdapMessageQueue
            Return con.Rename(DistinguishedName, newRdn, NewParentDistinguishedName, DeleteOldRdn, CType(Nothing, N.LdapResponseQueue), cons)
        End Function

        Friend Overrides Function response(done As N.LdapResponse, entries As List(Of SearchResultEntry)) As DirectoryResponse
            Return New ModifyDNResponse(done)
        End Function
    End Class

End Namespace
