' Replaces the controls of System.DirectoryServices.Protocols (.NET Framework): DirectoryControl,
' DirectoryControlCollection, PageResultRequestControl/PageResultResponseControl (paged results,
' RFC 2696), SecurityDescriptorFlagControl with SecurityMasks, and LazyCommitControl. Values are
' BER-encoded here and sent through Novell as generic controls.
Imports N = Novell.Directory.Ldap

Namespace System.DirectoryServices.Protocols

    <Flags>
    Public Enum SecurityMasks
        None = 0
        Owner = 1
        Group = 2
        Dacl = 4
        Sacl = 8
    End Enum

    Public Class DirectoryControl
        Private ReadOnly value As Byte()
        Public ReadOnly Property Type As String
        Public Property IsCritical As Boolean
        Public Property ServerSide As Boolean

        Public Sub New(type As String, value As Byte(), isCritical As Boolean, serverSide As Boolean)
            Me.Type = type
            Me.value = value
            Me.IsCritical = isCritical
            Me.ServerSide = serverSide
        End Sub

        Friend Overridable Function GetValue() As Byte()
            Return value
        End Function

        ' An empty value is sent as no value, as wldap32 does.
        Friend Function to_novell() As N.LdapControl
            Dim v As Byte() = GetValue()
            Return New N.LdapControl(Type, IsCritical, If(v Is Nothing OrElse v.Length = 0, Nothing, DirectoryAttribute.to_sbytes(v)))
        End Function

        Friend Shared Function from_novell(c As N.LdapControl) As DirectoryControl
            Dim v As Byte() = DirectoryAttribute.to_bytes(c.getValue())
            ' Only the paged-results response gets its own class in this stub; every other control
            ' comes back as a plain DirectoryControl, whereas the public library also returns
            ' typed response controls such as sort and VLV.
            If c.ID = "1.2.840.113556.1.4.319" Then Return New PageResultResponseControl(v, c.Critical)
            Return New DirectoryControl(c.ID, v, c.Critical, True)
        End Function

        ' BER: a tag, a definite length, the content.
        Friend Shared Function ber(tag As Byte, content As Byte()) As Byte()
            Dim len As New List(Of Byte)
            If content.Length < &H80 Then
                len.Add(CByte(content.Length))
            Else
                Dim n As Integer = content.Length
                Do While n > 0
                    len.Insert(0, CByte(n And &HFF))
                    n >>= 8
                Loop
                len.Insert(0, CByte(&H80 Or len.Count))
            End If
            Return New Byte() {tag}.Concat(len).Concat(content).ToArray()
        End Function

        Friend Shared Function ber_integer(v As Integer) As Byte()
            Dim b As Byte() = BitConverter.GetBytes(v).Reverse().ToArray()
            Dim i As Integer = 0
            Do While i < 3 AndAlso ((b(i) = 0 AndAlso b(i + 1) < &H80) OrElse (b(i) = &HFF AndAlso b(i + 1) >= &H80))
                i += 1
            Loop
            Return ber(&H2, b.Skip(i).ToArray())
        End Function

        ' Content of the element at pos; pos moves past it.
        Friend Shared Function ber_read(data As Byte(), ByRef pos As Integer) As Byte()
            Dim len As Integer = data(pos + 1)
            pos += 2
            If len >= &H80 Then
                Dim n As Integer = len And &H7F
                len = 0
                For k As Integer = 1 To n
                    len = (len << 8) Or data(pos)
                    pos += 1
                Next
            End If
            Dim content(len - 1) As Byte
            Array.Copy(data, pos, content, 0, len)
            pos += len
            Return content
        End Function
    End Class

    Public Class DirectoryControlCollection
        Inherits CollectionBase

        Default Public ReadOnly Property Item(index As Integer) As DirectoryControl
            Get
                Return DirectCast(List(index), DirectoryControl)
            End Get
        End Property

        Public Function Add(control As DirectoryControl) As Integer
            If control Is Nothing Then Throw New ArgumentNullException("control")
            Return List.Add(control)
        End Function
    End Class

    Public Class PageResultRequestControl
        Inherits DirectoryControl
        Private ReadOnly pageSize As Integer
        Public Property Cookie As Byte() = New Byte() {}

        ''' <summary>
        ''' A negative page size is accepted here, unlike the public class, which throws
        ''' ArgumentException for it.
        ''' </summary>
        Public Sub New(pageSize As Integer)
            MyBase.New("1.2.840.113556.1.4.319", Nothing, True, True)
            Me.pageSize = pageSize
        End Sub

        ' SEQUENCE { size INTEGER, cookie OCTET STRING }
        Friend Overrides Function GetValue() As Byte()
            Return ber(&H30, ber_integer(pageSize).Concat(ber(&H4, If(Cookie, New Byte() {}))).ToArray())
        End Function
    End Class

    Public Class PageResultResponseControl
        Inherits DirectoryControl
        ' Empty (never Nothing) on the last page.
        Public ReadOnly Property Cookie As Byte() = New Byte() {}

        Friend Sub New(value As Byte(), critical As Boolean)
            MyBase.New("1.2.840.113556.1.4.319", value, critical, True)
            If value.Length > 0 Then
                Dim pos As Integer = 0
                Dim sequence As Byte() = ber_read(value, pos)
                pos = 0
                ' The size estimate is skipped; the public class exposes it as TotalCount.
                ber_read(sequence, pos)         ' size estimate
                Cookie = ber_read(sequence, pos)
            End If
        End Sub
    End Class

    Public Class SecurityDescriptorFlagControl
        Inherits DirectoryControl

        ' SEQUENCE { flags INTEGER }
        Public Sub New(masks As SecurityMasks)
            MyBase.New("1.2.840.113556.1.4.801", ber(&H30, ber_integer(masks)), True, True)
        End Sub
    End Class

    Public Class LazyCommitControl
        Inherits DirectoryControl

        Public Sub New()
            MyBase.New("1.2.840.113556.1.4.619", Nothing, True, True)
        End Sub
    End Class

End Namespace
