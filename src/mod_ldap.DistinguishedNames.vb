' Parses, escapes, unescapes and reformats LDAP distinguished names as plain strings, and maps
' them onto a TreeNode hierarchy in which each node holds a DN in Tag and a path label as text.
' Before splitting on commas or pluses, the code swaps escaped separators for ~~x~~ placeholders
' and restores them afterwards, so a split only cuts at real separators. get_node relies on
' get_reverse_dn producing the same " / " separated labels as the node texts. patch_node_dn uses
' replace_root_dn to move a whole subtree onto a new root suffix. Option Compare Text makes "="
' comparisons, InStr and default Replace case-insensitive.
Option Compare Text
Imports LEX.mod_ldap_native
Imports System.Text.RegularExpressions
Imports System.DirectoryServices.Protocols
Imports System.Text

Partial Module mod_ldap

#Region "Патч корневых DN в дереве"

    ''' <summary>
    ''' заменить в DN всех узлов дерева старый корневой DN на новый
    ''' </summary>
    Public Sub patch_node_dn(ByVal parent As TreeNode, ByVal oldDN As String, ByVal newDN As String)
        ' The parent's Tag is rewritten before its children are visited, so the recursion rewrites
        ' every node of the subtree.
        parent.Tag = replace_root_dn(parent.Tag, oldDN, newDN)
        Dim node As TreeNode
        For Each node In parent.Nodes
            patch_node_dn(node, oldDN, newDN)
        Next
    End Sub

    ''' <summary>
    ''' получить нужный узел по абсолютному имени (без имени корневого узла)
    ''' </summary>
    Public Function get_node(ByVal objDN As String, ByVal root As TreeNode, ByRef node As TreeNode) As Boolean

        Try
            Dim i As Integer, neon As Boolean
            Dim obj As TreeNode

            ' The root is turned into a pseudo RDN so that get_reverse_dn shows it as its domain
            ' name. For example, root.Tag "dc=corp,dc=local" gives "cn=corp.local", and objDN
            ' "ou=Users,dc=corp,dc=local" becomes "ou=Users,cn=corp.local", which reverses to
            ' "corp.local / Users".
            Dim rootRDN As String = "cn=" + get_domain_name(root.Tag)
            If objDN.ToLower = root.Tag.tolower Then
                objDN = rootRDN
            Else
                ' If objDN does not contain root.Tag, LastIndexOf returns -1, Substring throws,
                ' and the Catch returns False.
                objDN = objDN.Substring(0, objDN.LastIndexOf(CStr(root.Tag), System.StringComparison.OrdinalIgnoreCase)) + rootRDN
            End If

            Dim nods() As String = Split(get_reverse_dn(objDN), " / ")

            If nods(0) <> root.Text Then 'Проверка не бесполезна, так как распознан будет любой формат записи относительного имени (rdn) корня дерева (с "/" в конце, \, приведение к UCS-2...)
                node = Nothing
                Return False 'объект не принадлежит текущему корневому контейнеру
            End If
            node = root

            ' Walks down one level per path segment and takes the first child whose text matches.
            ' On a miss it returns False, and the ByRef node is left at the deepest ancestor that
            ' did match.
            For i = 1 To UBound(nods)
                neon = False
                For Each obj In node.Nodes
                    If nods(i) = obj.Text Then
                        neon = True
                        node = obj
                        Exit For
                    End If
                Next
                If neon = False Then Return False
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

