' Sorts ListView rows by a chosen column through four pairs of wrapper and nested IComparer: each
' wrapper holds one ListViewItem, and its comparer casts both arguments to that wrapper type,
' compares the chosen subitem and, on a tie, falls back to other columns. The ascending flag
' multiplies each result by 1 or -1. Option Compare Text makes the =, <> and InStr tests in this
' file case-insensitive, while the final ordering comes from String.CompareTo. The list comparer
' also reads state from a lex object and yields to the message loop during long sorts.
Option Compare Text

Public Class NormSortWrapper

    ''' <summary>
    ''' The row this wrapper stands for; every comparer below reads only its SubItems and
    ''' ToolTipText.
    ''' </summary>
    Friend sortItem As ListViewItem

    Sub New(ByVal Item As ListViewItem)
        sortItem = Item
    End Sub

    ''' <summary>
    ''' Orders NormSortWrapper rows by the text of sortColumn, breaking ties with the text of
    ''' mainColumn.
    ''' </summary>
    Public Class SortComparer
        Implements IComparer


        Private ascending As Boolean
        Private sortColumn As Integer
        Private mainColumn As Integer

        Sub New(ByVal asc As Boolean, ByVal clm As Integer, ByVal main As Integer)
            ascending = asc
            sortColumn = clm
            mainColumn = main
        End Sub


        ''' <summary>
        ''' Both arguments must be NormSortWrapper or CType throws. Because &lt;&gt; here follows
        ''' Option Compare Text, "abc" and "ABC" count as equal and fall through to the main column.
        ''' </summary>
        Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim ix As NormSortWrapper = CType(x, NormSortWrapper)
            Dim itemx As String
            Dim iy As NormSortWrapper = CType(y, NormSortWrapper)
            Dim itemy As String


            itemx = ix.sortItem.SubItems.Item(sortColumn).Text
            itemy = iy.sortItem.SubItems.Item(sortColumn).Text
            If itemx <> itemy Then
                ' For "a" against "b", CompareTo gives -1, which stays -1 when ascending and
                ' becomes 1 when descending.
                Return itemx.CompareTo(itemy) * IIf(ascending, 1, -1)
            End If
            itemx = ix.sortItem.SubItems.Item(mainColumn).Text
            itemy = iy.sortItem.SubItems.Item(mainColumn).Text

            Return itemx.CompareTo(itemy) * IIf(ascending, 1, -1)

        End Function

    End Class


End Class

