' Replaces the response classes of System.DirectoryServices.Protocols (.NET Framework):
' DirectoryResponse, SearchResponse, ModifyResponse, DeleteResponse, ModifyDNResponse, the search
' result entry and attribute collections, and the ResultCode enum, filled from Novell's results.
Imports N = Novell.Directory.Ldap

Namespace System.DirectoryServices.Protocols

    ' The LDAP result codes (RFC 4511) under the names S.DS.P gives them.
    Public Enum ResultCode
        Success = 0
        OperationsError = 1
        ProtocolError = 2
        TimeLimitExceeded = 3
        SizeLimitExceeded = 4
        CompareFalse = 5
        CompareTrue = 6
        AuthMethodNotSupported = 7
        StrongAuthRequired = 8
        ReferralV2 = 9
        Referral = 10
        AdminLimitExceeded = 11
        UnavailableCriticalExtension = 12
        ConfidentialityRequired = 13
        SaslBindInProgress = 14
        NoSuchAttribute = 16
        UndefinedAttributeType = 17
        InappropriateMatching = 18
        ConstraintViolation = 19
        AttributeOrValueExists = 20
        InvalidAttributeSyntax = 21
        NoSuchObject = 32
        AliasProblem = 33
        InvalidDNSyntax = 34
        AliasDereferencingProblem = 36
        InappropriateAuthentication = 48
        InsufficientAccessRights = 50
        Busy = 51
        Unavailable = 52
        UnwillingToPerform = 53
        LoopDetect = 54
        SortControlMissing = 60
        OffsetRangeError = 61
        NamingViolation = 64
        ObjectClassViolation = 65
        NotAllowedOnNonLeaf = 66
        NotAllowedOnRdn = 67
        EntryAlreadyExists = 68
        ObjectClassModificationsProhibited = 69
        ResultsTooLarge = 70
        AffectsMultipleDsas = 71
        VirtualListViewError = 76
        Other = 80
    End Enum

    Public Class DirectoryResponse
        Public ReadOnly Property ResultCode As ResultCode
        Public ReadOnly Property ErrorMessage As String
        Public ReadOnly Property Controls As DirectoryControl()

        Friend Sub New(done As N.LdapResponse)
            ResultCode = CType(done.ResultCode, ResultCode)
            ErrorMessage = done.ErrorMessage
            Controls = If(done.Controls, New N.LdapControl() {}).Select(Function(c) DirectoryControl.from_novell(c)).ToArray()
        End Sub
    End Class

    Public Class SearchResponse
        Inherits DirectoryResponse
        ''' <summary>
        ''' Only entries are kept; the library's SearchResponse also offers References for the
        ''' search continuation references a server returns, which this stub does not have.
        ''' </summary>
        Public ReadOnly Property Entries As New SearchResultEntryCollection

        Friend Sub New(done As N.LdapResponse, entries As List(Of SearchResultEntry))
            MyBase.New(done)
            Me.Entries.add(entries)
        End Sub
    End Class

    Public Class ModifyResponse
        Inherits DirectoryResponse
        Friend Sub New(done As N.LdapResponse)
            MyBase.New(done)
        End Sub
    End Class

    Public Class DeleteResponse
        Inherits DirectoryResponse
        Friend Sub New(done As N.LdapResponse)
            MyBase.New(done)
        End Sub
    End Class

    Public Class ModifyDNResponse
        Inherits DirectoryResponse
        Friend Sub New(done As N.LdapResponse)
            MyBase.New(done)
        End Sub
    End Class

    Public Class SearchResultEntryCollection
        Inherits ReadOnlyCollectionBase

        Default Public ReadOnly Property Item(index As Integer) As SearchResultEntry
            Get
                Return DirectCast(InnerList(index), SearchResultEntry)
            End Get
        End Property

        Friend Sub add(entries As List(Of SearchResultEntry))
            InnerList.AddRange(entries)
        End Sub
    End Class

    Public Class SearchResultEntry
        Public ReadOnly Property DistinguishedName As String
        Public ReadOnly Property Attributes As New SearchResultAttributeCollection

        Friend Sub New(entry As N.LdapEntry)
            DistinguishedName = entry.DN
            For Each a As N.LdapAttribute In entry.getAttributeSet()
                Attributes.add(New DirectoryAttribute(a))
            Next
        End Sub
    End Class

    ''' <summary>The entry's attributes, keyed by lower-case name; Name keeps the server's spelling.</summary>
    Public Class SearchResultAttributeCollection
        Inherits DictionaryBase

        Public ReadOnly Property Values As ICollection
            Get
                Return Dictionary.Values
            End Get
        End Property

        Friend Sub add(attribute As DirectoryAttribute)
            Dictionary.Add(attribute.Name.ToLowerInvariant(), attribute)
        End Sub
    End Class

End Namespace
