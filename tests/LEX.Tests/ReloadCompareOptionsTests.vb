Imports System.Drawing
Imports System.IO
Imports Microsoft.Win32

' Refresh and Reload Entire Tree, compare (also across windows and from the attribute
' window), and Options kept in the registry.
Public Class ReloadCompareOptionsTests

    ''' <summary>
    ''' Base DN of the people container; ShowPeople and the compare tests recognise list entries
    ''' under it by the suffix "," &amp; People.
    ''' </summary>
    Private Const People As String = "ou=people,dc=lex,dc=test"

    ''' <summary>Runs ldapadd or ldapdelete against the test server as admin with input on stdin.</summary>
    Private Shared Sub LdapTool(ByVal tool As String, ByVal input As String)
        ' Uses a simple bind (-x) to the server's URI as the admin DN with its password. The tool
        ' reads its LDIF or DNs from standard input rather than from a file argument.
        Dim psi As New ProcessStartInfo(tool, "-x -H ldap://" & LdapServer & " -D " & Admin & " -w " & AdminPass)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardOutput = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(input)
            p.StandardInput.Close()
            ' Standard output is drained before WaitForExit so that a full pipe cannot keep the
            ' tool from exiting. Standard error is not redirected.
            p.StandardOutput.ReadToEnd()
            p.WaitForExit()
        End Using
    End Sub

    Private Shared Sub AddOu(ByVal dn As String)
        ' The ou value comes from the first RDN. For example, "ou=recached,ou=sales,..." splits to
        ' "ou=recached", and Substring(3) gives "recached". This requires the first RDN to start
        ' with the three characters "ou=".
        LdapTool("ldapadd", "dn: " & dn & vbLf & "objectClass: organizationalUnit" & vbLf & "ou: " & dn.Split(","c)(0).Substring(3) & vbLf)
    End Sub

    Private Shared Function Child(ByVal node As TreeNode, ByVal text As String) As TreeNode
        ' Matches on the node's display text, not its DN. It returns Nothing when no child has
        ' that text.
        Return node.Nodes.Cast(Of TreeNode)().FirstOrDefault(Function(n) n.Text = text)
    End Function

    Private Shared Function ListTags(ByVal w As lex) As List(Of String)
        Dim tags As New List(Of String)
        ' Items(i) of a virtual ListView is built on demand, so this reads every row up to
        ' VirtualListSize, not only the visible ones.
        For i As Integer = 0 To w.lst.VirtualListSize - 1
            tags.Add(CStr(w.lst.Items(i).Tag))
        Next
        Return tags
    End Function

    ''' <summary>Selects the people container in the tree and waits for its list.</summary>
    Private Shared Sub ShowPeople(ByVal w As lex)
        w.trv.SelectedNode = Child(w.trv.Nodes(0), "people")
        ' The list counts as ready once it holds an entry below people and no longer holds
        ' ou=groups from the root's list. This keeps the previous container's list from being
        ' taken as the new one.
        WaitFor(Function() ListTags(w).Any(Function(t) t.EndsWith("," & People)) AndAlso Not ListTags(w).Contains("ou=groups,dc=lex,dc=test"))
    End Sub

    ''' <summary>Clicks (as the user does) the first person of the list that is not dn nor hidden by the trial.</summary>
    Private Shared Function SelectPerson(ByVal w As lex, Optional ByVal notDn As String = "") As String
        Dim tags = ListTags(w)
        ' Requires at least one uid= or cn= row other than notDn; otherwise i is -1 and Items(-1)
        ' throws.
        Dim i As Integer = tags.FindIndex(Function(t) (t.StartsWith("uid=") OrElse t.StartsWith("cn=")) AndAlso t <> notDn)
        w.lst.Focus()
        ' Clearing first leaves the chosen row as the only selection, as a single user click
        ' would.
        w.lst.SelectedIndices.Clear()
        w.lst.Items(i).Selected = True
        ' Lets the selection-changed handlers run before the caller presses a compare command.
        Pump(100)
        Return tags(i)
    End Function

    ''' <summary>Waits for the compare window of left and right and for its differing (sn) and equal (objectClass) rows.</summary>
    Private Shared Sub WaitCompare(ByVal left As String, ByVal right As String)
        Dim cmp As lexatt = Nothing
        ' Finds a row of a compare list by its first column, the attribute name.
        Dim row = Function(lv As ListView, name As String) lv.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(it) it.Text = name)
        WaitFor(Function()
                    ' Re-read on every poll so cmp ends as the newest compare-mode window once
                    ' both sn rows exist.
                    cmp = Application.OpenForms.OfType(Of lexatt)().LastOrDefault(Function(a) a.cmpMode)
                    Return cmp IsNot Nothing AndAlso row(cmp.attLi, "sn") IsNot Nothing AndAlso row(cmp.attRe, "sn") IsNot Nothing
                End Function)
        Assert.Equal(left, cmp.objDNLi)
        Assert.Equal(right, cmp.objDNRe)
        ' The colours may be set after the rows appear, so the right side's colour is awaited. The
        ' other rows are asserted right after.
        WaitFor(Function() row(cmp.attRe, "sn").ForeColor = lexv.G_CmpColorDiff)
        Assert.Equal(lexv.G_CmpColorDiff, row(cmp.attLi, "sn").ForeColor)
        Assert.Equal(lexv.G_CmpColorSame, row(cmp.attLi, "objectClass").ForeColor)
        Assert.Equal(lexv.G_CmpColorSame, row(cmp.attRe, "objectClass").ForeColor)
    End Sub

    <Fact>
    Public Sub Reload_entire_tree_shows_a_deep_container_added_behind_the_programs_back()
        ' Sits two levels below people and is added straight on the server, so only a full recache
        ' can bring it into the tree.
        Const dn As String = "ou=recached,ou=sales," & People
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     AddOu(dn)
                     w.btn_trv_recache.PerformClick()
                     ' Walks people, then sales, then recached by text, so the wait holds until
                     ' the whole path is in the tree.
                     WaitFor(Function() Child(Child(Child(w.trv.Nodes(0), "people"), "sales"), "recached") IsNot Nothing)
                 Finally
                     CloseAll()
                     ' Runs in Finally so that a failed wait still removes the entry; ldapdelete
                     ' takes one DN per input line.
                     LdapTool("ldapdelete", dn & vbLf)
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Compare_marks_the_differing_attributes_of_two_entries()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     ShowPeople(w)
                     Dim left = SelectPerson(w)
                     ' The first entry is marked from the list's context menu and the second from
                     ' the Tools menu, so both command sets are exercised.
                     w.ctx_lst_cmp_1.PerformClick()
                     Dim right = SelectPerson(w, left)
                     w.mnu_tools_cmp_2.PerformClick()
                     WaitCompare(left, right)
                     ' Select opens a picker whose list worker starts before the picker's window is
                     ' there; cancelled once its list is in, a few times as that is a race.
                     Dim cmp = Application.OpenForms.OfType(Of lexatt)().Last(Function(a) a.cmpMode)
                     ' Twenty-five rounds give the race between the picker's list worker and its
                     ' window many chances to show.
                     For i As Integer = 1 To 25
                         WithDialogs(Sub() cmp.btn_choose_right.PerformClick(),
                                     Sub(f)
                                         ' The "Objects (" caption marks the picker's list as
                                         ' loaded, so Cancel is pressed only after the worker has
                                         ' filled it.
                                         WaitFor(Function() CType(f, lex).lbl_lst.Text.StartsWith("Objects ("))
                                         CType(f, lex).btn_cancel.PerformClick()
                                     End Sub)
                     Next
                     ' Cancelling the picker must leave the right-hand entry as it was.
                     Assert.Equal(right, cmp.objDNRe)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Compare_across_two_windows()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     ' Explore a container of the list in a second window, then go to the people there.
                     w.lst.Focus()
                     ' Picks the first ou= row of the root's list; the list needs at least one.
                     w.lst.Items(ListTags(w).FindIndex(Function(t) t.StartsWith("ou="))).Selected = True
                     w.ctx_lst_explore.PerformClick()
                     Dim w2 As lex = Nothing
                     WaitFor(Function()
                                 ' Any main window other than w is the one the explore command
                                 ' opened; it is ready once its tree has a root.
                                 w2 = Application.OpenForms.OfType(Of lex)().FirstOrDefault(Function(x) x IsNot w)
                                 Return w2 IsNot Nothing AndAlso w2.trv.Nodes.Count > 0
                             End Function)
                     ShowPeople(w2)
                     Dim left = SelectPerson(w2)
                     ' The first entry comes from the second window and the second from w, so the
                     ' compare must pair entries across windows.
                     w2.mnu_tools_cmp_1.PerformClick()
                     ShowPeople(w)
                     Dim right = SelectPerson(w, left)
                     w.ctx_lst_cmp_2.PerformClick()
                     WaitCompare(left, right)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Compare_button_of_the_attribute_window_picks_the_other_entry()
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     ShowPeople(w)
                     Dim left = SelectPerson(w)
                     ' Opens the attribute window for the left entry directly, without going
                     ' through the list.
                     w.att_window(w.ldapConInfo, left, "inetOrgPerson")
                     ' Taken to be the newest attribute window, the one att_window just opened.
                     Dim attWin = Application.OpenForms.OfType(Of lexatt)().Last()
                     Dim right As String = ""
                     ' The picker is a main window in select mode: once its list is there, pick another
                     ' person and press OK (polled by a timer of its own, as its list loads on timers).
                     Dim poll As New Timer With {.Interval = 100}
                     WithDialogs(Sub() attWin.btn_compare.PerformClick(),
                                 Sub(f)
                                     AddHandler poll.Tick, Sub()
                                                               Dim picker = CType(f, lex)
                                                               ' Returns until the picker lists entries below
                                                               ' people; each tick before that only tries again.
                                                               If Not ListTags(picker).Any(Function(t) t.EndsWith("," & People)) Then Exit Sub
                                                               ' Stopped before the selection so that a later tick
                                                               ' cannot pick and press OK a second time.
                                                               poll.Stop()
                                                               right = SelectPerson(picker, left)
                                                               picker.btn_ok.PerformClick()
                                                           End Sub
                                     poll.Start()
                                 End Sub)
                     ' WithDialogs has returned by now, so the timer is no longer needed.
                     poll.Dispose()
                     ' right was filled in by the timer's handler inside the picker.
                     WaitCompare(left, right)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ''' <summary>Every key and value under the program's registry key (key path, value name, value, kind).</summary>
    Private Shared Sub ReadRegistry(ByVal path As String, ByVal into As List(Of Tuple(Of String, String, Object, RegistryValueKind)))
        ' Opened read-only; a missing key adds nothing, so an absent tree restores as absent.
        Using k = Registry.CurrentUser.OpenSubKey(path)
            If k Is Nothing Then Exit Sub
            ' A row with no value name stands for the key itself, so restoring recreates keys that
            ' hold no values.
            into.Add(Tuple.Create(Of String, String, Object, RegistryValueKind)(path, Nothing, Nothing, RegistryValueKind.Unknown))
            For Each name In k.GetValueNames()
                ' The value kind is stored beside the value so SetValue can write it back as the
                ' same registry type.
                into.Add(Tuple.Create(path, name, k.GetValue(name), k.GetValueKind(name)))
            Next
            For Each subKey In k.GetSubKeyNames()
                ' Depth first, so each key's row comes before those of its subkeys.
                ReadRegistry(path & "\" & subKey, into)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Options_are_in_force_after_OK_and_after_a_restart()
        Const lexKey As String = "SOFTWARE\CyviTor\LEX"
        OnUi(Sub()
                 Dim oldRegistry As New List(Of Tuple(Of String, String, Object, RegistryValueKind))
                 ' Snapshot taken before the options dialog or settings saving can change
                 ' anything.
                 ReadRegistry(lexKey, oldRegistry)
                 ' Saved from the window; load_settings keeps these globals when the registry lacks them.
                 Dim oldLogon = {lexv.G_autoLogonProfile, lexv.G_autoLogonObj}
                 Dim w = OpenAdmin()
                 Try
                     Dim oldReadOnly = lexv.G_readonlyLEX
                     w.mnu_tools_options.PerformClick()
                     Dim d = Application.OpenForms.OfType(Of dlg_options)().Last()
                     d.chk_pagedresults.Checked = True
                     d.txt_pagesize.Text = "7"
                     ' Flipped from its current state so the assertions cannot pass on an
                     ' unchanged default.
                     d.chk_readonlymode.Checked = Not oldReadOnly
                     d.chk_converttime.Checked = False
                     ' What the colour button sets from the colour dialog.
                     d.lbl_color_diff.ForeColor = Color.Orange
                     d.btn_ok.PerformClick()
                     ' The page size of 7 must reach the open connection right after OK, not only
                     ' after a restart.
                     Assert.Equal(7, w.ldapConInfo.ldapPageSize)
                     Assert.Equal(Not oldReadOnly, lexv.G_readonlyLEX)
                     Assert.Equal(Color.Orange.ToArgb(), lexv.G_CmpColorDiff.ToArgb())
                     ' Waits for the list to be filled again before the settings are saved.
                     WaitFor(Function() w.lst.VirtualListSize > 0)

                     ' Exit saves the settings; a new start without command line reads them back.
                     Global.LEX.mod_global_settings.save_settings(w)
                     ' The globals are reset to values unlike the saved ones, so the assertions
                     ' after the restart can pass only if the settings are read back from the
                     ' registry.
                     lexv.G_readonlyLEX = oldReadOnly
                     lexv.G_CmpColorDiff = Color.Empty
                     lexv.G_convertToLocalTime = True
                     NewProgramRun()
                     ' A main window built with no command line arguments loads the saved settings
                     ' into the globals.
                     Using restarted As New lex(Nothing, False, False, Nothing, Nothing)
                         ' Never connected, so its read-only timer must not outlive it.
                         restarted.timer_ro_buttons.Stop()
                     End Using
                     Assert.Equal(Not oldReadOnly, lexv.G_readonlyLEX)
                     Assert.Equal(Color.Orange.ToArgb(), lexv.G_CmpColorDiff.ToArgb())
                     Assert.False(lexv.G_convertToLocalTime)
                 Finally
                     CloseAll()
                     lexv.G_convertToLocalTime = True
                     ' The next tests start from the registry as it was.
                     lexv.G_autoLogonProfile = oldLogon(0)
                     lexv.G_autoLogonObj = oldLogon(1)
                     Dim newRegistry As New List(Of Tuple(Of String, String, Object, RegistryValueKind))
                     ReadRegistry(lexKey, newRegistry)
                     ' Rows with a value name are values, and each is deleted; rows for keys are
                     ' skipped, so keys the test added remain, empty.
                     For Each v In newRegistry.Where(Function(x) x.Item2 IsNot Nothing)
                         Using k = Registry.CurrentUser.OpenSubKey(v.Item1, True)
                             k.DeleteValue(v.Item2)
                         End Using
                     Next
                     For Each v In oldRegistry
                         ' CreateSubKey opens or recreates each recorded key, and the old values
                         ' go back with their recorded kinds.
                         Using k = Registry.CurrentUser.CreateSubKey(v.Item1)
                             If v.Item2 IsNot Nothing Then k.SetValue(v.Item2, v.Item3, v.Item4)
                         End Using
                     Next
                 End Try
             End Sub)
    End Sub

    ''' <summary>Answers a file dialog (Mono's own form) with fileName and its Save or Open button.</summary>
    Private Shared Sub ChooseFile(ByVal f As Form, ByVal fileName As String)
        Dim all = HelpUpdateTests.AllControls(f)
        ' Matching the exact ComboBox type with DropDown style picks the editable file name box of
        ' the file dialog.
        all.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
        ' Removing "&" drops the mnemonic marker, so "&Save" and "&Open" match too.
        all.OfType(Of Button)().First(Function(b) {"Save", "Open"}.Contains(b.Text.Replace("&", ""))).PerformClick()
    End Sub

    <Fact>
    Public Sub Saved_attribute_filter_set_loads_back_the_same_names()
        ' The "N" format gives the GUID as 32 hex digits without hyphens, so each run gets its own
        ' temp file name.
        Dim file As String = Path.Combine(Path.GetTempPath(), "lex-attrset-" & Guid.NewGuid().ToString("N") & ".txt")
        OnUi(Sub()
                 Dim w = OpenAdmin()
                 Try
                     w.mnu_view_attfilterdisplay.PerformClick()
                     Dim d = Application.OpenForms.OfType(Of dlg_options)().Last()
                     ' The list is set up as an exclude set before the names are added.
                     d.rdb_attr_exclude.Checked = True
                     For Each name In {"mail", "telephoneNumber"}
                         d.cmb_attr.Text = name
                         d.btn_attr_add.PerformClick()
                     Next
                     WithDialogs(Sub() d.btn_saveattr.PerformClick(), Sub(f) ChooseFile(f, file))
                     ' Deleting the first name before loading means the assertion can pass only if
                     ' the file brings it back.
                     d.lst_attr.SetSelected(0, True)
                     d.btn_attr_delete.PerformClick()
                     WithDialogs(Sub() d.btn_loadattr.PerformClick(), Sub(f) ChooseFile(f, file))
                     ' Sorted so that the load order of the list does not matter, only the set of
                     ' names.
                     Assert.Equal({"mail", "telephoneNumber"}, d.lst_attr.Items.Cast(Of String)().OrderBy(Function(n) n).ToArray())
                     ' Cancel leaves the program's attribute filter as it was, since only the file
                     ' round trip is under test.
                     d.btn_cancel.PerformClick()
                 Finally
                     CloseAll()
                     IO.File.Delete(file)
                 End Try
             End Sub)
    End Sub

End Class