Public Class LstSortWrapper
    Friend sortItem As ListViewItem

    Sub New(ByVal Item As ListViewItem)
        sortItem = Item
    End Sub

    ''' <summary>
    ''' Orders LstSortWrapper rows, choosing how to read the sort column from letters in that
    ''' subitem's Name.
    ''' </summary>
    Public Class SortComparer
        Implements IComparer

        ''' <summary>
        ''' Read for outDeepTree and containerClasses when sorting on column 0.
        ''' </summary>
        Dim parentLex As lex
        Private ascending As Boolean
        Private sortColumn As Integer
        ''' <summary>
        ''' Counts Compare calls so the message loop can be pumped periodically.
        ''' </summary>
        Private counter As Integer = 0
        Dim mark As Integer

        Sub New(ByVal asc As Boolean, ByVal clm As Integer, ByRef parent As lex)
            ascending = asc
            sortColumn = clm
            parentLex = parent
        End Sub

        ''' <summary>
        ''' Replaces each ASCII digit d with 9 - d and leaves other characters alone, so "0042"
        ''' becomes "9957" and larger magnitudes give smaller keys.
        ''' </summary>
        Private Function NegKey(ByVal digits As String) As String
            Dim chars() As Char = digits.ToCharArray()
            For n As Integer = 0 To chars.Length - 1
                If AscW(chars(n)) >= AscW("0"c) AndAlso AscW(chars(n)) <= AscW("9"c) Then
                    chars(n) = ChrW(AscW("9"c) - AscW(chars(n)) + AscW("0"c))
                End If
            Next
            Return New String(chars)
        End Function


        Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim ix As LstSortWrapper = CType(x, LstSortWrapper)
            Dim itemx As Object
            Dim iy As LstSortWrapper = CType(y, LstSortWrapper)
            Dim itemy As Object

            ' Every 200th comparison processes pending window messages so the form keeps
            ' responding; event handlers can therefore run in the middle of a sort.
            counter += 1
            If counter Mod 200 = 0 Then
                My.Application.DoEvents()
                counter = 0
            End If


            Try
                ' Only x's subitem Name decides the kind for both rows. A Name containing "T"
                ' compares the first element of each Tag, except when the text is empty or holds
                ' the array marker, in which case the text itself is used.
                If (InStr(ix.sortItem.SubItems.Item(sortColumn).Name, "T")) Then
                    If InStr(ix.sortItem.SubItems.Item(sortColumn).Text, "_______ [ARRAY] _______") > 0 OrElse ix.sortItem.SubItems.Item(sortColumn).Text = "" Then
                        itemx = ix.sortItem.SubItems.Item(sortColumn).Text
                    Else
                        itemx = ix.sortItem.SubItems.Item(sortColumn).Tag(0)
                    End If

                    If InStr(iy.sortItem.SubItems.Item(sortColumn).Text, "_______ [ARRAY] _______") > 0 OrElse iy.sortItem.SubItems.Item(sortColumn).Text = "" Then
                        itemy = iy.sortItem.SubItems.Item(sortColumn).Text
                    Else
                        itemy = iy.sortItem.SubItems.Item(sortColumn).Tag(0)
                    End If

                ElseIf (InStr(ix.sortItem.SubItems.Item(sortColumn).Name, "I") > 0 OrElse _
                        InStr(ix.sortItem.SubItems.Item(sortColumn).Name, "D") > 0 OrElse _
                        InStr(ix.sortItem.SubItems.Item(sortColumn).Name, "V") > 0) Then
                    ' For Names with "I", "D" or "V", the Tag value is left-padded with zeros to
                    ' 22 characters so that string order matches numeric order for whole numbers,
                    ' for example "7" and "10" become 21 zeros then "7" and 20 zeros then "10".
                    If InStr(ix.sortItem.SubItems.Item(sortColumn).Text, "_______ [ARRAY] _______") > 0 OrElse ix.sortItem.SubItems.Item(sortColumn).Text = "" Then
                        itemx = ix.sortItem.SubItems.Item(sortColumn).Text
                    Else
                        itemx = ix.sortItem.SubItems.Item(sortColumn).Tag(0)
                        If (Left(itemx, 1) = "-") Then
                            ' The sign is kept in front and only the digits are padded to 22
                            ' characters, then each digit d becomes 9 - d so that larger
                            ' magnitudes sort first, for example "-42" becomes "-" followed by
                            ' 20 nines and "57".
                            itemx = "-" + NegKey(Right("0000000000000000000000" + Mid(itemx, 2), 22))
                        Else
                            itemx = Right("0000000000000000000000" & itemx, 22)
                        End If
                    End If

                    If InStr(iy.sortItem.SubItems.Item(sortColumn).Text, "_______ [ARRAY] _______") > 0 OrElse iy.sortItem.SubItems.Item(sortColumn).Text = "" Then
                        itemy = iy.sortItem.SubItems.Item(sortColumn).Text
                    Else
                        itemy = iy.sortItem.SubItems.Item(sortColumn).Tag(0)
                        If (Left(itemy, 1) = "-") Then
                            itemy = "-" + NegKey(Right("0000000000000000000000" + Mid(itemy, 2), 22))
                        Else
                            itemy = Right("0000000000000000000000" & itemy, 22)
                        End If
                    End If
                Else
                    ' Any other kind compares the displayed text directly.
                    itemx = ix.sortItem.SubItems.Item(sortColumn).Text
                    itemy = iy.sortItem.SubItems.Item(sortColumn).Text
                End If

                'Makes Containers apear at the top of list in deep tree.
                If (sortColumn = 0 And Not parentLex.outDeepTree) Then
                    If parentLex.containerClasses.Contains(ix.sortItem.ToolTipText) Then
                        itemx = "____" & itemx
                    End If
                    If parentLex.containerClasses.Contains(iy.sortItem.ToolTipText) Then
                        itemy = "____" & itemy
                    End If
                End If


                ' Empty values go last when ascending and first when descending; for "" against
                ' "5" ascending the result is 1.
                If (itemx <> itemy) Then
                    If (itemx.Length = 0) Then
                        Return 1 * IIf(ascending, 1, -1)
                    ElseIf itemy.Length = 0 Then
                        Return -1 * IIf(ascending, 1, -1)
                    Else
                        Return itemx.CompareTo(itemy) * IIf(ascending, 1, -1)
                    End If
                Else
                    ' Equal sort values fall back to column 0 text, with the same direction.
                    itemx = ix.sortItem.SubItems(0).Text
                    itemy = iy.sortItem.SubItems(0).Text
                    Return itemx.CompareTo(itemy) * IIf(ascending, 1, -1)
                End If
            Catch ex As Exception
                Throw ex
            End Try

        End Function

    End Class

End Class

