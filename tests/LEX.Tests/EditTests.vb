Imports System.IO

' Editing attributes, creating, deleting, moving and renaming objects and the Tools converters,
' run through the main window's menus and the dialogs they open, against the OpenLDAP test server. Each test works on entries of its own
' below ou=groups, made before and removed after it.
Public Class EditTests
    Implements IDisposable

    ''' <summary>
    ''' Every test entry sits below this container, which SelectRows lists with SelectNode(w,
    ''' "groups"). Move targets are built from it with Replace, so it must stay the exact DN suffix
    ''' Entry appends.
    ''' </summary>
    Private Const Groups As String = "ou=groups," & Base
    ''' <summary>
    ''' DNs that Dispose deletes, in list order. Entry inserts at the front, so later entries,
    ''' children included, go before their parents. Tests that expect the application to create an
    ''' entry append its DN with Add.
    ''' </summary>
    Private ReadOnly made As New List(Of String)
    ''' <summary>
    ''' Stays empty until a window is opened through Open or the read-only test. While it is empty,
    ''' Dispose deletes no file.
    ''' </summary>
    Private cacheFile As String = ""

    ''' <summary>
    ''' xUnit creates a new instance for each test and calls Dispose after it, so only that test's
    ''' entries and cache file are removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each dn As String In made
            ' With -r a whole subtree goes at once. An entry that no longer exists, because it was
            ' moved, renamed or deleted by the test, or removed with its parent, only makes the
            ' tool print an error. Ldap discards that output, and -c keeps the tool going.
            Ldap("ldapdelete", "-r """ & dn & """", "")
        Next
        ' Containers made here must not stay in the tree cache that later windows read.
        If cacheFile <> "" AndAlso File.Exists(cacheFile) Then File.Delete(cacheFile)
    End Sub

    ' --- shared steps of these tests -----------------------------------------------------------

    Private Shared Sub Ldap(ByVal tool As String, ByVal args As String, ByVal input As String)
        ' Each call binds as the admin with a simple bind (-x) and continues after errors (-c).
        ' The caller appends its own arguments. The exit code and output are never checked; tests
        ' judge the outcome through LdapSearch instead.
        Dim psi As New ProcessStartInfo(tool, "-x -c -H ldap://" & LdapServer & " -D " & Admin & " -w " & AdminPass & " " & args)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        ' The process is disposed after it exits, so no handle outlives the call even when the
        ' tool fails.
        Using p As Process = Process.Start(psi)
            ' The LDIF is written on standard input and the stream is closed, so ldapadd sees end
            ' of input and finishes. Without the Close, ldapadd would wait for more input and
            ' WaitForExit would never return.
            p.StandardInput.Write(input)
            p.StandardInput.Close()
            ' Both output streams are read to the end and thrown away, so the tool does not stall
            ' on a full pipe before exiting.
            p.StandardOutput.ReadToEnd()
            p.StandardError.ReadToEnd()
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>Adds an entry below parent (LDIF lines after the dn) and removes it after the test.</summary>
    Private Function Entry(ByVal rdn As String, ByVal parent As String, ByVal ParamArray lines() As String) As String
        ' For example, rdn "cn=a" and parent Groups give "cn=a,ou=groups," & Base.
        Dim dn As String = rdn & "," & parent
        ' Any entry left under this DN is removed first, together with its subtree, so ldapadd
        ' starts from an empty place and the test sees only the lines given here.
        Ldap("ldapdelete", "-r """ & dn & """", "")
        ' The LDIF record is the dn line followed by the given lines, each ended by a line feed.
        Ldap("ldapadd", "", "dn: " & dn & vbLf & String.Join(vbLf, lines) & vbLf)
        ' Inserting at the front makes Dispose delete in reverse order of creation. In
        ' Deleted_container_goes_with_its_whole_subtree the list starts leaf4, keep2, leaf3,
        ' keep1, leaf2, leaf1, inner, top, so children go before their parents.
        made.Insert(0, dn)
        Return dn
    End Function

    ''' <summary>An inetOrgPerson below ou=groups with the given extra LDIF lines.</summary>
    Private Function Person(ByVal name As String, ByVal ParamArray lines() As String) As String
        ' inetOrgPerson needs cn and sn, so both are set from name. The caller's lines come after
        ' them, and repeated attribute lines become several values.
        Return Entry("cn=" & name, Groups, {"objectClass: inetOrgPerson", "cn: " & name, "sn: " & name}.Concat(lines).ToArray())
    End Function

    ''' <summary>Values of attr of dn as ldapsearch prints them ("attr: value"), sorted.</summary>
    Private Shared Function Values(ByVal dn As String, ByVal attr As String) As List(Of String)
        ' ldapsearch output is split into lines, and those starting with "attr:" are kept,
        ' ignoring case. The default string comparer sorts them culture-aware, so "description:
        ' other" comes before "description: Team" even though an ordinal sort would reverse them.
        ' Assertions must list values in that order.
        Return LdapSearch(dn, "(objectClass=*)", attr).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries) _
            .Where(Function(l) l.StartsWith(attr & ":", StringComparison.OrdinalIgnoreCase)).OrderBy(Function(l) l).ToList()
    End Function

    ''' <summary>
    ''' Checks only that the search printed a dn line. The attribute list "1.1" asks the server for
    ''' no attributes at all.
    ''' </summary>
    Private Shared Function Exists(ByVal dn As String) As Boolean
        ' A missing entry gives output without "dn:", so this returns False rather than throwing.
        Return LdapSearch(dn, "(objectClass=*)", "1.1").Contains("dn:")
    End Function

    ''' <summary>
    ''' Opens the main window as admin through OpenAdmin and keeps its cache file, so Dispose can
    ''' delete the containers the test cached. A second call in one test would overwrite the
    ''' remembered path.
    ''' </summary>
    Private Function Open() As Global.LEX.lex
        Dim w = OpenAdmin()
        cacheFile = w.cacheFile
        Return w
    End Function

    ''' <summary>Selects the tree node reached by the node texts below the root, as a click does, and waits for the list.</summary>
    Private Shared Function SelectNode(ByVal w As Global.LEX.lex, ByVal ParamArray path() As String) As TreeNode
        ' The walk starts at the first root node, so an empty path selects the root itself.
        Dim node As TreeNode = w.trv.Nodes(0)
        For Each name As String In path
            ' Child nodes can appear some time after their parent is reached. The current node is
            ' fixed in parent so the wait and the pick that follows look at the same children.
            Dim parent As TreeNode = node
            WaitFor(Function() parent.Nodes.Cast(Of TreeNode)().Any(Function(n) n.Text = name))
            node = parent.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = name)
        Next
        ' The tree is focused before the selection changes, so the list is filled as after a click
        ' in the tree.
        w.trv.Focus()
        w.trv.SelectedNode = node
        ' For example, selecting groups gives below = ",ou=groups," & Base. Rows still left from
        ' the previous container do not end with it, so the wait below holds until the list has
        ' really been replaced.
        Dim below As String = "," & CStr(node.Tag)
        ' Three conditions together mean the list is finished: the header shows an object count,
        ' the second status label is hidden, and every cached row is a TRIAL placeholder or lies
        ' below the node.
        WaitFor(Function() w.lbl_lst.Text.StartsWith("Objects (") AndAlso Not w.lbl_status2.Visible AndAlso
                    w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().All(Function(c) CStr(c.sortItem.Tag) = "TRIAL" OrElse CStr(c.sortItem.Tag).EndsWith(below, StringComparison.OrdinalIgnoreCase)))
        Return node
    End Function

    ''' <summary>List index of dn, or -1 (also while the trial limitation hides it).</summary>
    Private Shared Function RowOf(ByVal w As Global.LEX.lex, ByVal dn As String) As Integer
        ' The DN is compared to each row's Tag ignoring case, because the server may return DNs in
        ' a different case than the test wrote them.
        Return w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().ToList().FindIndex(Function(c) String.Equals(CStr(c.sortItem.Tag), dn, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' Lists the ou=groups container (again, while the trial limitation hides one of dns) and
    ''' selects the rows of dns in the focused list, as clicks do.
    ''' </summary>
    Private Shared Sub SelectRows(ByVal w As Global.LEX.lex, ByVal ParamArray dns() As String)
        ' The trial limitation marks every fourth row it lists; other containers listed in between
        ' shift the marks.
        Dim between()() As String = {New String() {"many"}, New String() {"people"}, New String() {}}
        ' At most 21 rounds are made. If a DN is still hidden after that, RowOf returns -1 and
        ' Items(-1) below throws, which fails the test.
        For tries As Integer = 0 To 20
            ' The round index chooses, in turn, ou=many, ou=people or the root (empty path),
            ' before ou=groups is listed again.
            SelectNode(w, between(tries Mod 3))
            SelectNode(w, "groups")
            ' The loop stops as soon as every requested DN has a visible row. Often that happens
            ' in the first round.
            If dns.All(Function(dn) RowOf(w, dn) >= 0) Then Exit For
        Next
        ' The list gets the focus so that the Edit menu commands that follow act on the selected
        ' objects.
        w.lst.Focus()
        ' Any earlier selection is cleared so that exactly the rows of dns end up selected.
        w.lst.SelectedIndices.Clear()
        For Each dn As String In dns
            w.lst.Items(RowOf(w, dn)).Selected = True
        Next
        ' Only a single selected object fills the attribute pane, so the wait is done only then.
        ' With several rows the pane closes and there is nothing to wait for.
        If dns.Length = 1 Then WaitAtt(w, dns(0))
    End Sub

    ''' <summary>Waits until the attribute pane shows dn.</summary>
    Private Shared Sub WaitAtt(ByVal w As Global.LEX.lex, ByVal dn As String)
        ' Checking only the DN is not enough, because the pane may still be loading the object's
        ' values. AttSettled must also hold.
        WaitFor(Function() String.Equals(w.attObj, dn, StringComparison.OrdinalIgnoreCase) AndAlso AttSettled(w))
    End Sub

    ''' <summary>Selects the first attribute row called name (and, if given, showing value) in the focused pane.</summary>
    Private Shared Function SelectAtt(ByVal w As Global.LEX.lex, ByVal name As String, Optional ByVal value As String = Nothing) As ListViewItem
        ' First throws when no such row exists, which fails the test at this point. The value is
        ' matched against the second column, so with one row per value the right value can be
        ' picked.
        Dim row = w.att.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = name AndAlso (value Is Nothing OrElse i.SubItems(1).Text = value))
        ' The pane is focused and its selection cleared first, so the command that follows edits
        ' exactly this row of this pane.
        w.att.Focus()
        w.att.SelectedItems.Clear()
        row.Selected = True
        row.Focused = True
        Return row
    End Function

    Private Shared Function OpenForm(Of T As Form)() As T
        ' Waits for a visible form of this type, because the menu action may open it after a
        ' delay. Forms that are open but hidden do not count.
        WaitFor(Function() Application.OpenForms.OfType(Of T)().Any(Function(f) f.Visible))
        Return Application.OpenForms.OfType(Of T)().First(Function(f) f.Visible)
    End Function

    ''' <summary>Answers LEX's message boxes with their left button (Yes), any other dialog by closing it.</summary>
    Private Shared Sub Yes(ByVal f As Form)
        ' Any other form type is simply closed, so a handler passed to WithDialogs can meet
        ' dialogs it was not written for.
        If TypeOf f Is Global.LEX.dlg_msgbox Then CType(f, Global.LEX.dlg_msgbox).btn_left.PerformClick() Else f.Close()
    End Sub

    ''' <summary>Answers LEX's message boxes with their right button (OK or No).</summary>
    Private Shared Sub Ok(ByVal f As Form)
        ' As in Yes, a form that is not a message box is closed rather than answered.
        If TypeOf f Is Global.LEX.dlg_msgbox Then CType(f, Global.LEX.dlg_msgbox).btn_right.PerformClick() Else f.Close()
    End Sub

    ' --- edit a value --------------------------------------------------------------------------

    <Fact>
    Public Sub Edited_mail_is_written_and_shown()
        ' Writes through the edit dialog and then checks both the server and the attribute pane.
        Dim dn = Person("edit-value", "mail: old@lex.test")
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, dn)
                     SelectAtt(w, "mail")
                     w.mnu_edit_edit.PerformClick()
                     Dim dlg = OpenForm(Of Global.LEX.dlg_editbox)()
                     ' The dialog opens with the value currently stored on the server.
                     Assert.Equal("old@lex.test", dlg.txt_value.Text)
                     dlg.txt_value.Text = "new@lex.test"
                     dlg.btn_ok.PerformClick()
                     ' The dialog disposes itself only when the write succeeded. When the server
                     ' refuses, it stays open, as the invalid-value test shows.
                     Assert.True(dlg.IsDisposed)
                     Assert.Equal({"mail: new@lex.test"}, Values(dn, "mail"))
                     ' The server already has the new value, but the pane reloads it some time
                     ' later, so the test waits until that reload has finished.
                     WaitFor(Function() Not w.attWorking AndAlso w.att.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text = "mail" AndAlso i.SubItems(1).Text = "new@lex.test"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' Sets a linking rule between seeAlso and displayName, then edits seeAlso from one target to
    ''' another. Expected: the new target gets this entry's DN in displayName and the old target
    ''' loses it.
    ''' </summary>
    <Fact>
    Public Sub Edited_linked_value_moves_the_link_from_the_old_to_the_new_target()
        ' The DN is built before the entry exists, because the old target's displayName must
        ' already point to it.
        Dim dn As String = "cn=edit-link," & Groups
        ' The old target already holds the link, as if it had been written through the rule.
        Dim oldTarget = Person("edit-link-old", "displayName: " & dn)
        Dim newTarget = Person("edit-link-new", "displayName: someone")   ' single-valued, so the link replaces it
        Person("edit-link", "seeAlso: " & oldTarget)
        ' The rule list is a shared global. It is saved here and restored in Finally, so tests
        ' that run later see no linking rule.
        Dim saved = Global.LEX.lexv.G_linkedAttribsOpenLDAP
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     ' as Options > Linked Attributes sets them
                     w.ldapLinkedAttrHandling = True
                     ' The rule names the attribute to edit, then the attribute that receives the
                     ' link, then a mode constant, separated by semicolons.
                     Global.LEX.lexv.G_linkedAttribsOpenLDAP = {"seeAlso;displayName;" & Global.LEX.lexv.C_linkedAttr_WriteThisAndBackLink_L}
                     SelectRows(w, dn)
                     SelectAtt(w, "seeAlso")
                     w.mnu_edit_edit.PerformClick()
                     Dim dlg = OpenForm(Of Global.LEX.dlg_editbox)()
                     dlg.txt_value.Text = newTarget
                     dlg.btn_ok.PerformClick()
                     Assert.True(dlg.IsDisposed)
                     Assert.Equal({"seeAlso: " & newTarget}, Values(dn, "seeAlso"))
                     ' The new target's displayName now names this entry, replacing "someone".
                     Assert.Equal({"displayName: " & dn}, Values(newTarget, "displayName"))
                     ' The link is taken away from the old target.
                     Assert.Empty(Values(oldTarget, "displayName"))

                     ' the same target with only its case changed keeps the link
                     WaitAtt(w, dn)
                     SelectAtt(w, "seeAlso")
                     w.mnu_edit_edit.PerformClick()
                     dlg = OpenForm(Of Global.LEX.dlg_editbox)()
                     ' Only the case of the DN changes. The link on the target must survive; it
                     ' must not be deleted and then left unwritten.
                     dlg.txt_value.Text = newTarget.ToUpper()
                     dlg.btn_ok.PerformClick()
                     Assert.True(dlg.IsDisposed)
                     Assert.Equal({"displayName: " & dn}, Values(newTarget, "displayName"))
                 Finally
                     Global.LEX.lexv.G_linkedAttribsOpenLDAP = saved
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' With two description values, changing "team" to "Team" must replace that value and leave the
    ''' other value untouched.
    ''' </summary>
    <Fact>
    Public Sub Value_edited_only_in_case_stays_beside_the_other_values()
        Dim dn = Person("edit-case", "description: team", "description: other")
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, dn)
                     SelectAtt(w, "description")
                     w.ctx_att_multi.PerformClick()           ' one row per value
                     ' With one row per value, this row is the one that shows "team".
                     SelectAtt(w, "description", "team")
                     w.mnu_edit_edit.PerformClick()
                     Dim dlg = OpenForm(Of Global.LEX.dlg_editbox)()
                     dlg.txt_value.Text = "Team"
                     dlg.btn_ok.PerformClick()
                     Assert.True(dlg.IsDisposed)
                     ' The sort in Values puts "other" before "Team". "team" itself is gone, so
                     ' the value was replaced and not just added.
                     Assert.Equal({"description: other", "description: Team"}, Values(dn, "description"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- quick edit ----------------------------------------------------------------------------

    <Fact>
    Public Sub Quick_edit_in_the_list_writes_the_typed_value()
        ' The inline editor opens over the list with the current value and writes when it closes
        ' with Enter.
        Dim dn = Person("edit-quick", "givenName: Old")
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, dn)
                     SelectAtt(w, "givenName")
                     w.mnu_edit_quick.PerformClick()
                     ' Quick edit uses the text box on the main window, not a dialog.
                     Assert.True(w.txt_edit.Visible)
                     Assert.Equal("Old", w.txt_edit.Text)
                     w.txt_edit.Text = "New"
                     Global.LEX.mod_edit.close_inplace_edit(w, True)     ' Enter in the box
                     Assert.False(w.txt_edit.Visible)
                     ' The value is already on the server when close_inplace_edit returns.
                     Assert.Equal({"givenName: New"}, Values(dn, "givenName"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- add an attribute -----------------------------------------------------------------------

    <Fact>
    Public Sub Added_attribute_gets_one_value_per_line()
        ' A person with only cn and sn gets a new attribute whose values are typed on two lines.
        Dim dn = Person("edit-addatt")
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, dn)
                     ' Some attribute row must be selected. Which one does not matter, because the
                     ' new attribute is picked in the dialog.
                     SelectAtt(w, "sn")
                     w.mnu_edit_addattribute.PerformClick()
                     Dim dlg = OpenForm(Of Global.LEX.dlg_editbox)()
                     ' The combo box offers the attribute names allowed for the object, and
                     ' telephoneNumber is one of them.
                     Assert.True(dlg.cmb_att.Items.Contains("telephoneNumber"))
                     dlg.cmb_att.Text = "telephoneNumber"
                     ' A CRLF between the lines splits them into two values of the same attribute.
                     dlg.txt_value.Text = "+49 30 111" & vbCrLf & "+49 30 222"
                     dlg.btn_ok.PerformClick()
                     Assert.True(dlg.IsDisposed)
                     Assert.Equal({"telephoneNumber: +49 30 111", "telephoneNumber: +49 30 222"}, Values(dn, "telephoneNumber"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- add a value; for objectClass an auxiliary class ------------------------------------------

    <Fact>
    Public Sub Added_value_joins_the_others_and_an_added_class_brings_its_must_attribute()
        ' For an ordinary attribute, adding a value opens an empty inline box. For objectClass it
        ' opens the attributes dialog, where a chosen auxiliary class lists its required
        ' attributes to fill in.
        Dim dn = Person("edit-addval", "mail: one@lex.test")
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, dn)
                     SelectAtt(w, "mail")
                     w.mnu_edit_addmember.PerformClick()
                     Assert.True(w.txt_edit.Visible)
                     ' The box starts empty because a new value is added; the existing value is
                     ' not edited.
                     Assert.Equal("", w.txt_edit.Text)
                     w.txt_edit.Text = "two@lex.test"
                     Global.LEX.mod_edit.close_inplace_edit(w, True)
                     ' The old value is kept and the new one is added next to it.
                     Assert.Equal({"mail: one@lex.test", "mail: two@lex.test"}, Values(dn, "mail"))

                     ' The pane reloads after the write, so the test waits for it before choosing
                     ' objectClass.
                     WaitAtt(w, dn)
                     SelectAtt(w, "objectClass")
                     w.mnu_edit_addmember.PerformClick()
                     Dim dlg = OpenForm(Of Global.LEX.dlg_attributes)()
                     dlg.cmb_class.Text = "uidObject"
                     ' The uid row shows up only after the class has been chosen, so the test
                     ' waits for it.
                     WaitFor(Function() dlg.att.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text = "uid"))
                     dlg.att.SelectedItems.Clear()
                     dlg.att.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "uid").Selected = True
                     dlg.ctx_att_edit.PerformClick()
                     Dim edit = OpenForm(Of Global.LEX.dlg_editbox)()
                     edit.txt_value.Text = "edituid"
                     ' OK in the value editor only puts the value into the dialog. The dialog's
                     ' own OK writes the class and uid together.
                     edit.btn_ok.PerformClick()
                     dlg.btn_ok.PerformClick()
                     ' Contains is used because the entry keeps its other classes as well.
                     Assert.Contains("objectClass: uidObject", Values(dn, "objectClass"))
                     Assert.Equal({"uid: edituid"}, Values(dn, "uid"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- remove attributes or values --------------------------------------------------------------

    <Fact>
    Public Sub Removed_value_and_removed_attribute_are_gone_after_the_warning()
        ' Two attributes are removed with one command and one warning. One of them has two values,
        ' and mail must stay.
        Dim dn = Person("edit-remove", "description: gone", "telephoneNumber: 1", "telephoneNumber: 2", "mail: stays@lex.test")
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, dn)
                     SelectAtt(w, "description")
                     ' SelectAtt cleared the selection. This line adds telephoneNumber to it, so
                     ' two rows are selected.
                     w.att.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "telephoneNumber").Selected = True
                     ' Each dialog is answered with Yes; seen holds one text per dialog.
                     Dim seen = WithDialogs(Sub() w.mnu_edit_removeatt.PerformClick(), AddressOf Yes)
                     ' A single warning covers both attributes.
                     Assert.Single(seen)
                     Assert.Contains("LEX cannot undo this step", seen(0))
                     Assert.Empty(Values(dn, "description"))
                     ' Both telephone numbers are gone, so the whole attribute was removed, not
                     ' just one value.
                     Assert.Empty(Values(dn, "telephoneNumber"))
                     Assert.Equal({"mail: stays@lex.test"}, Values(dn, "mail"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- set an empty value -----------------------------------------------------------------------

    <Fact>
    Public Sub Empty_value_is_written_where_the_syntax_allows_it_and_else_refused_and_shown_again()
        ' userPassword accepts an empty value, but the server refuses an empty description and
        ' must keep the old one.
        Dim dn = Person("edit-empty", "userPassword: secret", "description: kept")
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, dn)
                     SelectAtt(w, "userPassword")
                     ' The warning is confirmed with Yes, and the empty value is then written.
                     Dim seen = WithDialogs(Sub() w.mnu_edit_empty_value.PerformClick(), AddressOf Yes)
                     Assert.Single(seen)
                     ' ldapsearch may print a space after the colon of an empty value, so each
                     ' line is trimmed before comparing.
                     Assert.Equal({"userPassword:"}, Values(dn, "userPassword").Select(Function(l) l.TrimEnd()).ToList())

                     SelectAtt(w, "description")
                     ' The warning, titled "Warning", is confirmed. Every other box, such as the
                     ' error, gets its right button.
                     seen = WithDialogs(Sub() w.mnu_edit_empty_value.PerformClick(), Sub(f) If f.Text = "Warning" Then Yes(f) Else Ok(f))
                     ' Two boxes appear: first the warning, then the server's refusal.
                     Assert.Equal(2, seen.Count)
                     Assert.Contains("Could not write empty attribute", seen(1))
                     Assert.Contains("Invalid Attribute Syntax", seen(1))
                     ' The refused write left the value unchanged on the server.
                     Assert.Equal({"description: kept"}, Values(dn, "description"))
                     ' after the refusal the pane is read again and shows the value the server kept
                     WaitFor(Function() Not w.attWorking AndAlso w.att.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text = "description" AndAlso i.SubItems(1).Text = "kept"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- paste copied values -----------------------------------------------------------------------

    <Fact>
    Public Sub Copied_values_pasted_onto_another_object_are_written_there()
        ' Two values are copied to the clipboard from one object and pasted onto another object
        ' that does not yet have the attribute.
        Dim source = Person("edit-copy", "telephoneNumber: 11", "telephoneNumber: 22")
        Dim target = Person("edit-paste")
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, source)
                     SelectAtt(w, "telephoneNumber")
                     w.mnu_edit_copy_attvalue.PerformClick()
                     ' Selecting the target replaces the selection, so the paste goes to the
                     ' target only.
                     SelectRows(w, target)
                     w.mnu_edit_paste.PerformClick()
                     ' Both values arrive in their original order, so the paste carries every
                     ' value of the copied attribute.
                     Assert.Equal({"telephoneNumber: 11", "telephoneNumber: 22"}, Values(target, "telephoneNumber"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- edit several objects at once -------------------------------------------------------------

    <Fact>
    Public Sub Value_set_in_the_multi_object_edit_is_written_to_every_selected_object()
        ' Only the first object has a description, and the second has none. After the replace both
        ' must hold the same single value.
        Dim a = Person("edit-multi1", "description: a")
        Dim b = Person("edit-multi2")
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, a, b)
                     ' the list keeps the focus while the attribute pane closes, so Enter reaches it
                     Assert.True(w.lst.Focused)
                     ' The list's private key handler is called through reflection with an Enter
                     ' key, just as pressing Enter in the list would. Its arguments are the sender
                     ' and the key event.
                     w.GetType().GetMethod("lst_Key", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(w, {w.lst, New KeyEventArgs(Keys.Enter)})
                     Dim dlg = OpenForm(Of Global.LEX.dlg_attributes)()
                     ' The flag shows that the dialog edits several objects, not just one.
                     Assert.True(dlg.multiEdit)
                     WaitFor(Function() dlg.att.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text = "description"))
                     dlg.att.SelectedItems.Clear()
                     dlg.att.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "description").Selected = True
                     dlg.ctx_att_edit.PerformClick()
                     Dim edit = OpenForm(Of Global.LEX.dlg_editbox)()
                     ' The value editor names no DN, because the value applies to every selected
                     ' object.
                     Assert.Equal("All selected objects", edit.lbl_dn.Text)
                     edit.txt_value.Text = "team"
                     edit.btn_ok.PerformClick()
                     ' Every dialog that appears is treated as the multi-edit choice box, so an
                     ' unexpected dialog throws an InvalidCastException here and fails the test.
                     Dim seen = WithDialogs(Sub() dlg.btn_ok.PerformClick(),
                                            Sub(f)
                                                Dim m = CType(f, Global.LEX.dlg_msgbox_multiedit)
                                                ' With replace chosen, a's old value "a" is
                                                ' overwritten. Adding would have left two values on
                                                ' a.
                                                m.rdb_replace.Checked = True
                                                m.btn_ok.PerformClick()
                                            End Sub)
                     Assert.Single(seen)
                     Assert.True(dlg.IsDisposed)
                     ' a holds only "team", so the old value was replaced.
                     Assert.Equal({"description: team"}, Values(a, "description"))
                     Assert.Equal({"description: team"}, Values(b, "description"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- create an object --------------------------------------------------------------------------

    ''' <summary>Sets the value of attribute row name in dlg_attributes through its value editor.</summary>
    Private Shared Sub SetInDialog(ByVal dlg As Global.LEX.dlg_attributes, ByVal name As String, ByVal value As String)
        ' Rows may appear with a delay after the class is chosen, so the helper waits for the row
        ' first. It throws if the row never turns up.
        WaitFor(Function() dlg.att.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text = name))
        dlg.att.SelectedItems.Clear()
        dlg.att.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = name).Selected = True
        dlg.ctx_att_edit.PerformClick()
        Dim edit = OpenForm(Of Global.LEX.dlg_editbox)()
        edit.txt_value.Text = value
        ' OK only passes the value to dlg_attributes. Nothing is written until the dialog's own
        ' OK.
        edit.btn_ok.PerformClick()
    End Sub

    ''' <summary>
    ''' The first OK is refused because sn is still empty, and the dialog stays open. After sn is
    ''' filled in, a second OK creates the entry.
    ''' </summary>
    <Fact>
    Public Sub New_object_is_created_with_its_must_attributes_and_one_left_empty_is_refused()
        Dim dn As String = "cn=edit-new," & Groups
        ' The application, not Entry, makes this entry, so the test adds it to the list for
        ' Dispose itself.
        made.Add(dn)
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     ' The new object is created inside the container selected in the tree.
                     SelectNode(w, "groups")
                     w.mnu_edit_create.PerformClick()
                     Dim dlg = OpenForm(Of Global.LEX.dlg_attributes)()
                     dlg.cmb_class.Text = "inetOrgPerson"
                     SetInDialog(dlg, "cn", "edit-new")
                     ' The RDN is built from the cn value: "edit-new" gives "cn=edit-new".
                     Assert.Equal("cn=edit-new", dlg.txt_rdn.Text)
                     ' sn, a must attribute, is still empty
                     Dim seen = WithDialogs(Sub() dlg.btn_ok.PerformClick(), AddressOf Ok)
                     Assert.Single(seen)
                     Assert.Contains("Could not create obj", seen(0))
                     Assert.Contains("requires attribute 'sn'", seen(0))
                     ' After the refusal the dialog stays visible with its values, ready for a
                     ' second try.
                     Assert.True(dlg.Visible)
                     ' Nothing was written on the refused attempt.
                     Assert.False(Exists(dn))

                     SetInDialog(dlg, "sn", "Newman")
                     ' The second OK, now with sn filled in, creates the entry and closes the
                     ' dialog.
                     dlg.btn_ok.PerformClick()
                     Assert.True(dlg.IsDisposed)
                     Assert.Equal({"sn: Newman"}, Values(dn, "sn"))
                     Assert.Contains("objectClass: inetOrgPerson", Values(dn, "objectClass"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- delete with subtree -----------------------------------------------------------------------

    <Fact>
    Public Sub Deleted_container_goes_with_its_whole_subtree()
        ' top holds a leaf and inner, and inner holds another leaf, so the delete must go two
        ' levels down. keep1 and keep2 have a child each for the second part.
        Dim top = Entry("ou=edit-del", Groups, "objectClass: organizationalUnit", "ou: edit-del")
        Dim inner = Entry("ou=inner", top, "objectClass: organizationalUnit", "ou: inner")
        Entry("cn=leaf1", top, "objectClass: person", "cn: leaf1", "sn: leaf1")
        Entry("cn=leaf2", inner, "objectClass: person", "cn: leaf2", "sn: leaf2")
        Dim keep1 = Entry("ou=edit-keep1", Groups, "objectClass: organizationalUnit", "ou: edit-keep1")
        Entry("cn=leaf3", keep1, "objectClass: person", "cn: leaf3", "sn: leaf3")
        Dim keep2 = Entry("ou=edit-keep2", Groups, "objectClass: organizationalUnit", "ou: edit-keep2")
        Entry("cn=leaf4", keep2, "objectClass: person", "cn: leaf4", "sn: leaf4")
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, top)
                     ' One warning about child objects is confirmed, and the whole subtree goes.
                     Dim seen = WithDialogs(Sub() w.mnu_edit_delete.PerformClick(), AddressOf Yes)
                     Assert.Single(seen)
                     Assert.Contains("object with child objects", seen(0))
                     Assert.False(Exists(top))
                     ' The row must also leave the list, and the status label must clear, before
                     ' the next selection.
                     WaitFor(Function() RowOf(w, top) < 0 AndAlso Not w.lbl_status2.Visible)

                     ' Closing the warning for several objects without a button deletes none of them.
                     SelectRows(w, keep1, keep2)
                     ' Only the delete warning is closed without a button. Every other dialog is
                     ' answered with Yes, so nothing else can stop the delete.
                     WithDialogs(Sub() w.mnu_edit_delete.PerformClick(), Sub(f) If TypeOf f Is Global.LEX.dlg_msgbox_del Then f.Close() Else Yes(f))
                     Assert.True(Exists(keep1) AndAlso Exists(keep2))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- move --------------------------------------------------------------------------------------

    <Fact>
    Public Sub Moved_object_lands_in_the_chosen_container()
        ' The object is moved from ou=groups into ou=many through the container browser.
        Dim dn = Person("edit-move")
        ' The DN it will have after the move. It is added for Dispose, because it arises only
        ' through the test.
        Dim moved As String = "cn=edit-move,ou=many," & Base
        made.Add(moved)
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, dn)
                     Dim seen = WithDialogs(Sub() w.mnu_edit_move.PerformClick(),
                                            Sub(f)
                                                Dim b = CType(f, Global.LEX.dlg_tree_browse)
                                                ' ou=many is chosen from the top level below the
                                                ' browser's root.
                                                b.trv.SelectedNode = b.trv.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "many")
                                                ' The browser's text box shows the DN of the chosen
                                                ' container.
                                                Assert.Equal("ou=many," & Base, b.txt.Text)
                                                b.btn_ok.PerformClick()
                                            End Sub)
                     ' The browser is the only dialog that appears.
                     Assert.Single(seen)
                     Assert.False(Exists(dn))
                     ' Both checks run right after the dialog closes, so the move has finished on
                     ' the server by then.
                     Assert.True(Exists(moved))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' Two objects are moved with one browser and must leave both the server's ou=groups and the
    ''' list.
    ''' </summary>
    <Fact>
    Public Sub Two_moved_objects_both_leave_the_list()
        Dim dns = {Person("edit-move1"), Person("edit-move2")}
        ' The DNs after the move, listed for Dispose.
        made.Add("cn=edit-move1,ou=many," & Base)
        made.Add("cn=edit-move2,ou=many," & Base)
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, dns)
                     WithDialogs(Sub() w.mnu_edit_move.PerformClick(),
                                 Sub(f)
                                     Dim b = CType(f, Global.LEX.dlg_tree_browse)
                                     b.trv.SelectedNode = b.trv.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "many")
                                     b.btn_ok.PerformClick()
                                 End Sub)
                     For Each dn As String In dns
                         Assert.False(Exists(dn))
                         ' For example, "cn=edit-move1,ou=groups," & Base becomes
                         ' "cn=edit-move1,ou=many," & Base.
                         Assert.True(Exists(dn.Replace(Groups, "ou=many," & Base)))
                         ' The list is refreshed without the moved rows.
                         Assert.Equal(-1, RowOf(w, dn))
                     Next
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- rename ------------------------------------------------------------------------------------

    <Fact>
    Public Sub Renamed_object_has_the_new_name()
        ' The object is renamed through the rename dialog and then read under its new DN.
        Dim dn = Person("edit-ren")
        Dim renamed As String = "cn=edit-renamed," & Groups
        made.Add(renamed)
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, dn)
                     Dim seen = WithDialogs(Sub() w.mnu_edit_rename.PerformClick(),
                                            Sub(f)
                                                Dim r = CType(f, Global.LEX.dlg_rename)
                                                ' The dialog opens with the object's current RDN.
                                                Assert.Equal("cn=edit-ren", r.txt_newname.Text)
                                                r.txt_newname.Text = "cn=edit-renamed"
                                                r.btn_ok.PerformClick()
                                            End Sub)
                     Assert.Single(seen)
                     Assert.False(Exists(dn))
                     ' The cn value changes along with the RDN, so the old cn is not left beside
                     ' the new one.
                     Assert.Equal({"cn: edit-renamed"}, Values(renamed, "cn"))
                     ' After the rename, the address box's Tag holds the new DN.
                     Assert.Equal(renamed, CStr(w.cmb_adr.Tag))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' The server refuses to rename the base entry. Both ways of renaming the root, label editing
    ''' and the rename dialog, must leave its text and DN as they were.
    ''' </summary>
    <Fact>
    Public Sub Root_node_whose_rename_the_server_refuses_keeps_its_name()
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     Dim root As TreeNode = w.trv.Nodes(0)
                     Dim name As String = root.Text
                     w.trv.Focus()
                     w.trv.SelectedNode = root
                     ' F2 in the tree, a new name, Enter: the server does not rename its base entry
                     w.GetType().GetMethod("trv_Key", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(w, {w.trv, New KeyEventArgs(Keys.F2)})
                     Dim seen = WithDialogs(Sub()
                                                ' The tree's label edit box is the visible TextBox
                                                ' among the tree's controls. The new name is typed
                                                ' into it.
                                                w.trv.Controls.OfType(Of TextBox)().First(Function(b) b.Visible).Text = "lexx"
                                                ' EndEdit(False) commits the label edit, like Enter.
                                                ' That starts the rename, and its error box is
                                                ' answered with the right button.
                                                root.EndEdit(False)
                                            End Sub, AddressOf Ok)
                     Assert.Single(seen)
                     Assert.Contains("Could not rename", seen(0))
                     Assert.Equal(name, root.Text)
                     ' The root keeps the base DN in its Tag, so later tree actions still point at
                     ' the base entry.
                     Assert.Equal(Base, CStr(root.Tag))

                     ' the same through the tree menu's Rename dialog
                     w.GetType().GetMethod("ctx_trv_ItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(w, {w.ctx_trv, New ToolStripItemClickedEventArgs(w.ctx_trv_rename)})
                     ' Single throws unless exactly one rename dialog is open.
                     Dim ren = Application.OpenForms.OfType(Of Global.LEX.dlg_rename)().Single()
                     ren.txt_newname.Text = "dc=lexx"
                     seen = WithDialogs(Sub() ren.btn_ok.PerformClick(), AddressOf Ok)
                     Assert.Single(seen)
                     ' The dialog closes even though the server refused.
                     Assert.True(ren.IsDisposed)
                     ' The refused rename leaves the root's text unchanged here as well.
                     Assert.Equal(name, root.Text)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub In_read_only_mode_the_editor_only_shows_the_value()
        ' In read-only mode a double-click on a value opens the editor for display only, and
        ' nothing is written.
        Dim dn = Person("edit-ro", "mail: ro@lex.test")
        OnUi(Sub()
                 Try
                     Dim w As Global.LEX.lex = Nothing
                     ' Opening in "ro" mode shows a dialog, which is answered with its right
                     ' button. The window is assigned inside the action, so w is set once
                     ' WithDialogs returns.
                     WithDialogs(Sub() w = OpenAdmin("ro", ""), AddressOf Ok)
                     ' Open is not used here, so the cache file is remembered by hand for Dispose.
                     cacheFile = w.cacheFile
                     SelectRows(w, dn)
                     Dim row = SelectAtt(w, "mail")
                     Global.LEX.mod_edit.edit_attribute(w, Nothing, Nothing, row, False, w.outFriendlyNames, w.outNovDNs, w.CLM_SIZE)   ' double-click
                     Dim dlg = OpenForm(Of Global.LEX.dlg_editbox)()
                     Assert.True(dlg.txt_value.ReadOnly)
                     Assert.False(dlg.btn_ok.Visible)
                     Assert.Equal("Close", dlg.btn_cancel.Text)
                     dlg.btn_cancel.PerformClick()
                     ' Closing the read-only editor leaves the server value unchanged.
                     Assert.Equal({"mail: ro@lex.test"}, Values(dn, "mail"))
                 Finally
                     ' The read-only flag is global. It is reset so that later tests can write
                     ' again.
                     Global.LEX.lexv.G_readonlyLEX = False
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- invalid values ----------------------------------------------------------------------------

    <Fact>
    Public Sub Letters_in_an_integer_and_an_empty_must_attribute_end_in_the_servers_refusal()
        ' A posixGroup has an integer gidNumber, and cn is both its RDN and a required attribute.
        Dim dn = Entry("cn=edit-posix", Groups, "objectClass: posixGroup", "cn: edit-posix", "gidNumber: 500")
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     SelectRows(w, dn)
                     SelectAtt(w, "gidNumber")
                     w.mnu_edit_edit.PerformClick()
                     Dim dlg = OpenForm(Of Global.LEX.dlg_editbox)()
                     ' The integer editor shows the value in decimal and in hex. 500 = 1×256 +
                     ' 15×16 + 4, which is 1F4.
                     Assert.Equal("500", dlg.txt_1.Text)
                     Assert.Equal("1F4", dlg.txt_2.Text)
                     dlg.txt_1.Text = "5x0"                 ' pasted; typed letters are not taken
                     ' Text that is not a number clears the hex box.
                     Assert.Equal("", dlg.txt_2.Text)
                     Dim seen = WithDialogs(Sub() dlg.btn_ok.PerformClick(), AddressOf Ok)
                     Assert.Single(seen)
                     ' The client passes the value on, and the server refuses it with a syntax
                     ' error.
                     Assert.Contains("Invalid Attribute Syntax", seen(0))
                     ' After the refusal the dialog stays open for correction. It is cancelled
                     ' here.
                     Assert.False(dlg.IsDisposed)
                     dlg.btn_cancel.PerformClick()

                     ' The pane is reloaded after the refused write, so the test waits for it
                     ' before choosing cn.
                     WaitAtt(w, dn)
                     SelectAtt(w, "cn")
                     w.mnu_edit_edit.PerformClick()
                     dlg = OpenForm(Of Global.LEX.dlg_editbox)()
                     dlg.txt_value.Text = ""
                     seen = WithDialogs(Sub() dlg.btn_ok.PerformClick(), AddressOf Ok)
                     Assert.Single(seen)
                     ' An empty cn is refused with a write error.
                     Assert.Contains("Attribute Write Error", seen(0))
                     dlg.btn_cancel.PerformClick()

                     ' After both refusals the entry still has its original values.
                     Assert.Equal({"gidNumber: 500"}, Values(dn, "gidNumber"))
                     Assert.Equal({"cn: edit-posix"}, Values(dn, "cn"))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- the converters ------------------------------------------------------------------

    Private Shared Function Converter(ByVal item As ToolStripMenuItem, ByVal title As String) As Global.LEX.dlg_editbox
        ' Each converter is the value editor dialog opened from the Tools menu. Its title tells
        ' which converter opened.
        item.PerformClick()
        Dim dlg = OpenForm(Of Global.LEX.dlg_editbox)()
        Assert.Equal(title, dlg.Text)
        ' OK is hidden because a converter writes nothing and only shows values.
        Assert.False(dlg.btn_ok.Visible)
        Return dlg
    End Function

    ''' <summary>
    ''' Setting a box's Text updates the other boxes at once, so the checks follow directly. For
    ''' example, 255 is FF and 11111111.
    ''' </summary>
    <Fact>
    Public Sub Number_converter_shows_decimal_hex_and_binary()
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     Dim dlg = Converter(w.mnu_tools_convert_int, "Integer Converter")
                     dlg.txt_1.Text = "255"
                     Assert.Equal("FF", dlg.txt_2.Text)
                     Assert.Equal("11111111", dlg.txt_3.Text)
                     ' Input works from any box: binary 1010 is 8 + 2 = 10 in decimal and A in
                     ' hex.
                     dlg.txt_3.Text = "1010"
                     Assert.Equal("10", dlg.txt_1.Text)
                     Assert.Equal("A", dlg.txt_2.Text)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' Text becomes its character codes in hex, separated by spaces, and the reverse.
    ''' </summary>
    <Fact>
    Public Sub Hex_converter_turns_text_into_hex_and_back()
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     Dim dlg = Converter(w.mnu_tools_convert_hex, "Hex Converter")
                     dlg.txt_2.Text = "LEX"
                     ' The case of the hex digits is not fixed, so the result is lowered before
                     ' comparing.
                     Assert.Equal("4c 45 58", dlg.txt_1.Text.ToLower())
                     dlg.txt_1.Text = "48 69"
                     Assert.Equal("Hi", dlg.txt_2.Text)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' In the expected bytes, the first group 00112233 becomes 33 22 11 00, and the next two groups
    ''' are also reversed (55 44, 77 66). The last 8 bytes keep the order they are written in.
    ''' </summary>
    <Fact>
    Public Sub Guid_converter_turns_a_guid_into_its_bytes_and_back()
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     Dim dlg = Converter(w.mnu_tools_convert_guids, "GUID Converter")
                     dlg.txt_1.Text = "00112233-4455-6677-8899-aabbccddeeff"
                     Assert.Equal("33 22 11 00 55 44 77 66 88 99 aa bb cc dd ee ff", dlg.txt_2.Text.ToLower())
                     ' Going back applies the same order: bytes 01 00 00 00 give the first group
                     ' 00000001.
                     dlg.txt_2.Text = "01 00 00 00 02 00 03 00 04 05 06 07 08 09 0a 0b"
                     Assert.Equal("00000001-0002-0003-0405-060708090a0b", dlg.txt_1.Text.ToLower())
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' The SID text and its byte form must convert into each other both ways.
    ''' </summary>
    <Fact>
    Public Sub Sid_converter_turns_a_sid_into_its_bytes_and_back()
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     Dim dlg = Converter(w.mnu_tools_convert_sids, "SID Converter")
                     dlg.txt_1.Text = "S-1-5-21-1004336348-1177238915-682003330-512"
                     Dim bytes As String = "01 05 00 00 00 00 00 05 15 00 00 00 dc f4 dc 3b 83 3d 2b 46 82 8b a6 28 00 02 00 00"
                     Assert.Equal(bytes, dlg.txt_2.Text.ToLower())
                     ' The text box is cleared first, so the check below sees text rebuilt from
                     ' the bytes, not the earlier input.
                     dlg.txt_1.Text = ""
                     dlg.txt_2.Text = bytes
                     Assert.Equal("S-1-5-21-1004336348-1177238915-682003330-512", dlg.txt_1.Text)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

End Class
