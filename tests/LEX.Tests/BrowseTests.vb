Imports System.Reflection

' Connect from the command line and browse the OpenLDAP test server.
Public Class BrowseTests

    ''' <summary>
    ''' Each test starts as a program run does (LexSession.NewProgramRun, which OpenLex also calls),
    ''' with the trial limitation's counter at its start value, so the marked rows are the same in
    ''' every run.
    ''' </summary>
    Public Sub New()
        ' xUnit creates a new instance of the class for every test, so this runs before each one;
        ' tests that open a second program run inside one test call Fresh again themselves.
        Fresh()
    End Sub

    ''' <summary>
    ''' NewProgramRun comes first and the counter is set after it, so the counter is 0 whatever that
    ''' call leaves. Tests call this between CloseAll and a second OpenAdmin or OpenLex, so each run
    ''' inside one test marks the same rows.
    ''' </summary>
    Private Shared Sub Fresh()
        NewProgramRun()
        Global.LEX.lexv.G_trialCounter = 0
    End Sub

    <Fact>
    Public Sub Command_line_connect_shows_containers_entries_and_attributes()
        ' The root node's children are filled while the test waits, so it polls until there are at
        ' least three before reading their texts.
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
                     ' CloseAll sits in Finally so that it runs even when an assertion fails, and
                     ' a failed test leaves no window open for the next one.
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- shared steps of these tests -----------------------------------------------------------

    ''' <summary>Selects the tree node reached by the node texts below the root, as a click does, and waits for the list.</summary>
    Private Shared Function SelectNode(ByVal w As Global.LEX.lex, ByVal ParamArray path() As String) As TreeNode
        ' Walks down from the root one node text at a time. Each level may still be loading, so it
        ' waits until a child with that text exists, then takes the first such child. With no
        ' path, the root itself is selected.
        Dim node As TreeNode = w.trv.Nodes(0)
        For Each name As String In path
            Dim parent As TreeNode = node
            WaitFor(Function() parent.Nodes.Cast(Of TreeNode)().Any(Function(n) n.Text = name))
            node = parent.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = name)
        Next
        ' Setting SelectedNode raises the tree's selection events as a click would; WaitList then
        ' blocks until the object list for that node is filled.
        w.trv.SelectedNode = node
        WaitList(w)
        Return node
    End Function

    ''' <summary>Waits until the object list worker has finished.</summary>
    Private Shared Sub WaitList(ByVal w As Global.LEX.lex)
        ' Both must hold in the same poll: the label has the "Objects (n)" form, such as "Objects
        ' (30)", and lbl_status2 is hidden.
        WaitFor(Function() w.lbl_lst.Text.StartsWith("Objects (") AndAlso Not w.lbl_status2.Visible)
    End Sub

    ''' <summary>The texts of the list rows in list order.</summary>
    Private Shared Function Rows(ByVal w As Global.LEX.lex) As List(Of String)
        ' Reads lstCache rather than lst.Items, one LstSortWrapper per row, and takes the display
        ' text of each sortItem. Trial-marked rows are included with their marker text.
        Return w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().Select(Function(c) c.sortItem.Text).ToList()
    End Function

    ''' <summary>Selects the list row whose DN starts with rdn, as a click does, and waits for its attributes.</summary>
    Private Shared Sub SelectRow(ByVal w As Global.LEX.lex, ByVal rdn As String)
        ' The comma appended to rdn stops a prefix from matching a longer name: "cn=entry1"
        ' matches "cn=entry1,ou=many,..." but not "cn=entry17,...". Rows tagged "TRIAL" never
        ' match. The index found in lstCache is used as the index into lst.Items, so the two must
        ' be in the same order.
        Dim i As Integer = w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().ToList().FindIndex(Function(c) CStr(c.sortItem.Tag).StartsWith(rdn & ","))
        Assert.True(i >= 0, rdn & " not in the list")
        ' The list gets the focus first, as a mouse click would give it, and any earlier selection
        ' is cleared so that only this row ends up selected.
        w.lst.Focus()
        w.lst.SelectedIndices.Clear()
        w.lst.Items(i).Selected = True
        ' The DN to wait for is read back from the selected item's Tag, so it is the full DN and
        ' not just rdn.
        WaitAtt(w, CStr(w.lst.Items(i).Tag))
    End Sub

    ''' <summary>Waits until the attribute pane shows dn.</summary>
    Private Shared Sub WaitAtt(ByVal w As Global.LEX.lex, ByVal dn As String)
        ' Both conditions are required: an old DN in attObj with a settled pane does not end the
        ' wait, and neither does the right DN while the pane is still loading.
        WaitFor(Function() w.attObj = dn AndAlso AttSettled(w))
    End Sub

    ''' <summary>The value column of the attribute row called name (first row of that name).</summary>
    Private Shared Function AttValue(ByVal att As ListView, ByVal name As String) As String
        ' Scans rows in order and returns the second column of the first match, so for an
        ' attribute shown one value per row, only its first value comes back. Nothing means there
        ' is no row of that name; tests tell this apart from "", which is a row shown without a
        ' value.
        For Each item As ListViewItem In att.Items
            If item.Text = name Then Return item.SubItems(1).Text
        Next
        Return Nothing
    End Function

    ''' <summary>Runs a private event handler of a form as its control would.</summary>
    Private Shared Sub Raise(ByVal target As Object, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        ' The handler is looked up by name among instance methods, public or not. A misspelt name
        ' leaves m as Nothing, and the Invoke then throws a NullReferenceException. Overloads of
        ' the same name make GetMethod throw AmbiguousMatchException.
        Dim m As MethodInfo = target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        ' The form itself is passed as sender, not the control that owns the event.
        ' EventArgs.Empty is used when no e is given, which fits the usual (sender, e) handler
        ' signature.
        m.Invoke(target, New Object() {target, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>The DNs of the list rows in list order.</summary>
    Private Shared Function Tags(ByVal w As Global.LEX.lex) As List(Of String)
        ' Row DNs come from sortItem.Tag; a trial-marked row carries "TRIAL" there instead of a
        ' DN.
        Return w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().Select(Function(c) CStr(c.sortItem.Tag)).ToList()
    End Function

    ''' <summary>The RDN of the first list row that the trial limitation has not marked.</summary>
    Private Shared Function PlainRow(ByVal w As Global.LEX.lex) As String
        ' Marked rows are recognised by having no comma: "TRIAL" has none, while every DN in this
        ' tree has one. For tags "TRIAL" and "cn=entry02,ou=many,dc=lex,dc=test", the result is
        ' "cn=entry02". First throws InvalidOperationException when every row is marked or the
        ' list is empty.
        Return Tags(w).First(Function(t) t.Contains(",")).Split(","c)(0)
    End Function

    ''' <summary>The text in the list column headed header of the row whose DN starts with rdn.</summary>
    Private Shared Function CellOf(ByVal w As Global.LEX.lex, ByVal rdn As String, ByVal header As String) As String
        ' FindIndex returns -1 for a missing header, and index 0 is the item text column, so col >
        ' 0 rejects both. The same index is then used into the row's SubItems, where SubItems(0)
        ' is the item text.
        Dim col As Integer = w.lst.Columns.Cast(Of ColumnHeader)().ToList().FindIndex(Function(c) c.Text = header)
        Assert.True(col > 0, "no column " & header)
        ' The row is found in lstCache by DN prefix, with the same comma rule as SelectRow. First
        ' throws if the row is not listed, for example when the trial has put a marker in its
        ' place.
        Dim row = w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().First(Function(c) CStr(c.sortItem.Tag).StartsWith(rdn & ","))
        Return row.sortItem.SubItems(col).Text
    End Function

    ''' <summary>
    ''' Only the direct children of the node, in tree order.
    ''' </summary>
    Private Shared Function ChildTexts(ByVal node As TreeNode) As List(Of String)
        Return node.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToList()
    End Function

    ''' <summary>Runs ldapmodify as admin with the LDIF; errors (such as deleting what is not there) are ignored.</summary>
    Private Shared Sub LdapModify(ByVal ldif As String)
        ' -x makes a simple bind with the DN from -D and the password from -w, and -H names the
        ' server as a URI. -c makes ldapmodify carry on past a failing record, which is how a
        ' delete of an absent entry passes without stopping the rest.
        Dim psi As New ProcessStartInfo("ldapmodify", "-x -c -H ldap://" & LdapServer & " -D " & Admin & " -w " & AdminPass)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            ' Closing stdin ends the LDIF input. ldapmodify reads until end of input, so without
            ' Close it would keep waiting and WaitForExit would not return.
            p.StandardInput.Write(ldif)
            p.StandardInput.Close()
            ' Both redirected streams are read to the end before WaitForExit, so the child is not
            ' left blocked on a full pipe. Their text is discarded, and the exit code is not read.
            p.StandardOutput.ReadToEnd()
            p.StandardError.ReadToEnd()
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>Waits for the attribute window of dn (the RootDSE window for "") to be filled.</summary>
    Private Shared Function WaitAttWindow(ByVal dn As String) As Global.LEX.lexatt
        ' Each poll looks again for the first open lexatt form, because the window may not exist
        ' yet. It counts as filled once attWorking is off and attLi has at least one row. The DN
        ' is checked after the wait, so a window for another entry fails the assertion instead of
        ' being waited out.
        Dim aw As Global.LEX.lexatt = Nothing
        WaitFor(Function()
                    aw = Application.OpenForms.OfType(Of Global.LEX.lexatt)().FirstOrDefault()
                    Return aw IsNot Nothing AndAlso Not aw.attWorking AndAlso aw.attLi.Items.Count > 0
                End Function)
        Assert.Equal(dn, aw.objDNLi)
        Return aw
    End Function

    ''' <summary>lexstart's check of the parsed command line: "ok", or the message it shows.</summary>
    Private Shared Function CheckCli(ByVal start As Global.LEX.lexstart, ByVal ParamArray nameValues() As String) As String
        ' nameValues holds name, value pairs: "s", "h", "b", Base becomes s=h and b=Base. An odd
        ' count makes nameValues(i + 1) go out of range, and a repeated name makes Hashtable.Add
        ' throw ArgumentException.
        Dim cli As New Hashtable
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            cli.Add(nameValues(i), nameValues(i + 1))
        Next
        ' The second and third arguments start as empty strings. The method's message comes back
        ' through args(2), which MethodInfo.Invoke writes back for ByRef parameters.
        Dim args As Object() = {cli, "", ""}
        ' check_cli_params is not public, so it is reached by reflection on the given lexstart
        ' instance, and the Boolean result decides between "ok" and the message.
        Dim ok As Boolean = CBool(GetType(Global.LEX.lexstart).GetMethod("check_cli_params", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(start, args))
        Return If(ok, "ok", CStr(args(2)))
    End Function

    ''' <summary>
    ''' Depth-first: each child is followed by all of its own descendants, and c itself is left out.
    ''' This reaches controls inside nested containers, which Controls alone would miss.
    ''' </summary>
    Private Shared Function Descendants(ByVal c As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each child As Control In c.Controls
            all.Add(child)
            all.AddRange(Descendants(child))
        Next
        Return all
    End Function

    ''' <summary>Closes every dialog that opens: the right-hand (OK) button of LEX's message boxes, else the form.</summary>
    Private Shared Sub CloseDialog(ByVal f As Form)
        ' A dlg_msgbox is ended by clicking its button, so it closes the way a user's answer
        ' would. Any other form is closed directly, without running a button's handler.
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
                 ' With page set to 10 and 30 list rows, the container needs more than one page,
                 ' so the paged listing is exercised.
                 Dim w = OpenAdmin("page", "10")
                 Try
                     Assert.Equal(10, w.ldapConInfo.ldapPageSize)
                     SelectNode(w, "many")
                     Assert.Equal(30, w.lst.VirtualListSize)
                     Assert.Equal("Objects (30)", w.lbl_lst.Text)
                     ' Collects the list indices whose Tag is "TRIAL", the rows that the trial
                     ' limitation has replaced with a marker.
                     Dim marked = Enumerable.Range(0, w.lstCache.Count).Where(Function(i) CStr(CType(w.lstCache(i), Global.LEX.LstSortWrapper).sortItem.Tag) = "TRIAL").ToList()
                     ' If marks fall on every fourth row, as the loop asserts, 30 rows hold seven
                     ' of them (2, 6, ..., 26) or eight (0, 4, ..., 28).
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
                     ' The people container lists an entry whose name has non-ASCII letters, so
                     ' this checks that UTF-8 names come through unchanged.
                     Assert.Contains("Jürgen Größe", Rows(w))
                     SelectRow(w, "uid=alice")
                     ' After a row is selected, the address bar's Tag holds that entry's full DN.
                     Assert.Equal("uid=alice,ou=people,dc=lex,dc=test", CStr(w.cmb_adr.Tag))
                     Assert.Equal("Alice Adams", AttValue(w.att, "cn"))
                     ' Shown as text, the photo keeps one character per byte, so it starts with
                     ' U+00FF U+00D8 U+00FF, the bytes FF D8 FF with which JPEG data begins.
                     Assert.StartsWith(ChrW(&HFF) & ChrW(&HD8) & ChrW(&HFF), AttValue(w.att, "jpegPhoto"))
                     ' The hex menu item toggles. The first click shows the same bytes as "ff d8
                     ' ff ...", and the second turns hex off again, so the next entry is read as
                     ' text.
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

    <Fact>
    Public Sub Tree_reloads_the_selected_node_and_the_whole_tree()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     ' The test starts from a fully cached tree, and the new OU is then added on
                     ' the server through ldapmodify, outside the window.
                     Assert.True(w.isFullyCached)
                     LdapModify("dn: ou=browsetree,dc=lex,dc=test" & vbLf & "changetype: add" & vbLf & "objectClass: organizationalUnit" & vbLf & "ou: browsetree" & vbLf)
                     ' Reload works on the selected node, so the root is selected first to fetch
                     ' its children again.
                     w.trv.SelectedNode = w.trv.Nodes(0)
                     w.btn_trv_reload.PerformClick()
                     Assert.Contains("browsetree", ChildTexts(w.trv.Nodes(0)))
                     LdapModify("dn: ou=browsetree,dc=lex,dc=test" & vbLf & "changetype: delete" & vbLf)
                     ' Recache rebuilds the cached tree; isOnCache is polled until that finishes
                     ' before the root's children are read.
                     w.btn_trv_recache.PerformClick()
                     WaitFor(Function() Not w.isOnCache)
                     Assert.DoesNotContain("browsetree", ChildTexts(w.trv.Nodes(0)))
                 Finally
                     ' The delete is repeated here so that an OU left behind by a failed run is
                     ' removed. When it is already gone, the error is ignored.
                     LdapModify("dn: ou=browsetree,dc=lex,dc=test" & vbLf & "changetype: delete" & vbLf)
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Context_menu_expands_and_collapses_a_subtree()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     Dim people As TreeNode = SelectNode(w, "people")
                     ' Collapsing first means the expand command is seen to act, whatever state
                     ' the selection left the node in.
                     people.Collapse()
                     ' ctxNode is set by hand because no right-click comes before the raised menu
                     ' click; the clicked menu item reaches the handler through
                     ' ToolStripItemClickedEventArgs.
                     w.ctxNode = people
                     Raise(w, "ctx_trv_ItemClicked", New ToolStripItemClickedEventArgs(w.ctx_trv_expand))
                     Assert.True(people.IsExpanded)
                     Raise(w, "ctx_trv_ItemClicked", New ToolStripItemClickedEventArgs(w.ctx_trv_collapse))
                     Assert.False(people.IsExpanded)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Explore_opens_the_container_in_a_new_window()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "people")
                     ' a list row was the last thing clicked; the tree's context menu closes after Explore
                     SelectRow(w, PlainRow(w))
                     Raise(w, "ctx_trv_ItemClicked", New ToolStripItemClickedEventArgs(w.ctx_trv_explore))
                     ' Explore is followed by the menu's Closing event with reason ItemClicked,
                     ' the same order a real click produces.
                     Raise(w, "ctx_trv_Closing", New ToolStripDropDownClosingEventArgs(ToolStripDropDownCloseReason.ItemClicked))
                     Dim other As Global.LEX.lex = Nothing
                     WaitFor(Function()
                                 ' Any open lex form other than w is the explored window. It
                                 ' counts as ready once its tree has the people container
                                 ' selected.
                                 other = Application.OpenForms.OfType(Of Global.LEX.lex)().FirstOrDefault(Function(f) f IsNot w)
                                 Return other IsNot Nothing AndAlso other.trv.SelectedNode IsNot Nothing AndAlso CStr(other.trv.SelectedNode.Tag) = "ou=people,dc=lex,dc=test"
                             End Function)
                     WaitList(other)
                     ' Four rows: the same direct-child count that the people container shows in
                     ' the deep-list test before deep mode is switched on.
                     Assert.Equal(4, other.lstCache.Count)
                     Assert.False(other.TopMost)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Tree_and_attribute_panes_hide_show_and_move()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     ' Each pane button toggles a flag. The flag is checked after the first click,
                     ' and again after a second click restores it.
                     Assert.True(w.trv_exploded)
                     w.btn_trv_explode_l.PerformClick()
                     Assert.False(w.trv_exploded)
                     w.btn_trv_explode_r.PerformClick()
                     Assert.True(w.trv_exploded)

                     Assert.True(w.att_exploded)
                     w.btn_lst_explode.PerformClick()
                     Assert.False(w.att_exploded)
                     w.btn_lst_explode.PerformClick()
                     Assert.True(w.att_exploded)
                     ' att_bottom is read first because the move only flips it, whichever side the
                     ' pane starts on. Panel2Collapsed must then be its opposite, so the lower
                     ' panel is open exactly when the pane sits at the bottom.
                     Dim bottom As Boolean = w.att_bottom
                     w.btn_att_explode_r.PerformClick()
                     Assert.NotEqual(bottom, w.att_bottom)
                     Assert.Equal(w.att_bottom, Not w.pnl_horizontal.Panel2Collapsed)
                     ' The hover arrows: right to bottom (which gives att the focus), then back.
                     If w.att_bottom Then w.btn_att_explode_r.PerformClick()
                     ' PerformClick does nothing on a hidden button, so each hover arrow is made
                     ' visible before it is clicked.
                     w.btn_down.Visible = True
                     w.btn_down.PerformClick()
                     Assert.True(w.att_bottom)
                     w.btn_right.Visible = True
                     w.btn_right.Focus()       ' as the mouse click does
                     w.btn_right.PerformClick()
                     Assert.False(w.att_bottom)
                     Assert.True(w.pnl_horizontal.Panel2Collapsed)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Abort_stops_caching_the_whole_tree()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     ' Reloading the entire tree starts caching, with the abort button shown.
                     ' Abort is clicked while caching runs, and the test waits for isOnCache to
                     ' drop before it checks the button and the tree.
                     w.mnu_view_reload_entiretree.PerformClick()
                     Assert.True(w.btn_abort.Visible)
                     w.btn_abort.PerformClick()
                     WaitFor(Function() Not w.isOnCache)
                     Assert.False(w.btn_abort.Visible)
                     Assert.True(w.trv.Enabled)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Double_click_opens_a_container_and_up_goes_back()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "people")
                     SelectRow(w, "ou=sales")
                     ' No event args are given, so Raise passes EventArgs.Empty. The
                     ' double-clicked row is the one SelectRow left selected.
                     Raise(w, "lst_Doubleclick")
                     WaitFor(Function() CStr(w.trv.SelectedNode.Tag) = "ou=sales,ou=people,dc=lex,dc=test")
                     WaitList(w)
                     Assert.Contains("carol", Rows(w))
                     ' Up selects the parent container in the tree, and the list is filled again
                     ' for it.
                     w.btn_lst_up.PerformClick()
                     WaitList(w)
                     Assert.Equal("ou=people,dc=lex,dc=test", CStr(w.trv.SelectedNode.Tag))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Reload_button_shows_new_entries_and_keeps_the_selection()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "groups")
                     ' The selection is made before the new entry exists. After the reload it is
                     ' checked by DN, not by position, because the added row can shift the other
                     ' rows.
                     SelectRow(w, "cn=admins")
                     LdapModify("dn: cn=browsereload,ou=groups,dc=lex,dc=test" & vbLf & "changetype: add" & vbLf & "objectClass: organizationalRole" & vbLf & "cn: browsereload" & vbLf)
                     w.btn_lst_reload.PerformClick()
                     WaitList(w)
                     Assert.Contains("browsereload", Rows(w))
                     Assert.Equal("cn=admins,ou=groups,dc=lex,dc=test", CStr(w.lst.Items(w.lst.SelectedIndices(0)).Tag))
                 Finally
                     LdapModify("dn: cn=browsereload,ou=groups,dc=lex,dc=test" & vbLf & "changetype: delete" & vbLf)
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Deep_list_shows_the_objects_of_subcontainers()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "people")
                     ' Before deep mode, only the four direct children of the container are
                     ' listed.
                     Assert.Equal(4, w.lstCache.Count)
                     w.btn_lst_deeptree.PerformClick()
                     WaitList(w)
                     Assert.Equal(6, w.lstCache.Count)     ' people itself, its four children and carol in sales
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub List_shows_friendly_names_full_dns_or_dotted_names()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "people")
                     Assert.Contains("alice", Rows(w))
                     ' Friendly switches the row text from the RDN value to the full DN. novdns
                     ' then gives the dotted form, one label per RDN value:
                     ' cn=entry17,ou=many,dc=lex,dc=test would read entry17.many.lex.test.
                     w.btn_lst_friendly.PerformClick()
                     Assert.Contains("uid=alice,ou=people,dc=lex,dc=test", Rows(w))
                     w.btn_lst_novdns.PerformClick()
                     Assert.Contains("alice.people.lex.test", Rows(w))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Hex_button_switches_binary_list_columns()
        OnUi(Sub()
                 ' col jpegPhoto adds a jpegPhoto list column, so binary values appear in list
                 ' cells as well as in the attribute pane.
                 Dim w = OpenAdmin("col", "jpegPhoto")
                 Try
                     SelectNode(w, "people")
                     Assert.StartsWith(ChrW(&HFF) & ChrW(&HD8) & ChrW(&HFF), CellOf(w, "uid=alice", "jpegPhoto"))
                     w.btn_lst_hex.PerformClick()
                     Assert.StartsWith("ff d8 ff", CellOf(w, "uid=alice", "jpegPhoto").ToLower())
                     ' Turning hex on with the list button also shows as checked on the attribute
                     ' pane's hex menu item.
                     Assert.True(w.mnu_view_att_hexout.Checked)
                     ' Back to text while the trial hides alice's row, the one with a photo.
                     Dim aliceShown = Function() w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().Any(Function(c) CStr(c.sortItem.Tag).StartsWith("uid=alice,"))
                     ' Each show_new_lst fills the list again, and the loop relies on a new
                     ' listing marking different rows. Up to four listings are tried until the row
                     ' with the photo is no longer listed, and the assert after the loop fails if
                     ' it still is.
                     For attempt As Integer = 1 To 4
                         If Not aliceShown() Then Exit For
                         w.show_new_lst()
                         WaitList(w)
                     Next
                     Assert.False(aliceShown())
                     ' Hex is then switched off while no listed row carries the binary value, and
                     ' the menu check must still follow.
                     w.btn_lst_hex.PerformClick()
                     Assert.False(w.mnu_view_att_hexout.Checked)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Column_click_sorts_the_list_and_typing_jumps_to_an_entry()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "many")
                     ' Column 0 is the name column. The first click sorts it descending, as
                     ' lstSortAsc shows, and the second click sorts it ascending. Order is checked
                     ' on DNs with the TRIAL rows left out, using ordinal comparison.
                     Raise(w, "lst_ColumnClick", New ColumnClickEventArgs(0))
                     Assert.False(w.lstSortAsc)
                     Dim plain = Tags(w).Where(Function(t) t <> "TRIAL").ToList()
                     Assert.Equal(plain.OrderByDescending(Function(t) t, StringComparer.Ordinal), plain)
                     Raise(w, "lst_ColumnClick", New ColumnClickEventArgs(0))
                     plain = Tags(w).Where(Function(t) t <> "TRIAL").ToList()
                     Assert.Equal(plain.OrderBy(Function(t) t, StringComparer.Ordinal), plain)
                     ' Each character is sent as a separate key press, so the typed prefix grows
                     ' to "entry17" and the selection ends on that entry's row.
                     For Each c As Char In "entry17"
                         Raise(w, "lst_KeyPress", New KeyPressEventArgs(c))
                     Next
                     Assert.Equal("cn=entry17,ou=many,dc=lex,dc=test", CStr(w.lst.Items(w.lst.SelectedIndices(0)).Tag))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Standard_and_attribute_columns_fill_the_list()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "many")
                     ' Adding the creators-name column fills the list again. The entries were
                     ' created by the admin this window is bound as, so the cell must equal Admin.
                     w.mnu_view_field_creatorsname.PerformClick()
                     WaitList(w)
                     Dim row As String = PlainRow(w)
                     Assert.Equal(Admin, CellOf(w, row, "Creators name"))
                     SelectRow(w, row)
                     ' The sn row of the attribute pane is selected, and the attribute-to-column
                     ' command then adds sn as a list column.
                     w.att.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "sn").Selected = True
                     w.mnu_view_attlstcolm.PerformClick()
                     WaitList(w)
                     ' The row is picked again after the new listing, because trial marks may then
                     ' fall on other rows.
                     row = PlainRow(w)
                     ' Each entry in many has an sn of "Entry" plus the two digits of its cn: for
                     ' cn=entry17, Substring(8, 2) skips the eight characters of "cn=entry" and
                     ' gives "17", so the cell must read "Entry 17".
                     Assert.Equal("Entry " & row.Substring(8, 2), CellOf(w, row, "sn"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Column_header_menu_opens_help_on_F1_and_not_on_other_keys()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "many")
                     ' the list's context menu, right-clicked on the column headers
                     Dim header As New Drawing.Point(10, w.lstColumnHeight \ 2)
                     Cursor.Position = w.lst.PointToScreen(header)
                     w.ctx_lst.Show(w.lst, header)
                     Assert.True(w.ctx_lst_more.Visible)
                     ' an arrow key moves in the menu; F1 asks for help (whose file is not installed here)
                     Assert.Empty(WithDialogs(Sub() Raise(w, "ctx_lst_PreviewKeyDown", New PreviewKeyDownEventArgs(Keys.Down)), AddressOf CloseDialog))
                     ' F1 must open exactly one dialog, and its text mentions help; the Down key
                     ' before it opened none.
                     Dim seen = WithDialogs(Sub() Raise(w, "ctx_lst_PreviewKeyDown", New PreviewKeyDownEventArgs(Keys.F1)), AddressOf CloseDialog)
                     Assert.Single(seen)
                     Assert.Contains("help", seen(0))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub More_columns_adds_a_chosen_schema_attribute()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "many")
                     ' The schema chooser is driven from the dialog handler: typing sn, then Add,
                     ' then OK. The list is then waited for and must carry an sn column.
                     Dim seen = WithDialogs(Sub() w.mnu_view_field_more.PerformClick(),
                                            Sub(f)
                                                Dim chooser = CType(f, Global.LEX.select_list_schema_dialog)
                                                chooser.cmb.Text = "sn"
                                                chooser.btn_add.PerformClick()
                                                chooser.btn_ok.PerformClick()
                                            End Sub)
                     Assert.Single(seen)
                     WaitList(w)
                     Dim row As String = PlainRow(w)
                     Assert.Equal("Entry " & row.Substring(8, 2), CellOf(w, row, "sn"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Column_set_is_saved_to_a_file_and_loaded_by_its_name()
        OnUi(Sub()
                 Dim w = OpenAdmin("col", "cn,sn")
                 ' The backslashes in G_storePath become forward slashes before the column-set
                 ' subfolder and browseset.txt are joined to it; this full path is what gets typed
                 ' into the save dialog.
                 Dim file As String = IO.Path.Combine(Global.LEX.lexv.G_storePath.Replace("\", "/"), Global.LEX.lexv.C_clmsetSubDir, "browseset.txt")
                 Try
                     ' Deleting first means the read after saving sees only what this save wrote.
                     IO.File.Delete(file)
                     WithDialogs(Sub() w.mnu_view_clmsave.PerformClick(),
                                 Sub(f)
                                     For Each c As Control In Descendants(f)
                                         ' Every editable combo box in the save dialog gets the
                                         ' path. DropDownList combos take no free text, so they
                                         ' are skipped.
                                         If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList Then c.Text = file
                                     Next
                                     Descendants(f).OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                                 End Sub)
                     ' The set is written one attribute per line, with a CRLF between lines and
                     ' none at the end, and lstAttrSet holds the file name without its extension.
                     Assert.Equal("cn" & vbCrLf & "sn", IO.File.ReadAllText(file))
                     Assert.Equal("browseset", w.lstAttrSet)
                     CloseAll()

                     ' A second window is opened without col, so sn must be absent until the set
                     ' is loaded.
                     w = OpenAdmin()
                     SelectNode(w, "many")
                     Assert.DoesNotContain(w.lst.Columns.Cast(Of ColumnHeader)(), Function(c) c.Text = "sn")
                     ' The load menu click is simulated with a new menu item whose text is the
                     ' set's name, which is what the handler receives as the clicked item.
                     Raise(w, "mnu_view_clmload_DropDownItemClicked", New ToolStripItemClickedEventArgs(New ToolStripMenuItem("browseset")))
                     WaitList(w)
                     Dim row As String = PlainRow(w)
                     Assert.Equal("Entry " & row.Substring(8, 2), CellOf(w, row, "sn"))
                 Finally
                     IO.File.Delete(file)
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- attributes ---------------------------------------------------------------------------

    <Fact>
    Public Sub Attribute_reload_shows_a_changed_value()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "people")
                     SelectRow(w, "cn=Jürgen Größe")
                     ' The description is changed on the server while the pane is open.
                     ' btn_att_reload_r reads it again, and the wait ends once attWorking is off
                     ' and the new value is shown.
                     LdapModify("dn: cn=Jürgen Größe,ou=people,dc=lex,dc=test" & vbLf & "changetype: modify" & vbLf & "replace: description" & vbLf & "description: v5 reload" & vbLf)
                     w.btn_att_reload_r.PerformClick()
                     WaitFor(Function() Not w.attWorking AndAlso AttValue(w.att, "description") = "v5 reload")
                 Finally
                     ' Deleting description returns the entry to its starting state for the other
                     ' tests that read it.
                     LdapModify("dn: cn=Jürgen Größe,ou=people,dc=lex,dc=test" & vbLf & "changetype: modify" & vbLf & "delete: description" & vbLf)
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Attribute_window_shows_the_entry_as_list_and_text()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "people")
                     SelectRow(w, "uid=alice")
                     ' Focus goes back to the list, as a click on the row would leave it, before
                     ' the attributes command runs on the selected row.
                     w.lst.Focus()
                     w.mnu_con_attributes.PerformClick()
                     Dim aw As Global.LEX.lexatt = WaitAttWindow("uid=alice,ou=people,dc=lex,dc=test")
                     Assert.Equal("Alice Adams", AttValue(aw.attLi, "cn"))
                     aw.btn_hex.PerformClick()
                     Assert.StartsWith("ff d8 ff", AttValue(aw.attLi, "jpegPhoto").ToLower())
                     ' The text label swaps the views: txtatt gets a parent and attLi loses its
                     ' own, so only one of the two is on the window.
                     Raise(aw, "lbl_text_Click")
                     Assert.True(aw.txtatt.Parent IsNot Nothing AndAlso aw.attLi.Parent Is Nothing)
                     Assert.Contains("Alice Adams", aw.txtatt.Text)
                     ' With only values shown, the value text must still be in the text view.
                     aw.btn_only_values.PerformClick()
                     Assert.Contains("Alice Adams", aw.txtatt.Text)
                     aw.btn_close.PerformClick()
                     ' Either outcome passes: the close button may dispose the window or only hide
                     ' it.
                     Assert.True(aw.IsDisposed OrElse Not aw.Visible)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub RootDSE_opens_in_an_attribute_window()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     w.mnu_con_rootdse.PerformClick()
                     Dim aw As Global.LEX.lexatt = WaitAttWindow("")
                     ' AttValue reads the first namingContexts row, which must equal Base.
                     Assert.Equal(Base, AttValue(aw.attLi, "namingContexts"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Copy_puts_the_attribute_name_and_value_on_the_clipboard()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "people")
                     SelectRow(w, "cn=Jürgen Größe")
                     ' The sn row is the source of both copy commands. The name is copied first
                     ' and then the value, each one replacing the clipboard text.
                     w.att.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "sn").Selected = True
                     w.mnu_edit_copy_attname.PerformClick()
                     Assert.Equal("sn", Clipboard.GetText())
                     w.mnu_edit_copy_attvalue.PerformClick()
                     Assert.Equal("Größe", Clipboard.GetText())
                     ' After the value copy, G_clipboardAttName still holds sn, the attribute the
                     ' copied value came from.
                     Assert.Equal("sn", Global.LEX.lexv.G_clipboardAttName)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub One_value_switches_to_hex_and_multivalues_to_one_line()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "people")
                     SelectRow(w, "uid=alice")
                     Dim photo As ListViewItem = w.att.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "jpegPhoto")
                     photo.Selected = True
                     ' ctx_att_hex acts on the selected row, so the photo row's own SubItems are
                     ' read afterwards.
                     w.ctx_att_hex.PerformClick()
                     Assert.StartsWith("ff d8 ff", photo.SubItems(1).Text.ToLower())

                     SelectNode(w, "groups")
                     SelectRow(w, "cn=admins")
                     ' A multi-valued attribute shows as one summary row with its value count,
                     ' here two members as (002). The multi menu item lists each value on its own
                     ' row under the same name, and a second click folds them back into one row.
                     Assert.Equal("_______ [ARRAY] _______ (002)", AttValue(w.att, "member"))
                     w.mnu_view_att_multi.PerformClick()
                     Dim members = w.att.Items.Cast(Of ListViewItem)().Where(Function(i) i.Text = "member").Select(Function(i) i.SubItems(1).Text).ToList()
                     Assert.Contains("uid=alice,ou=people,dc=lex,dc=test", members)
                     Assert.Contains("uid=bob,ou=people,dc=lex,dc=test", members)
                     w.mnu_view_att_multi.PerformClick()
                     Assert.Single(w.att.Items.Cast(Of ListViewItem)(), Function(i) i.Text = "member")
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Filled_shows_only_attributes_with_values()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "people")
                     SelectRow(w, "cn=Jürgen Größe")
                     ' Both flags are on at the start. With filled on, mail has no row, so
                     ' AttValue gives Nothing; with filled off, it has an empty row, so AttValue
                     ' gives "". sn's value shows either way.
                     Assert.True(w.attUseSchema AndAlso w.outFilled)
                     Assert.Null(AttValue(w.att, "mail"))          ' a may-attribute of inetOrgPerson without a value
                     w.mnu_view_att_filled.PerformClick()
                     ' Toggling filled redraws the attribute pane, so the test waits until the
                     ' pane shows the same entry again and has settled.
                     WaitAtt(w, "cn=Jürgen Größe,ou=people,dc=lex,dc=test")
                     Assert.Equal("", AttValue(w.att, "mail"))
                     Assert.Equal("Größe", AttValue(w.att, "sn"))
                     w.mnu_view_att_filled.PerformClick()
                     WaitAtt(w, "cn=Jürgen Größe,ou=people,dc=lex,dc=test")
                     Assert.Null(AttValue(w.att, "mail"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Attribute_filter_buttons_open_the_options_on_the_filter_tab()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "people")
                     SelectRow(w, "uid=alice")
                     w.btn_att_filter_r.PerformClick()
                     ' Single fails unless exactly one options dialog is open, and that dialog
                     ' must have the tab given by C_optionsTab_attrfilter selected.
                     Dim opt As Global.LEX.dlg_options = Application.OpenForms.OfType(Of Global.LEX.dlg_options)().Single()
                     Assert.Equal(CInt(Global.LEX.lexc.C_optionsTab_attrfilter), opt.tbc.SelectedIndex)
                     opt.Close()
                     ' With the mail row selected, the filter-display command opens the options
                     ' with mail already in the temporary filter list and the filter mode set to
                     ' 2.
                     w.att.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "mail").Selected = True
                     w.mnu_view_attfilterdisplay.PerformClick()
                     opt = Application.OpenForms.OfType(Of Global.LEX.dlg_options)().Single()
                     Assert.True(opt.temp_attrFilterList.ContainsKey("mail"))
                     Assert.Equal(2, opt.temp_attrFilterMode)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Jump_goes_to_the_entry_a_dn_value_names()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "groups")
                     SelectRow(w, "cn=sales")
                     ' The member value of cn=sales is a DN. Jump follows the first member row to
                     ' that entry: its container is selected in the tree and the entry is shown in
                     ' the attribute pane.
                     w.att.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "member").Selected = True
                     w.mnu_view_jump.PerformClick()
                     WaitFor(Function() CStr(w.trv.SelectedNode.Tag) = "ou=sales,ou=people,dc=lex,dc=test")
                     WaitAtt(w, "uid=carol,ou=sales,ou=people,dc=lex,dc=test")
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Attribute_column_click_sorts_by_value()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     SelectNode(w, "people")
                     SelectRow(w, "uid=alice")
                     ' Column 1 holds the values. Empty values are left out before comparing, and
                     ' the rest must be in current-culture, case-insensitive order.
                     Raise(w, "att_ColumnClick", New ColumnClickEventArgs(1))
                     Dim values = w.att.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).Where(Function(v) v <> "").ToList()
                     Assert.Equal(values.OrderBy(Function(v) v, StringComparer.CurrentCultureIgnoreCase), values)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- navigation and connection ------------------------------------------------------------

    <Fact>
    Public Sub Back_and_forward_walk_the_history()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     ' Two selections make a history of two entries. Forward is hidden at the
                     ' newest point, shown after going back, and hidden again after going forward.
                     SelectNode(w, "people")
                     SelectNode(w, "groups")
                     Assert.False(w.btn_fwd.Visible)
                     w.btn_back.PerformClick()
                     WaitFor(Function() CStr(w.trv.SelectedNode.Tag) = "ou=people,dc=lex,dc=test")
                     Assert.True(w.btn_fwd.Visible)
                     w.btn_fwd.PerformClick()
                     WaitFor(Function() CStr(w.trv.SelectedNode.Tag) = "ou=groups,dc=lex,dc=test")
                     Assert.False(w.btn_fwd.Visible)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Address_bar_goes_to_a_typed_dn()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     ' A typed entry DN selects the entry's container in the tree and shows the
                     ' entry's attributes.
                     w.cmb_adr.Text = "cn=entry06,ou=many,dc=lex,dc=test"
                     Raise(w, "cmb_adr_KeyPress", New KeyEventArgs(Keys.Enter))
                     WaitFor(Function() CStr(w.trv.SelectedNode.Tag) = "ou=many,dc=lex,dc=test")
                     WaitAtt(w, "cn=entry06,ou=many,dc=lex,dc=test")
                     ' A DN outside the server's base must lead to exactly one dialog, starting
                     ' with "Object Read Error: ".
                     Dim seen = WithDialogs(Sub()
                                                w.cmb_adr.Text = "cn=x,dc=other,dc=test"
                                                w.btn_goto.PerformClick()
                                            End Sub, AddressOf CloseDialog)
                     Assert.Single(seen)
                     Assert.StartsWith("Object Read Error: ", seen(0))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Connection_info_shows_server_user_and_base()
        OnUi(Sub()
                 ' auth basic is the setting that the dialog must report as "Basic".
                 Dim w = OpenAdmin("auth", "basic")
                 Try
                     w.mnu_con_info.PerformClick()
                     Dim info As Global.LEX.dlg_info = Application.OpenForms.OfType(Of Global.LEX.dlg_info)().Single()
                     Assert.Equal("127.0.0.1", info.txt_server.Text)
                     ' The port box shows the part of LdapServer after the colon, so "host:1234"
                     ' would give "1234".
                     Assert.Equal(LdapServer.Split(":"c)(1), info.txt_port.Text)
                     Assert.Equal(Admin, info.txt_user.Text)
                     Assert.Equal(Base, info.txt_base.Text)
                     Assert.Equal("Basic", info.txt_authtype.Text)
                     Assert.Equal("This LEX is connected to OpenLDAP server", info.lbl_server_info.Text)
                     ' The main window stays disabled while the info dialog is open, and closing
                     ' the dialog enables it again.
                     Assert.False(w.Enabled)
                     info.Close()
                     Assert.True(w.Enabled)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Status_bar_ssl_icon_shows_the_certificate()
        ' GetTempFileName creates the file, so it is deleted at once; if it exists later, the
        ' viewer wrote it. LEX_CERT_LOG is set in this process's environment, which child
        ' processes inherit.
        Dim certLog As String = IO.Path.GetTempFileName()
        IO.File.Delete(certLog)
        Environment.SetEnvironmentVariable("LEX_CERT_LOG", certLog)
        OnUi(Sub()
                 Try
                     Dim w As Global.LEX.lex = Nothing
                     ' cei is given, so the connection goes through without a certificate prompt,
                     ' yet the SSL icon still records the failed check as SSLFail.
                     WithDialogs(Sub() w = OpenLex("s", LdapsServer, "ssl", "", "cei", "", "b", Base, "u", Admin, "p", AdminPass), AddressOf CloseDialog)
                     WaitFor(Function() w.lst.VirtualListSize > 0)
                     Assert.True(w.pic_ssl.Visible)
                     Assert.Equal("SSLFail", CStr(w.pic_ssl.Tag))
                     ' The length of G_filesToRemove is taken before the click, so the .cer file
                     ' that Show Cert adds is the entry at that index.
                     Dim files As Integer = Global.LEX.lexv.G_filesToRemove.Count
                     Dim seen = WithDialogs(Sub() Raise(w, "pic_ssl_Click"),
                                            Sub(f)
                                                If TypeOf f Is Global.LEX.dlg_msgbox_cert Then
                                                    ' posted, so the dialog that Show Cert opens is answered too
                                                    f.BeginInvoke(New MethodInvoker(Sub()
                                                                                        CType(f, Global.LEX.dlg_msgbox_cert).btn_showcert.PerformClick()
                                                                                        CType(f, Global.LEX.dlg_msgbox_cert).btn_cancel.PerformClick()
                                                                                    End Sub))
                                                Else
                                                    CloseDialog(f)
                                                End If
                                            End Sub)
                     ' Exactly one dialog is counted, and its text names the untrusted root.
                     Assert.Equal(1, seen.Count)
                     Assert.Contains("Untrusted Root", seen(0))
                     ' Show Cert writes the server's certificate to a temporary .cer file and opens it
                     ' with the viewer registered for .cer (stubs/browser/certview, which logs it).
                     Dim cer As String = CStr(Global.LEX.lexv.G_filesToRemove(files))
                     ' The temporary file must hold exactly the raw DER bytes of the certificate
                     ' kept in ldapCert.
                     Assert.Equal(w.ldapCert.GetRawCertData(), IO.File.ReadAllBytes(cer))
                     ' The viewer runs as a separate process, so the log is polled until it has
                     ' the subject line. The file line must then name the same .cer path, followed
                     ' by a line feed.
                     WaitFor(Function() IO.File.Exists(certLog) AndAlso IO.File.ReadAllText(certLog).Contains("subject=CN = 127.0.0.1"))
                     Assert.Contains("file=" & cer & vbLf, IO.File.ReadAllText(certLog))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Disconnect_empties_the_window_and_exit_closes_it()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     w.mnu_con_disconnect.PerformClick()
                     Assert.True(w.disconnected)
                     Assert.Equal(0, w.trv.Nodes.Count)
                     Assert.Equal(0, w.lst.VirtualListSize)
                     Assert.Equal("LEX - The LDAP Explorer", w.Text)
                     ' silentClose is set before the exit command, which is raised outside
                     ' WithDialogs. Afterwards the window must be disposed and G_lexNum back at 0.
                     w.silentClose = True
                     Raise(w, "mnu_con_exit_Click")
                     Assert.True(w.IsDisposed)
                     Assert.Equal(0, Global.LEX.lexv.G_lexNum)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- command line -------------------------------------------------------------------------

    <Fact>
    Public Sub Command_line_parameters_are_checked_before_the_window_opens()
        OnUi(Sub()
                 ' InitOnce runs before lexstart is built. Only the parameter check is called, and
                 ' Using disposes the form without it ever being shown.
                 InitOnce()
                 Using start As New Global.LEX.lexstart()
                     ' The cases are: a full /s /b /u /p set with auth BASIC in capitals, page 10,
                     ' ssl and cei passes; /a alone passes; a missing /b, none of /a /c /u, /a
                     ' with /u, a non-numeric page, an unknown auth type, and anonymous auth with
                     ' /u each return their message; /prof with /ro and /force passes, and /prof
                     ' with /s does not.
                     Assert.Equal("ok", CheckCli(start, "s", "h", "b", Base, "u", Admin, "p", "x", "auth", "BASIC", "page", "10", "ssl", "", "cei", ""))
                     Assert.Equal("ok", CheckCli(start, "s", "h", "b", Base, "a", ""))
                     Assert.Equal("The parameters /s and /b are mandatory", CheckCli(start, "s", "h", "a", ""))
                     Assert.Equal("You have to use one of /a, /c or /u", CheckCli(start, "s", "h", "b", Base))
                     Assert.Equal("Anonymous bind (/a) is not supported together with /u and /p", CheckCli(start, "s", "h", "b", Base, "a", "", "u", Admin))
                     Assert.Equal("Pagesize parameter /page has to be an numeric value", CheckCli(start, "s", "h", "b", Base, "a", "", "page", "ten"))
                     Assert.Equal("Given auth type ""kerberos5"" is not supported", CheckCli(start, "s", "h", "b", Base, "u", Admin, "auth", "kerberos5"))
                     Assert.Equal("Auth type ""Anonymous"" is not supported together with /u and /p", CheckCli(start, "s", "h", "b", Base, "u", Admin, "auth", "anonymous"))
                     Assert.Equal("ok", CheckCli(start, "prof", "p1", "ro", "", "force", ""))
                     Assert.Equal("Parameter /s cannot be used together with /prof", CheckCli(start, "prof", "p1", "s", "h"))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub Anonymous_bind_browses_without_the_protected_values()
        OnUi(Sub()
                 ' /a binds anonymously. ldapUser stays empty and the entry's cn is still
                 ' readable, while userPassword gives Nothing, meaning no row at all.
                 Dim w = OpenLex("s", LdapServer, "b", Base, "a", "")
                 Try
                     WaitFor(Function() w.lst.VirtualListSize > 0)
                     Assert.Equal("", w.ldapConInfo.ldapUser)
                     SelectNode(w, "people")
                     SelectRow(w, "cn=Jürgen Größe")
                     Assert.Equal("Jürgen Größe", AttValue(w.att, "cn"))
                     Assert.Null(AttValue(w.att, "userPassword"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Include_and_exclude_lists_filter_the_attributes_and_col_sets_the_columns()
        OnUi(Sub()
                 ' ia limits the attributes read to cn and sn, and col makes both of them list
                 ' columns.
                 Dim w = OpenAdmin("ia", "cn,sn", "col", "cn,sn")
                 Try
                     SelectNode(w, "many")
                     Dim row As String = PlainRow(w)
                     Assert.Equal("Entry " & row.Substring(8, 2), CellOf(w, row, "sn"))
                     ' The cn column holds the RDN value: Substring(3) drops "cn=", so cn=entry17
                     ' gives entry17.
                     Assert.Equal(row.Substring(3), CellOf(w, row, "cn"))
                     SelectRow(w, row)
                     ' Distinct merges rows of the same name and OrderBy fixes the order, so the
                     ' pane must show cn and sn and no other attribute.
                     Assert.Equal({"cn", "sn"}, w.att.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).Distinct().OrderBy(Function(n) n).ToArray())
                     CloseAll()
                     ' Fresh makes the second run start from the same trial counter as the first.
                     Fresh()

                     ' With xa also given, objectClass is shown even though ia names only cn,
                     ' while both xa attributes are absent.
                     w = OpenAdmin("xa", "sn,createTimestamp", "ia", "cn")
                     SelectNode(w, "many")
                     SelectRow(w, PlainRow(w))
                     Assert.NotNull(AttValue(w.att, "cn"))
                     Assert.NotNull(AttValue(w.att, "objectClass"))
                     Assert.Null(AttValue(w.att, "sn"))
                     Assert.Null(AttValue(w.att, "createTimestamp"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Read_only_and_force_lock_the_window_down()
        OnUi(Sub()
                 Dim w As Global.LEX.lex = Nothing
                 Try
                     ' Any dialog shown while the window opens is answered by CloseDialog.
                     ' G_readonlyLEX is process-wide, which is why Finally sets it back to False.
                     WithDialogs(Sub() w = OpenAdmin("ro", ""), AddressOf CloseDialog)
                     Assert.True(Global.LEX.lexv.G_readonlyLEX)
                     WaitFor(Function() w.lbl_ro_status.Text = "ReadOnly Mode")
                     Assert.False(w.btn_lst_create.Enabled)
                     Assert.False(w.btn_att_addatt_r.Enabled)
                     ' Without force, double-clicking the read-only label opens the options
                     ' dialog; with force, the same double-click opens nothing.
                     Raise(w, "lbl_ro_status_DoubleClick")
                     Assert.Single(Application.OpenForms.OfType(Of Global.LEX.dlg_options)())
                     CloseAll()
                     Fresh()

                     WithDialogs(Sub() w = OpenAdmin("ro", "", "force", ""), AddressOf CloseDialog)
                     Assert.True(w.cliForce AndAlso w.cliRO)
                     Raise(w, "lbl_ro_status_DoubleClick")
                     Assert.Empty(Application.OpenForms.OfType(Of Global.LEX.dlg_options)())
                     ' The connection menu's opening event is raised so that the state of its
                     ' items can be checked as it is when the menu opens.
                     Raise(w, "mnu_con_DropDownOpening")
                     Assert.False(w.mnu_con_connect.Enabled)
                     Assert.False(w.mnu_con_new.Enabled)
                     ' Under force, the connect handler answers with a single message instead of
                     ' opening the connect dialog.
                     Dim seen = WithDialogs(Sub() Raise(w, "mnu_con_connect_Click"), AddressOf CloseDialog)
                     Assert.Single(seen)
                     Assert.StartsWith("LEX Connections: New connections are administratively forbidden", seen(0))
                     CloseAll()
                     Fresh()

                     ' With force and a wrong password, the window is disposed after one dialog,
                     ' and no connect dialog is left open for another try.
                     seen = WithDialogs(Sub() w = OpenLex("s", LdapServer, "b", Base, "u", Admin, "p", "wrong", "force", ""), AddressOf CloseDialog)
                     Assert.Single(seen)
                     Assert.True(w.IsDisposed)
                     Assert.Empty(Application.OpenForms.OfType(Of Global.LEX.dlg_connect)())
                 Finally
                     ' Resets the process-wide read-only flag so that later tests in the same
                     ' process do not start read-only.
                     Global.LEX.lexv.G_readonlyLEX = False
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
                                                ' OpenLex returns a window that is still
                                                ' disconnected, and the one dialog carries the bind
                                                ' error text.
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
                     Dim seen = WithDialogs(Sub()
                                                InitOnce()
                                                ' The window is built straight from a command-line
                                                ' table that names port 1 on the local host, where
                                                ' nothing is expected to listen.
                                                Dim w As New Global.LEX.lex(Nothing, False, False, Nothing, New Hashtable From {{"s", "127.0.0.1:1"}, {"b", Base}, {"u", Admin}, {"p", AdminPass}})
                                                Global.LEX.lexv.G_connectTimeout = 1     ' the connect timeout option, 5 s by default
                                                ' disconnected is set and the window shown before
                                                ' connect() is called by hand, so the attempt runs
                                                ' on a visible window with the shortened timeout.
                                                w.disconnected = True
                                                w.Show()
                                                w.connect()
                                            End Sub, AddressOf CloseDialog)
                     Assert.Single(seen)
                     Assert.Contains("LDAP Server  [127.0.0.1]  is not responding on TCP port <1> .", seen(0))
                 Finally
                     ' The global timeout is set back to 5, so later connects in the process wait
                     ' as usual.
                     Global.LEX.lexv.G_connectTimeout = 5
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Ssl_with_the_self_signed_certificate_asks_and_cei_connects_without_asking()
        OnUi(Sub()
                 Try
                     Dim w As Global.LEX.lex = Nothing
                     ' Without cei, the self-signed certificate brings up the certificate dialog,
                     ' the only dialog allowed here. Ignore lets the connection go on, and
                     ' ldapCert keeps the certificate.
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
                     Fresh()
                     ' With cei, no dialog appears at all, and the connection info records that
                     ' server certificate errors are ignored.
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