#Region "Обвязки ldap.dll"

    Public Function get_rdn(ByVal distinguishedName As String) As String
        ' Keeps the first component together with its escaped commas, so "cn=Smith\,
        ' John,ou=Users" gives "cn=Smith\, John".
        Dim rdn As String = Replace(Split(Replace(distinguishedName, "\,", "~~c~~", 1, -1, CompareMethod.Text), ",", -1, CompareMethod.Text)(0), "~~c~~", "\,", 1, -1, CompareMethod.Text)
        Return rdn
    End Function

    Public Function get_rdn_pure(ByVal distinguishedName As String) As String

        ' A string with no "=" is taken as an already bare name and returned unchanged.
        If InStr(distinguishedName, "=") = 0 Then Return distinguishedName

        ' Double backslashes are hidden first so that "\\," is not read as an escaped comma.
        ' unescape_dn later turns the ~~b~~ placeholder into a single backslash.
        Dim s As String = Replace(Split(Replace(Replace(distinguishedName, "\\", "~~b~~"), "\,", "~~c~~", 1, -1, CompareMethod.Text), ",", -1, CompareMethod.Text)(0), "~~c~~", "\,", 1, -1, CompareMethod.Text)

        'если присутствует plus (rdn нескольких атрибутов) используем полный rdn
        If InStr(Replace(s, "\+", "~~p~~"), "+") Then
            Return unescape_dn(s)
        Else
            s = unescape_dn(s)
            ' Takes the value after the first "=", so "cn=Smith\, John" becomes "Smith, John".
            Return Mid(s, InStr(s, "=") + 1)
        End If

    End Function

    ''' <summary>
    ''' Joins the values of all components with dots and drops the type labels, so
    ''' "cn=srv,ou=Hosts,dc=corp,dc=local" gives "srv.Hosts.corp.local". Escaped commas and equals
    ''' signs stay escaped in the result.
    ''' </summary>
    Public Function get_novdn(ByVal distinguishedName As String) As String
        Dim i As Integer, x As String, obj() As String

        obj = Split(Replace(distinguishedName, "\,", "~~c~~", 1, -1, CompareMethod.Text), ",", -1, CompareMethod.Text)

        get_novdn = ""
        For i = 0 To UBound(obj)
            x = Replace(obj(i), "\=", "~~e~~")
            Try
                ' A component with no "=" makes InStr return 0, so Mid starts at 1 and keeps the
                ' whole component.
                x = Mid(x, InStr(x, "=") + 1)
            Catch
            End Try
            get_novdn = get_novdn & "." & Replace(x, "~~e~~", "\=")
        Next
        Return Replace(Mid(get_novdn, 2), "~~c~~", "\,", 1, -1, CompareMethod.Text)
    End Function

    Public Function get_container(ByVal distinguishedname As String) As String
        Dim distinguishednameCare = Replace(distinguishedname, "\,", "~~c~~")
        ' A DN with a single component has no parent container, so the result is empty.
        If InStr(distinguishednameCare, ",") = 0 Then
            Return ""
        Else
            Return Replace(Mid$(distinguishednameCare, InStr(distinguishednameCare, ",") + 1), "~~c~~", "\,")
        End If
    End Function

    Public Function get_domain_name(ByVal distinguishedName) As String
        ' Only a DN that starts with "dc=" (in any case) is converted to dotted form, so
        ' "dc=corp,dc=local" gives "corp.local". Any other DN gives the bare value of its first
        ' RDN.
        If Left(distinguishedName, 3) = "dc=" Then
            get_domain_name = Replace(Replace(distinguishedName, ",", ".", 1, -1, CompareMethod.Text), "dc=", "", 1, -1, CompareMethod.Text)
        Else
            get_domain_name = get_rdn_pure(distinguishedName)
        End If
    End Function

    Public Function get_root_dn(ByVal contDN As String) As String
        Dim ldn As String = contDN.ToLower
        ' The labels are checked in the fixed order dc=, o=, c=, ou=, and the suffix is cut from
        ' the first match of the first label found. InStr is 1-based, hence the -1 for Substring.
        ' For example, "cn=x,ou=Users,dc=corp,dc=local" gives "dc=corp,dc=local".
        If ldn.Contains("dc=") Then Return contDN.Substring(InStr(ldn, "dc=") - 1)
        If ldn.Contains("o=") Then Return contDN.Substring(InStr(ldn, "o=") - 1)
        If ldn.Contains("c=") Then Return contDN.Substring(InStr(ldn, "c=") - 1)
        If ldn.Contains("ou=") Then Return contDN.Substring(InStr(ldn, "ou=") - 1)
        Return contDN
    End Function

    Public Function get_reverse_dn(ByVal distinguishedName) As String
        Dim stopSelect As Boolean = False
        Dim delta As String = ""
        Dim i As Integer
        'убиваем \, \2C \2c, на время, чтобы упростить split
        Dim x As String = CType(distinguishedName, String)
        ' Escaped backslashes, commas and pluses, including their hex forms, are hidden before
        ' unescaping, so the decoded characters cannot turn into separators.
        x = Replace(x, "\\", "~~b~~")
        x = Replace(x, "\,", "~~c~~")
        x = Replace(x, "\2C", "~~c~~")
        x = Replace(x, "\2c", "~~c~~")
        x = Replace(x, "\+", "~~p~~")
        x = Replace(x, "\2B", "~~p~~")
        x = Replace(x, "\2b", "~~p~~")
        ' приведение к UCS-2
        x = unescape_dn(x)
        'Relative Distinguished Names
        Dim nods() As String = Split(x, ",")
        x = ""
        ' Walks from the last component. The trailing run of dc= components is folded into one
        ' dotted name, and the topmost of them keeps its label: "cn=x,ou=Users,dc=corp,dc=local"
        ' becomes "cn=x,ou=Users,dc=corp.local". After the first non-dc component, the rest are
        ' copied unchanged.
        For i = nods.Length - 1 To 0 Step -1 'учтём возможные запятые в рдн
            If stopSelect = False AndAlso nods(i).ToLower.StartsWith("dc=") Then
                If i = 0 OrElse nods(i - 1).ToLower.StartsWith("dc=") Then
                    x = "." & nods(i).Substring(3) & x
                Else
                    stopSelect = True
                    x = "," & nods(i) & x
                End If
            Else
                stopSelect = True
                x = "," & nods(i) & x
            End If
        Next
        ' Drops the leading separator. When every component is dc=, the string starts with a dot
        ' instead of a comma, and that dot is dropped the same way.
        x = x.Substring(1)
        'делим на контейнеры
        nods = Split(x.Trim(), ",")
        For i = UBound(nods) To 0 Step -1
            Dim cCont As String = Replace(nods(i), "~~c~~", ",") 'убиваем замены , на время, в парсере учитываются только разделяющие rdn запятые
            ' Pluses still unescaped at this point separate the values of a multi-valued RDN, so
            ' that RDN is shown whole with its labels.
            If InStr(Replace(cCont, "\+", "~~p~~"), "+") > 0 Then delta &= Replace(cCont, "~~p~~", "+") & " / " : Continue For 'абсолютные имена сложных rdn показываем со всеми вхождениями
            cCont = Replace(cCont, "~~p~~", "+")
            If InStr(cCont, "=") > 0 Then
                delta &= Mid(cCont, InStr(cCont, "=") + 1) & " / "
                Continue For 'rdn показываем без меток
            End If
            delta &= cCont & " / "
        Next
        ' Removes the final " / ". With the earlier example, the result is "corp.local / Users /
        ' x".
        delta = delta.Substring(0, delta.Length - 3)
        Return delta
    End Function

    Public Function unescape_dn(ByVal dn As String) As String
        Dim i As Integer

        ' Double backslashes are protected first so that "\\," yields a backslash followed by a
        ' real comma rather than an escaped comma.
        unescape_dn = Replace(dn, Chr(92) & Chr(92), "~~b~~")
        unescape_dn = Replace(unescape_dn, "\,", ",")
        unescape_dn = Replace(unescape_dn, "\+", "+")
        unescape_dn = Replace(unescape_dn, "\ ", " ")
        unescape_dn = Replace(unescape_dn, Chr(92) & Chr(34), Chr(34))
        unescape_dn = Replace(unescape_dn, "\<", "<")
        unescape_dn = Replace(unescape_dn, "\>", ">")
        unescape_dn = Replace(unescape_dn, "\;", ";")
        unescape_dn = Replace(unescape_dn, "\#", "#")
        unescape_dn = Replace(unescape_dn, "\=", "=")

        ' Consecutive \XX escapes are matched as one run and decoded together as UTF-8, so a
        ' character made of several bytes comes out whole. String.Replace changes every occurrence
        ' of that run.
        Dim regex As New System.Text.RegularExpressions.Regex("(\\[0-9A-Fa-f]{2})+")
        Dim mc As System.Text.RegularExpressions.MatchCollection = regex.Matches(unescape_dn)
        For i = 0 To mc.Count - 1
            unescape_dn = unescape_dn.Replace(mc(i).Value, System.Text.Encoding.UTF8.GetString(mod_helper_convert.hexfilter_to_octet(mc(i).Value)))
        Next
        unescape_dn = Replace(unescape_dn, "~~b~~", Chr(92))
    End Function

    Public Function escape_rdn(ByVal rdn As String) As String
        Dim i As Integer
        Dim leadingWords As String = ""
        ' Each leading space is counted and later written as "\ ". The Length check below stops a
        ' single-space RDN from also being counted as trailing.
        For i = 1 To rdn.Length
            If Mid(rdn, i, 1) = " " Then leadingWords &= "\ " Else Exit For
        Next
        Dim trailingWords As String = ""
        If rdn.Length > 1 Then
            For i = rdn.Length To 1 Step -1
                If Mid(rdn, i, 1) = " " Then trailingWords &= "\ " Else Exit For
            Next
        End If
        ' Sequences that are already escaped are parked in placeholders so they are not escaped a
        ' second time.
        rdn = Replace(rdn, "\,", "~~c~~")
        rdn = Replace(rdn, "\+", "~~p~~")
        rdn = Replace(rdn, "\=", "~~e~~")
        rdn = Replace(rdn, Chr(92) & Chr(34), "~~q~~")
        rdn = Replace(rdn, Chr(92) & Chr(92), "~~b~~")
        rdn = Replace(rdn, "\<", "~~l~~")
        rdn = Replace(rdn, "\>", "~~g~~")
        rdn = Replace(rdn, "\;", "~~m~~")
        rdn = Replace(rdn, "\#", "~~r~~")
        ' Bare backslashes are doubled before the escapes below add new backslashes, which must
        ' not be doubled.
        rdn = Replace(rdn, Chr(92), Chr(92) & Chr(92))
        rdn = Replace(rdn, ",", "\,")
        rdn = Replace(rdn, "+", "\+")
        rdn = Replace(rdn, "=", "\=")
        rdn = Replace(rdn, Chr(34), Chr(92) & Chr(34))
        rdn = Replace(rdn, "<", "\<")
        rdn = Replace(rdn, ">", "\>")
        rdn = Replace(rdn, ";", "\;")
        rdn = Replace(rdn, "#", "\#")
        ' Trim removes the raw edge spaces, which are replaced by their escaped forms. For
        ' example, " a,b" becomes "\ a\,b".
        rdn = leadingWords & Trim(rdn) & trailingWords
        rdn = Replace(rdn, "~~c~~", "\,")
        rdn = Replace(rdn, "~~p~~", "\+")
        rdn = Replace(rdn, "~~e~~", "\=")
        rdn = Replace(rdn, "~~q~~", Chr(92) & Chr(34))
        rdn = Replace(rdn, "~~b~~", Chr(92) & Chr(92))
        rdn = Replace(rdn, "~~l~~", "\<")
        rdn = Replace(rdn, "~~g~~", "\>")
        rdn = Replace(rdn, "~~m~~", "\;")
        rdn = Replace(rdn, "~~r~~", "\#")
        Return rdn
    End Function

    Public Function replace_root_dn(ByVal objDN As String, ByVal rootOld As String, ByVal rootNew As String) As String
        ' Only the last case-insensitive occurrence of rootOld is replaced. For example,
        ' "ou=Users,DC=old" with "dc=old" and "dc=new" gives "ou=Users,dc=new". If rootOld is not
        ' found, objDN is returned unchanged.
        Dim iPos As Integer = objDN.LastIndexOf(rootOld, System.StringComparison.OrdinalIgnoreCase)
        If iPos < 0 Then Return objDN
        Dim neonDN As String = CType(objDN.Substring(0, iPos) + Replace(objDN.Substring(iPos), rootOld, rootNew, 1, -1, CompareMethod.Text), String)
        Return neonDN
    End Function

    Public Function lst_name_output(ByVal objDN As String, ByVal outFriendlyNames As Boolean, ByVal outDeepTree As Boolean, ByVal outNovDNs As Boolean) As String
        ' Chooses the display form: the full reversed path, only the value of the first RDN, the
        ' dotted values, or the raw DN. IIf evaluates get_novdn even when the raw DN is returned.
        If outFriendlyNames Then
            If outDeepTree Then
                Return get_reverse_dn(objDN)
            Else
                Return get_rdn_pure(objDN)
            End If
        Else
            Return IIf(outNovDNs, get_novdn(objDN), objDN)
        End If
    End Function

    Public Function ldap_filter_firstchar(ByVal str As String) As Boolean
        ' Returns True only for a non-empty string that starts with one of ( ) | & !.
        If str = "" Then
            Return False
        ElseIf str.StartsWith("(") OrElse str.StartsWith(")") OrElse str.StartsWith("|") OrElse str.StartsWith("&") OrElse str.StartsWith("!") Then
            'ок
        Else
            Return False
        End If
        Return True
    End Function

    Public Function ldap_filter_charpos(ByVal str As String) As Integer
        Dim i As Integer, ch As String
        'символы, являющиеся признаком оператора фильтра
        For i = 1 To Len(str)
            ch = Mid(str, i, 1)
            ' Returns the 1-based position of the first operator character, so "cn=a" gives 3. If
            ' there is none, it returns 0.
            If ch = ":" OrElse ch = "=" OrElse ch = "<" OrElse ch = ">" OrElse ch = "~" Then Return i
        Next
        Return 0
    End Function

#End Region

End Module
