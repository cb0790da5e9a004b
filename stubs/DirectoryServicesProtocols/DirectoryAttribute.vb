' Replaces System.DirectoryServices.Protocols.DirectoryAttribute and DirectoryAttributeModification
' (.NET Framework). Values are String, Byte() or Uri; a value read from the server is a String when
' it is valid UTF-8 and the raw Byte() otherwise, as in S.DS.P.
Imports N = Novell.Directory.Ldap

Namespace System.DirectoryServices.Protocols

    Public Class DirectoryAttribute
        Inherits CollectionBase

        Private Shared ReadOnly strictUtf8 As New Text.UTF8Encoding(False, True)

        Public Property Name As String = ""

        Public Sub New()
        End Sub

        Public Sub New(name As String, value As String)
            Me.New(name, New Object() {value})
        End Sub

        Public Sub New(name As String, ParamArray values As Object())
            If values Is Nothing Then Throw New ArgumentNullException("values")
            Me.Name = name
            For Each v As Object In values
                Add(v)
            Next
        End Sub

        Friend Sub New(attribute As N.LdapAttribute)
            Name = attribute.Name
            For Each raw As SByte() In If(attribute.ByteValueArray, New SByte()() {})
                Dim b As Byte() = to_bytes(raw)
                Try
                    InnerList.Add(strictUtf8.GetString(b))
                Catch ex As ArgumentException
                    InnerList.Add(b)
                End Try
            Next
        End Sub

        Default Public Property Item(index As Integer) As Object
            Get
                Return List(index)
            End Get
            Set(value As Object)
                List(index) = value
            End Set
        End Property

        Public Function Add(value As Object) As Integer
            Return List.Add(value)
        End Function

        Public Sub AddRange(values As Object())
            ' A Nothing array fails the type test and gives ArgumentException here, where the
            ' public class throws ArgumentNullException first.
            If Not (TypeOf values Is String() OrElse TypeOf values Is Byte()() OrElse TypeOf values Is Uri()) Then
                Throw New ArgumentException("The values must be an array of String, Byte() or Uri.")
            End If
            For Each v As Object In values
                List.Add(v)
            Next
        End Sub

        Protected Overrides Sub OnValidate(value As Object)
            If value Is Nothing Then Throw New ArgumentNullException("value")
            If Not (TypeOf value Is String OrElse TypeOf value Is Byte() OrElse TypeOf value Is Uri) Then
                Throw New ArgumentException("A value must be a String, a Byte() or a Uri.")
            End If
        End Sub

        ' Strings go out as UTF-8, Byte() as they are.
        Friend Function to_novell() As N.LdapAttribute
            Dim a As New N.LdapAttribute(Name)
            For Each v As Object In List
                If TypeOf v Is Byte() Then a.addValue(to_sbytes(DirectCast(v, Byte()))) Else a.addValue(v.ToString())
            Next
            Return a
        End Function

        Friend Shared Function to_bytes(s As SByte()) As Byte()
            If s Is Nothing Then Return New Byte() {}
            Dim b(s.Length - 1) As Byte
            Buffer.BlockCopy(s, 0, b, 0, s.Length)
            Return b
        End Function

        Friend Shared Function to_sbytes(b As Byte()) As SByte()
            Dim s(b.Length - 1) As SByte
            Buffer.BlockCopy(b, 0, s, 0, b.Length)
            Return s
        End Function
    End Class

    Public Class DirectoryAttributeModification
        Inherits DirectoryAttribute
        Public Property Operation As DirectoryAttributeOperation = DirectoryAttributeOperation.Replace
    End Class

End Namespace
