Imports System.IO
Imports System.Reflection

' The search dialog and the search result window; the Filter Factory, the filter editor's flag
' editors and the saved filters, run against the
' OpenLDAP test server through the main window's menus and the dialogs they open.
Public Class SearchFilterTests

    Private Shared Function SearchWindows() As List(Of Global.LEX.lex)
        ' Search results open as main windows in result mode; other main windows are left out.
        Return Application.OpenForms.OfType(Of Global.LEX.lex)().Where(Function(l) l.searchResultMode).ToList()
    End Function

    Private Shared Function OpenForm(Of T As Form)() As T
        ' Waits for a form of type T to open, then returns the first one.
        WaitFor(Function() Application.OpenForms.OfType(Of T)().Any())
        Return Application.OpenForms.OfType(Of T)().First()
    End Function

    ''' <summary>Searches below baseDn with filter from the search dialog and returns the result window once its list is in.</summary>
    Private Shared Function Search(ByVal w As Global.LEX.lex, ByVal baseDn As String, ByVal filter As String) As Global.LEX.lex
        ' The windows present before the search are excluded below, so only the new result window
        ' is returned.
        Dim before = SearchWindows()
        Dim dlg As New Global.LEX.dlg_search(w, baseDn, "organizationalUnit", False)
        dlg.Visible = True
        dlg.txt_filter.Text = filter
        dlg.btn_search.PerformClick()
        ' Done once the dialog has closed itself and a new result window is visible.
        WaitFor(Function() dlg.IsDisposed AndAlso SearchWindows().Except(before).Any(Function(l) l.Visible))
        Return SearchWindows().Except(before).First()
    End Function

    Private Shared Function Dns(ByVal l As Global.LEX.lex) As List(Of String)
        ' Each cached row carries its DN in the Tag; the DNs are lower-cased so comparisons ignore
        ' case.
        Return l.lstCache.Cast(Of Global.LEX.LstSortWrapper)().Select(Function(c) CStr(c.sortItem.Tag).ToLower()).ToList()
    End Function

    <Fact>
    Public Sub Search_lists_exactly_the_matching_entries_and_a_hit_shows_in_the_main_window()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     ' The attribute list "1.1" asks ldapsearch for DNs only, so counting the
                     ' "dn:" lines gives the number of matching entries.
                     Dim expected = LdapSearch(Base, "(objectClass=inetOrgPerson)", "1.1").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Count(Function(l) l.StartsWith("dn:"))
                     Dim r = Search(w, Base, "(objectClass=inetOrgPerson)")
                     ' The result window's cache must hold exactly as many entries as the server
                     ' returns.
                     Assert.Equal(expected, r.lstCache.Count)
                     Assert.Equal("(objectClass=inetOrgPerson)", r.specialHeaderText.Text)
                     Assert.Null(w.searchDlgToClose)

                     Dim people = Search(w, "ou=people," & Base, "(objectClass=inetOrgPerson)")
                     ' A narrower base gives a smaller result; the test data holds four people.
                     Assert.Equal(4, people.lstCache.Count)

                     Dim none = Search(w, Base, "(cn=nosuchentry)")
                     Assert.Equal(0, none.lstCache.Count)

                     ' double-click on a hit (one without the trial mark) shows it in the main window
                     Dim i = Dns(people).FindIndex(Function(dn) dn <> "trial")
                     ' The container is the DN minus its first RDN. For example,
                     ' "uid=x,ou=people,dc=lex,dc=test" gives "ou=people,dc=lex,dc=test".
                     Dim container = Dns(people)(i).Substring(Dns(people)(i).IndexOf(",") + 1)
                     people.lst.SelectedIndices.Clear()
                     people.lst.SelectedIndices.Add(i)
                     ' Reflection calls the private double-click handler with the list as sender,
                     ' after the row has been selected.
                     people.GetType().GetMethod("lst_Doubleclick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(people, {people.lst, EventArgs.Empty})
                     ' The main window's tree must move to the hit's container; the Tag is
                     ' lower-cased to match container.
                     WaitFor(Function() w.trv.SelectedNode IsNot Nothing AndAlso CStr(w.trv.SelectedNode.Tag).ToLower() = container)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Malformed_search_filter_ends_in_the_read_error_message()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     Dim dlg As New Global.LEX.dlg_search(w, Base, "organization", True)
                     ' The filter "(cn=foo" lacks its closing bracket, so the search must fail on
                     ' the server's side.
                     Dim seen = WithDialogs(Sub()
                                                dlg.Visible = True
                                                dlg.txt_filter.Text = "(cn=foo"
                                                dlg.btn_search.PerformClick()
                                                ' Gives the failing search time to raise its message
                                                ' while WithDialogs is watching.
                                                Pump(3000)
                                            End Sub, Sub(f) CType(f, Global.LEX.dlg_msgbox).btn_right.PerformClick())
                     Assert.Single(seen)
                     Assert.Contains("Could not read objects from container", seen(0))
                     ' the dialog stays for a corrected filter; closing it also closes the unseen result window
                     Assert.False(dlg.IsDisposed)
                     ' The result window built for the failed search is held in the dialog's
                     ' private searchLex field.
                     Dim failed = CType(dlg.GetType().GetField("searchLex", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg), Global.LEX.lex)
                     Assert.False(failed.Visible)
                     dlg.Close()
                     ' Closing the dialog must dispose the result window that was never shown.
                     Assert.True(failed.IsDisposed)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Filter_factory_builds_terms_combines_them_and_searches()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 ' Kept so the Finally block can put back the global factory filter.
                 Dim oldFilter = Global.LEX.lexv.G_ldapFactoryFilter
                 Try
                     ' a term from an attribute of the selected entry, into the factory filter
                     w.trv.SelectedNode = w.trv.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "people")
                     ' The list counts as loaded once its caption starts with "Objects (" and the
                     ' second status label is hidden.
                     WaitFor(Function() w.lbl_lst.Text.StartsWith("Objects (") AndAlso Not w.lbl_status2.Visible)
                     ' The trial version hides every 4th row, moving on by one row per reload.
                     For attempt As Integer = 1 To 4
                         ' At most four reloads are needed. The hidden row moves on by one on each
                         ' reload, so alice is shown by the fourth at the latest.
                         If Dns(w).Contains("uid=alice,ou=people,dc=lex,dc=test") Then Exit For
                         w.show_new_lst()
                         WaitFor(Function() w.lbl_lst.Text.StartsWith("Objects (") AndAlso Not w.lbl_status2.Visible)
                     Next
                     w.lst.Focus()
                     w.lst.SelectedIndices.Clear()
                     w.lst.Items(Dns(w).IndexOf("uid=alice,ou=people,dc=lex,dc=test")).Selected = True
                     ' Waits until the attribute pane shows alice's attributes, sn among them, and
                     ' has stopped working.
                     WaitFor(Function() w.attObj.ToLower() = "uid=alice,ou=people,dc=lex,dc=test" AndAlso Not w.attWorking AndAlso w.att.Items.Cast(Of ListViewItem)().Any(Function(it) it.Text = "sn"))
                     Global.LEX.lexv.G_ldapFactoryFilter = "(objectClass=inetOrgPerson)"
                     ' The relative filter is seeded with the same value as the factory filter.
                     Global.LEX.lexv.G_ldapFactoryFilterRelative = Global.LEX.lexv.G_ldapFactoryFilter
                     w.att.Items.Cast(Of ListViewItem)().First(Function(it) it.Text = "sn").Selected = True
                     ' Builds a term from the selected sn attribute and its value; the editor
                     ' opens with "(sn=Adams)".
                     w.ctx_att_filter.PerformClick()
                     Dim ed = OpenForm(Of Global.LEX.dlg_filterfac_edit)()
                     Assert.Equal("(sn=Adams)", ed.txt_filter.Text)
                     ' Each operator button rewrites the term in place: ">=" keeps the value, and
                     ' "exists" replaces it with "*".
                     ed.btn_op_gteq.PerformClick()
                     Assert.Equal("(sn>=Adams)", ed.txt_filter.Text)
                     ed.btn_op_exists.PerformClick()
                     Assert.Equal("(sn=*)", ed.txt_filter.Text)
                     ed.txt_filter.Text = "(sn=Adams)"
                     ' With replace off, the term is joined to the existing filter. AND is the
                     ' default, so "(sn=Adams)" and "(objectClass=inetOrgPerson)" give
                     ' "(&(sn=Adams)(objectClass=inetOrgPerson))".
                     ed.chk_replace.Checked = False
                     Assert.True(ed.rdb_and.Checked)
                     ed.btn_ok.PerformClick()
                     Assert.Equal("(&(sn=Adams)(objectClass=inetOrgPerson))", Global.LEX.lexv.G_ldapFactoryFilter)

                     ' Tools > Filter Factory: edit a term, combine with OR in the constructor, search
                     w.mnu_tools_openfilterfac.PerformClick()
                     Dim fac = OpenForm(Of Global.LEX.dlg_filterfac)()
                     Assert.Equal(Global.LEX.lexv.G_ldapFactoryFilter, fac.txt_filter.Text)
                     fac.btn_empty.PerformClick()
                     ' With the text emptied there is no term left to edit, so Edit is disabled.
                     Assert.False(fac.btn_edit.Enabled)
                     fac.txt_filter.Text = "(sn=Adams)"
                     fac.btn_edit.PerformClick()
                     ed = OpenForm(Of Global.LEX.dlg_filterfac_edit)()
                     ed.txt_filter.Text = "(sn=Brown)"
                     ed.btn_ok.PerformClick()
                     ' Editing a term from the factory writes the edited text back into the
                     ' factory's filter box.
                     Assert.Equal("(sn=Brown)", fac.txt_filter.Text)
                     fac.txt_filter.Text = "(|(sn=Adams)(sn=Brown))"
                     fac.btn_construct.PerformClick()
                     Dim con = OpenForm(Of Global.LEX.dlg_filterfac_construct)()
                     ' The root node of the constructor's tree is the filter's outer operator.
                     Assert.Equal("OR", con.trv.Nodes(0).Text)
                     ' move (sn=Adams) below a new AND around (sn=Brown): the browse dialog offers the operators
                     con.trv.SelectedNode = con.trv.Nodes(0).Nodes(1)
                     ' The second child, (sn=Brown), is wrapped in a new parent operator; a later
                     ' assertion shows it becomes an AND.
                     con.btn_parent.PerformClick()
                     Dim br As New Global.LEX.filterfac_browse_dialog(w, con, con.trv.Nodes(0).Nodes(0).Name)
                     ' The browse dialog's root carries the name "0", and its first child is the
                     ' AND just added.
                     Assert.Equal("0", br.trv.Nodes(0).Name)
                     Assert.Equal("AND", br.trv.Nodes(0).Nodes(0).Text)
                     br.Dispose()
                     ' a new child of the AND, typed first as an attribute, then as a term
                     con.btn_child.PerformClick()
                     con.cmb.Text = "cn"
                     ' The attribute is typed first and then the whole term. Only the final text
                     ' "cn=Bob*" must end up in the tree.
                     con.cmb.Text = "cn=Bob*"
                     con.btn_ok.PerformClick()
                     ' Adams stays under the OR, and Brown sits under the new AND with the Bob
                     ' term before it.
                     Const built As String = "(|(sn=Adams)(&(cn=Bob*)(sn=Brown)))"
                     Assert.Equal(built, fac.txt_filter.Text)
                     Dim before = SearchWindows()
                     Dim seen = WithDialogs(Sub()
                                                fac.btn_search.PerformClick()
                                                ' Waits up to 10000 ms for the new result window;
                                                ' the callback closes any dialog, which is then
                                                ' recorded in seen.
                                                WaitFor(Function() SearchWindows().Except(before).Any(Function(l) l.Visible), 10000)
                                            End Sub, Sub(f) f.Close())
                     Assert.Empty(seen)
                     ' Two entries match "(|(sn=Adams)(&(cn=Bob*)(sn=Brown)))" in the test data.
                     Assert.Equal(2, SearchWindows().Except(before).First().lstCache.Count)
                     fac.btn_ok.PerformClick()
                     Assert.Equal(built, Global.LEX.lexv.G_ldapFactoryFilter)
                     ' OK on the factory must enable the main window again.
                     Assert.True(w.Enabled)
                 Finally
                     Global.LEX.lexv.G_ldapFactoryFilter = oldFilter
                     Global.LEX.lexv.G_ldapFactoryFilterRelative = oldFilter
                     ' Factory windows are closed first so the main window is enabled again before
                     ' CloseAll.
                     For Each f In Application.OpenForms.OfType(Of Global.LEX.dlg_filterfac)().ToList()
                         f.Close()
                     Next
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Filter_constructor_gives_back_escaped_brackets_and_keeps_its_tree_valid()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Dim fac As Global.LEX.dlg_filterfac = Nothing
                 Try
                     w.mnu_tools_openfilterfac.PerformClick()
                     fac = OpenForm(Of Global.LEX.dlg_filterfac)()
                     ' Reflection handle to the constructor's private key handler, used to send
                     ' Insert and Delete to the tree.
                     Dim keyDown = GetType(Global.LEX.dlg_filterfac_construct).GetMethod("trv_KeyDown", BindingFlags.Instance Or BindingFlags.NonPublic)
                     ' Insert on a leaf and on a NOT with its child adds nothing, as their Child button is off
                     fac.txt_filter.Text = "(|(cn=a\(b\))(!(sn=Adams)))"
                     fac.btn_construct.PerformClick()
                     Dim con = OpenForm(Of Global.LEX.dlg_filterfac_construct)()
                     ' A copied list is iterated, so an Insert that did add a node could not
                     ' disturb the loop.
                     For Each n In con.trv.Nodes(0).Nodes.Cast(Of TreeNode)().ToList()
                         con.trv.SelectedNode = n
                         keyDown.Invoke(con, {con.trv, New KeyEventArgs(Keys.Insert)})
                     Next
                     con.btn_ok.PerformClick()
                     Assert.Equal("(|(cn=a\(b\))(!(sn=Adams)))", fac.txt_filter.Text)
                     ' realtiveFilter must follow the factory's filter text after the constructor
                     ' returns.
                     Assert.Equal(fac.txt_filter.Text, fac.realtiveFilter)
                     ' the root deleted while the tree keeps the focus (Alt+D) leaves nothing selected: Insert and Delete do nothing
                     fac.txt_filter.Text = "(&(sn=Adams))"
                     fac.btn_construct.PerformClick()
                     con = OpenForm(Of Global.LEX.dlg_filterfac_construct)()
                     con.trv.SelectedNode = con.trv.Nodes(0)
                     con.btn_delete.PerformClick()
                     keyDown.Invoke(con, {con.trv, New KeyEventArgs(Keys.Insert)})
                     keyDown.Invoke(con, {con.trv, New KeyEventArgs(Keys.Delete)})
                     con.btn_ok.PerformClick()
                     ' With the AND root deleted, its single child is all that is left, so
                     ' "(&(sn=Adams))" comes back as "(sn=Adams)".
                     Assert.Equal("(sn=Adams)", fac.txt_filter.Text)
                     ' a negation with nothing after "!" gets the syntax prompt; No closes the constructor and gives the factory back
                     fac.txt_filter.Text = "(!)"
                     Dim seen = WithDialogs(Sub()
                                                fac.btn_construct.PerformClick()
                                                Pump(500)
                                            End Sub, Sub(f) CType(f, Global.LEX.dlg_msgbox).btn_right.PerformClick())
                     Assert.Single(seen)
                     Assert.Contains("Filter Syntax Error", seen(0))
                     ' After No, the constructor is gone and the factory must be enabled again.
                     Assert.True(fac.Enabled)
                 Finally
                     If fac IsNot Nothing AndAlso Not fac.IsDisposed Then fac.Close()
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Flag_editors_add_and_remove_the_bits_of_the_AD_flags()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 ' The test server is no AD: its schema gets integer attributes of the AD names,
                 ' and the window is taken for AD, so the editor picks the AD flag editors.
                 Dim schema = CType(Global.LEX.lexv.G_schema(w.schIdx)(6), Hashtable)
                 Dim oldDirType = w.dirType
                 Dim fac As Global.LEX.dlg_filterfac = Nothing
                 Try
                     ' Each AD name gets uidNumber's definition, an integer attribute on this
                     ' server.
                     schema("userAccountControl") = schema("uidNumber")
                     schema("groupType") = schema("uidNumber")
                     schema("sAMAccountType") = schema("uidNumber")
                     w.dirType = 2
                     w.mnu_tools_openfilterfac.PerformClick()
                     fac = OpenForm(Of Global.LEX.dlg_filterfac)()

                     Dim ed As New Global.LEX.dlg_filterfac_edit(False, w, fac, Nothing, "userAccountControl", "=", ":1.2.840.113556.1.4.803:", "")
                     ed.Visible = True
                     ed.chk_userAccountControl_disabled.Checked = True
                     ed.chk_userAccountControl_normal.Checked = True
                     ' Disabled plus normal gives 514 = 512 + 2, so the disabled box adds 2 and
                     ' the normal box adds 512.
                     Assert.Equal("(userAccountControl:1.2.840.113556.1.4.803:=514)", ed.txt_filter.Text)
                     ed.chk_userAccountControl_disabled.Checked = False
                     Assert.Equal("(userAccountControl:1.2.840.113556.1.4.803:=512)", ed.txt_filter.Text)
                     ed.rdb_useraccountcontrol_or.Checked = True
                     ' Choosing OR swaps the bitwise rule ending in 803 for the one ending in 804.
                     Assert.Equal("(userAccountControl:1.2.840.113556.1.4.804:=512)", ed.txt_filter.Text)
                     ed.rdb_useraccountcontrol_value.Checked = True
                     ' The value option drops the bitwise rule and compares the whole number with
                     ' plain equality.
                     Assert.Equal("(userAccountControl=512)", ed.txt_filter.Text)
                     ed.txt_filter.Text = "(userAccountControl:1.2.840.113556.1.4.803:=66050)"
                     ' 66050 = 65536 + 512 + 2, so the typed filter checks the disabled, normal
                     ' and password-does-not-expire boxes; lockout stays clear.
                     Assert.True(ed.chk_userAccountControl_disabled.Checked AndAlso ed.chk_userAccountControl_normal.Checked AndAlso ed.chk_userAccountControl_pwdnotexpire.Checked)
                     Assert.False(ed.chk_userAccountControl_lockout.Checked)
                     Assert.True(ed.rdb_useraccountcontrol_and.Checked)
                     ed.btn_ok.PerformClick()
                     ' OK writes the edited term into the factory's filter box.
                     Assert.Equal("(userAccountControl:1.2.840.113556.1.4.803:=66050)", fac.txt_filter.Text)

                     ed = New Global.LEX.dlg_filterfac_edit(False, w, fac, Nothing, "groupType", "=", ":1.2.840.113556.1.4.803:", "2")
                     ed.Visible = True
                     ' The initial value "2" is read back as the global box checked.
                     Assert.True(ed.chk_groupType_global.Checked)
                     ed.chk_groupType_security.Checked = True
                     ' The security box adds the top bit of a signed 32-bit integer: 2 +
                     ' (-2147483648) = -2147483646.
                     Assert.Equal("(groupType:1.2.840.113556.1.4.803:=-2147483646)", ed.txt_filter.Text)
                     ed.Close()

                     ed = New Global.LEX.dlg_filterfac_edit(False, w, fac, Nothing, "sAMAccountType", "=", "", "")
                     ed.Visible = True
                     ed.rdb_samAccountType_user.Checked = True
                     Assert.Equal("(sAMAccountType=805306368)", ed.txt_filter.Text)
                     ed.txt_filter.Text = "(sAMAccountType=805306369)"
                     ' Typing a value turns on the matching radio button; 805306369 is the machine
                     ' value, one more than the user value 805306368.
                     Assert.True(ed.rdb_samAccountType_machine.Checked)
                     ed.Close()

                     ' the integer editor's bit boxes
                     w.dirType = oldDirType
                     ed = New Global.LEX.dlg_filterfac_edit(False, w, fac, Nothing, "uidNumber", "=", "", "5")
                     ed.Visible = True
                     ed.chk_int_03.Checked = True
                     ' Starting from 5, the box chk_int_03 adds 2^3 = 8, giving 13.
                     Assert.Equal("(uidNumber=13)", ed.txt_filter.Text)
                     ed.Close()
                 Finally
                     ' The borrowed definitions are removed so later tests see the server's own
                     ' schema.
                     schema.Remove("userAccountControl")
                     schema.Remove("groupType")
                     schema.Remove("sAMAccountType")
                     w.dirType = oldDirType
                     ' Closing the factory enables the main window again, so it closes as usual.
                     If fac IsNot Nothing AndAlso Not fac.IsDisposed Then fac.Close()
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Saved_filter_shows_in_the_list_filter_drop_down_and_applies()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 ' Saved filters live under the program's store path in its filter subfolder; the
                 ' test writes its files there.
                 Dim dir = Global.LEX.lexv.G_storePath & Global.LEX.lexv.C_filterSubDir
                 Dim file = Path.Combine(dir, "only bob.txt")
                 Dim subDir = Path.Combine(dir, "more")
                 Try
                     Directory.CreateDirectory(subDir)
                     ' The file ends in CRLF, but the applied filter below must be "(uid=bob)"
                     ' without it.
                     IO.File.WriteAllText(file, "(uid=bob)" & vbCrLf)
                     ' A subfolder should appear as a submenu holding its own filter files.
                     IO.File.WriteAllText(Path.Combine(subDir, "carol.txt"), "(uid=carol)")
                     w.trv.SelectedNode = w.trv.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "people")
                     WaitFor(Function() w.lbl_lst.Text.StartsWith("Objects (") AndAlso Not w.lbl_status2.Visible)
                     ' Reflection calls the private drop-down handler that builds the menu from
                     ' the filter folder.
                     w.GetType().GetMethod("btn_lst_filter_DropDownOpening", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(w, {w.btn_lst_filter, EventArgs.Empty})
                     Dim items = w.btn_lst_filter.DropDownItems.OfType(Of ToolStripMenuItem)().ToList()
                     ' The "more" submenu has exactly one item, carol's file.
                     Assert.Single(items.First(Function(i) i.Text = "more").DropDownItems)
                     ' Menu items are named after their files without ".txt".
                     items.First(Function(i) i.Text = "only bob").PerformClick()
                     ' Applying the filter leaves only bob in the list of people.
                     WaitFor(Function() w.lstCache.Count = 1 AndAlso Not w.lbl_status2.Visible)
                     Assert.Equal("(uid=bob)", w.ldapFilterPure)

                     ' the same files in the search dialog's list
                     Dim dlg As New Global.LEX.dlg_search(w, Base, "organization", True)
                     Dim menu() As ToolStripMenuItem = Nothing
                     ' Fills menu (passed by reference) with items from the same filter folder,
                     ' aimed at the search dialog.
                     Global.LEX.mod_loadsave.build_ldap_filter_submenu("", 3, dlg, menu)
                     menu.First(Function(i) i.Text = "only bob").PerformClick()
                     ' Choosing a saved filter here writes it into the dialog's filter box.
                     Assert.Equal("(uid=bob)", dlg.txt_filter.Text)
                     dlg.Dispose()
                 Finally
                     IO.File.Delete(file)
                     ' Deleted recursively so carol.txt goes with its folder.
                     Directory.Delete(subDir, True)
                     CloseAll()
                 End Try
             End Sub)
    End Sub

End Class