Public Class AttSortWrapper

    Friend sortItem As ListViewItem

    Sub New(ByVal Item As ListViewItem)
        sortItem = Item
    End Sub

    ''' <summary>
    ''' Orders AttSortWrapper rows by one column, treating the column at index clmSize as integers.
    ''' </summary>
    Public Class SortComparer
        Implements IComparer


        Private ascending As Boolean
        Private sortColumn As Integer
        Private clmSize As Integer

        Sub New(ByVal asc As Boolean, ByVal clm As Integer, ByVal iClmSize As Integer)
            ascending = asc
            sortColumn = clm
            clmSize = iClmSize
        End Sub


        ''' <summary>
        ''' Empty texts go to the end when ascending, as in the list comparer.
        ''' </summary>
        Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim ix As AttSortWrapper = CType(x, AttSortWrapper)
            Dim itemx As String
            Dim iy As AttSortWrapper = CType(y, AttSortWrapper)
            Dim itemy As String


            itemx = ix.sortItem.SubItems.Item(sortColumn).Text
            itemy = iy.sortItem.SubItems.Item(sortColumn).Text
            If itemx <> itemy Then
                If itemx.Length = 0 Then
                    Return 1 * IIf(ascending, 1, -1)
                ElseIf itemy.Length = 0 Then
                    Return -1 * IIf(ascending, 1, -1)
                Else
                    ' The size column is compared numerically: "900" against "1000" gives -1 here,
                    ' whereas a string compare would put "1000" first. CInt throws on text that is
                    ' not a number.
                    If sortColumn = clmSize Then
                        Dim ix1, iy1 As Integer

                        If ix.sortItem.SubItems.Item(sortColumn).Text = "" Then
                            ix1 = 0
                        Else
                            ix1 = CInt(ix.sortItem.SubItems.Item(sortColumn).Text)
                        End If

                        If iy.sortItem.SubItems.Item(sortColumn).Text = "" Then
                            iy1 = 0
                        Else
                            iy1 = CInt(iy.sortItem.SubItems.Item(sortColumn).Text)
                        End If

                        Return ix1.CompareTo(iy1) * IIf(ascending, 1, -1)

                    Else
                        Return itemx.CompareTo(itemy) * IIf(ascending, 1, -1)
                    End If
                End If
            Else
                ' Ties fall back to column 0, or to column 1 when column 0 is the sort column, so
                ' each row needs at least two subitems.
                If sortColumn <> 0 Then
                    itemx = ix.sortItem.SubItems(0).Text
                    itemy = iy.sortItem.SubItems(0).Text
                Else
                    itemx = ix.sortItem.SubItems(1).Text
                    itemy = iy.sortItem.SubItems(1).Text
                End If
                Return itemx.CompareTo(itemy) * IIf(ascending, 1, -1)
            End If
        End Function

    End Class

End Class

Public Class ACLSortWrapper

    Friend sortItem As ListViewItem

    Sub New(ByVal Item As ListViewItem)
        sortItem = Item
    End Sub

    ''' <summary>
    ''' Orders ACLSortWrapper rows by a chosen column, then by a fixed chain of other columns.
    ''' </summary>
    Public Class SortComparer
        Implements IComparer


        Private ascending As Boolean
        Private sortColumn As Integer

        Sub New(ByVal asc As Boolean, ByVal clm As Integer)

            ascending = asc
            sortColumn = clm
        End Sub


        Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim ix As ACLSortWrapper = CType(x, ACLSortWrapper)
            Dim itemx As String
            Dim iy As ACLSortWrapper = CType(y, ACLSortWrapper)
            Dim itemy As String

            Dim trusteeNameCol As Integer
            Dim i As Object
            ' The chosen column comes first, followed by a fixed fallback order of every column
            ' from 0 to 11; each row therefore needs at least twelve subitems. The chosen column
            ' also appears again later in the chain, which only repeats one comparison.
            Dim sortOrder() As Integer = {sortColumn, 2, 1, 3, 11, 0, 4, 5, 6, 7, 8, 9, 10}

            i = 0
            ' Steps through the chain until two texts differ or the chain ends, leaving
            ' trusteeNameCol on the deciding column.
            Do
                trusteeNameCol = sortOrder(i)
                itemx = ix.sortItem.SubItems.Item(trusteeNameCol).Text
                itemy = iy.sortItem.SubItems.Item(trusteeNameCol).Text
                i += 1
            Loop While (itemx = itemy AndAlso i < sortOrder.Length)


            If itemx <> itemy Then
                ' Columns 4 to 10 use the opposite sign, so an ascending sort orders them in
                ' descending string order.
                If trusteeNameCol >= 4 And trusteeNameCol <= 10 Then
                    'access mask
                    Return itemx.CompareTo(itemy) * IIf(ascending, -1, 1)
                Else
                    Return itemx.CompareTo(itemy) * IIf(ascending, 1, -1)
                End If

            Else
                ' Rows whose texts match in every listed column compare equal.
                Return 0
            End If
        End Function

    End Class

End Class
