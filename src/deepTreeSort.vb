Option Compare Text

''' <summary>
''' Comparer for Array.Sort over DN strings: the DN with more RDNs comes first, so every child is
''' placed before its parent (LDAP deletes only leaves; the subtree move creates backwards and
''' deletes forwards). DNs of the same depth are ordered by their text. Escaped commas ("\,") do
''' not separate RDNs.
''' </summary>
Public Class deepTreeSort
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim depthX As Integer = dn_depth(CStr(x))
        Dim depthY As Integer = dn_depth(CStr(y))

        If depthX <> depthY Then Return depthY - depthX
        Return StrComp(CStr(x), CStr(y), CompareMethod.Text)
    End Function

    Private Function dn_depth(ByVal dn As String) As Integer
        Return Split(Replace(dn, "\,", "~~c~~"), ",").Length
    End Function

End Class
