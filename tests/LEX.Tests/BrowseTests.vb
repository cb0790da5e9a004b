Imports System.Reflection

' Issue 5: connect from the command line and browse the OpenLDAP test server.
Public Class BrowseTests

    <Fact>
    Public Sub Command_line_connect_shows_containers_entries_and_attributes()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     Dim root As TreeNode = w.trv.Nodes(0)
                     WaitFor(Function() root.Nodes.Count >= 3)
                     Dim names = root.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToList()
                     Assert.Contains("people", names)
                     Assert.Contains("groups", names)
                     Assert.Contains("many", names)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- shared steps of these tests -----------------------------------------------------------

    ''' <summary>Selects the tree node reached by the node texts below the root, as a click does, and waits for the list.</summary>
    Private Shared Function SelectNode(ByVal w As Global.LEX.lex, ByVal ParamArray path() As String) As TreeNode
        Dim node As TreeNode = w.trv.Nodes(0)
        For Each name As String In path
            Dim parent As TreeNode = node
            WaitFor(Function() parent.Nodes.Cast(Of TreeNode)().Any(Function(n) n.Text = name))
            node = parent.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = name)
        Next
        w.trv.SelectedNode = node
        WaitList(w)
        Return node
    End Function

    ''' <summary>Waits until the object list worker has finished.</summary>
    Private Shared Sub WaitList(ByVal w As Global.LEX.lex)
        WaitFor(Function() w.lbl_lst.Text.StartsWith("Objects (") AndAlso Not w.lbl_status2.Visible)
    End Sub

    ''' <summary>The texts of the list rows in list order.</summary>
    Private Shared Function Rows(ByVal w As Global.LEX.lex) As List(Of String)
        Return w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().Select(Function(c) c.sortItem.Text).ToList()
    End Function

    ''' <summary>Selects the list row whose DN starts with rdn, as a click does, and waits for its attributes.</summary>
    Private Shared Sub SelectRow(ByVal w As Global.LEX.lex, ByVal rdn As String)
        Dim i As Integer = w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().ToList().FindIndex(Function(c) CStr(c.sortItem.Tag).StartsWith(rdn & ","))
        Assert.True(i >= 0, rdn & " not in the list")
        w.lst.Focus()
        w.lst.SelectedIndices.Clear()
        w.lst.Items(i).Selected = True
        WaitAtt(w, CStr(w.lst.Items(i).Tag))
    End Sub

    ''' <summary>Waits until the attribute pane shows dn.</summary>
    Private Shared Sub WaitAtt(ByVal w As Global.LEX.lex, ByVal dn As String)
        WaitFor(Function() w.attObj = dn AndAlso Not w.attWorking AndAlso w.att.Items.Count > 0)
    End Sub

    ''' <summary>The value column of the attribute row called name (first row of that name).</summary>
    Private Shared Function AttValue(ByVal att As ListView, ByVal name As String) As String
        For Each item As ListViewItem In att.Items
            If item.Text = name Then Return item.SubItems(1).Text
        Next
        Return Nothing
    End Function

    ''' <summary>Runs a private event handler of a form as its control would.</summary>
    Private Shared Sub Raise(ByVal target As Object, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        Dim m As MethodInfo = target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        m.Invoke(target, New Object() {target, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>Closes every dialog that opens: the right-hand (OK) button of LEX's message boxes, else the form.</summary>
    Private Shared Sub CloseDialog(ByVal f As Form)
        If TypeOf f Is Global.LEX.dlg_msgbox Then
            CType(f, Global.LEX.dlg_msgbox).btn_right.PerformClick()
        Else
            f.Close()
        End If
    End Sub

    ' --- tree and list ------------------------------------------------------------------------

    <Fact>
    Public Sub Selecting_a_container_lists_its_entries_page_by_page_with_trial_marks()
        OnUi(Sub()
                 Dim w = OpenAdmin("page", "10")
                 Try
                     Assert.Equal(10, w.ldapConInfo.ldapPageSize)
                     SelectNode(w, "many")
                     Assert.Equal(30, w.lst.VirtualListSize)
                     Assert.Equal("Objects (30)", w.lbl_lst.Text)
                     Dim marked = Enumerable.Range(0, w.lstCache.Count).Where(Function(i) CStr(CType(w.lstCache(i), Global.LEX.LstSortWrapper).sortItem.Tag) = "TRIAL").ToList()
                     Assert.True(marked.Count >= 7)
                     For i As Integer = 1 To marked.Count - 1
                         Assert.Equal(4, marked(i) - marked(i - 1))
                     Next
                     Assert.Contains("Trial Version Limitation", Rows(w)(marked(0)))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Selecting_an_entry_shows_its_binary_and_utf8_values()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "people")
                     Assert.Contains("Jürgen Größe", Rows(w))
                     SelectRow(w, "uid=alice")
                     Assert.Equal("uid=alice,ou=people,dc=lex,dc=test", CStr(w.cmb_adr.Tag))
                     Assert.Equal("Alice Adams", AttValue(w.att, "cn"))
                     Assert.StartsWith(ChrW(&HFF) & ChrW(&HD8) & ChrW(&HFF), AttValue(w.att, "jpegPhoto"))
                     w.mnu_view_att_hexout.PerformClick()
                     Assert.StartsWith("ff d8 ff", AttValue(w.att, "jpegPhoto").ToLower())
                     w.mnu_view_att_hexout.PerformClick()
                     SelectRow(w, "cn=Jürgen Größe")
                     Assert.Equal("Jürgen Größe", AttValue(w.att, "cn"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- connect errors -----------------------------------------------------------------------

    <Fact>
    Public Sub Wrong_password_shows_the_connect_error_dialog()
        OnUi(Sub()
                 Try
                     Dim seen = WithDialogs(Sub()
                                                Dim w = OpenLex("s", LdapServer, "b", Base, "u", Admin, "p", "wrong")
                                                Assert.True(w.disconnected)
                                            End Sub, AddressOf CloseDialog)
                     Assert.Single(seen)
                     Assert.StartsWith("Connect Error: ", seen(0))
                     Assert.Contains("Could not bind to LDAP base object.", seen(0))
                     Assert.Contains("The supplied credential is invalid.", seen(0))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Closed_port_shows_the_not_responding_dialog()
        OnUi(Sub()
                 Try
                     Dim seen = WithDialogs(Sub() OpenLex("s", "127.0.0.1:1", "b", Base, "u", Admin, "p", AdminPass), AddressOf CloseDialog)
                     Assert.Single(seen)
                     Assert.Contains("is not responding on", seen(0))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Ssl_with_the_self_signed_certificate_asks_and_cei_connects_without_asking()
        OnUi(Sub()
                 Try
                     Dim w As Global.LEX.lex = Nothing
                     Dim seen = WithDialogs(Sub() w = OpenLex("s", LdapsServer, "ssl", "", "b", Base, "u", Admin, "p", AdminPass),
                                            Sub(f)
                                                Assert.IsType(Of Global.LEX.dlg_msgbox_cert)(f)
                                                CType(f, Global.LEX.dlg_msgbox_cert).btn_ignore.PerformClick()
                                            End Sub)
                     Assert.Single(seen)
                     Assert.Contains("Untrusted Root", seen(0))
                     WaitFor(Function() w.lst.VirtualListSize > 0)
                     Assert.Equal("SSLFail", CStr(w.pic_ssl.Tag))
                     Assert.NotNull(w.ldapCert)
                     CloseAll()

                     seen = WithDialogs(Sub() w = OpenLex("s", LdapsServer, "ssl", "", "cei", "", "b", Base, "u", Admin, "p", AdminPass), AddressOf CloseDialog)
                     Assert.Empty(seen)
                     WaitFor(Function() w.lst.VirtualListSize > 0)
                     Assert.True(w.ldapConInfo.ldapIgnoreServerCertErrors)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

End Class
