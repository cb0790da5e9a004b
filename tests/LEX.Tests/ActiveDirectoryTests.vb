Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Text

' The Active Directory jobs against the Samba AD test server of tests/samba (started by .ci/run): ldap://127.0.0.1:389 and ldaps://127.0.0.1:636,
' domain DC=corp,DC=example with OU=LexTest (alice, bob, carol, LexGroup; dave deleted). Tests
' that write use users of their own, or put the entry back as it was.
Public Class ActiveDirectoryTests

    Private Const AdBase As String = "DC=corp,DC=example"
    Private Const LexTest As String = "OU=LexTest," & AdBase
    ''' <summary>
    ''' Every Ad call binds as this account unless the caller passes another user and password, and
    ''' OpenAD always logs the window on with it.
    ''' </summary>
    Private Const AdAdmin As String = "Administrator@CORP.EXAMPLE"
    Private Const AdPass As String = "Passw0rd!Test"
    Private Const GroupDn As String = "CN=LexGroup," & LexTest

    ' --- shared steps of these tests -----------------------------------------------------------

    ''' <summary>Runs an LDAP tool (ldapsearch, ldapmodify, ldapdelete) on ldap://127.0.0.1 as the domain administrator; returns its exit code and output.</summary>
    Private Shared Function Ad(ByVal tool As String, ByVal args As String, Optional ByVal input As String = "", Optional ByVal user As String = AdAdmin, Optional ByVal pass As String = AdPass) As Tuple(Of Integer, String)
        ' The tools use simple authentication (-x) on the plain port 389. The password is wrapped
        ' in double quotes so the argument parser keeps it as one token, but the bind user and
        ' args are not, so callers quote any DN themselves.
        Dim psi As New ProcessStartInfo(tool, "-x -H ldap://127.0.0.1 -D " & user & " -w """ & pass & """ " & args)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            ' Closing standard input after writing is what ends the LDIF for ldapmodify; without
            ' it the tool would keep waiting for more input. Tools that read nothing get an empty,
            ' closed stream.
            p.StandardInput.Write(input)
            p.StandardInput.Close()
            Dim output As String = p.StandardOutput.ReadToEnd()
            ' Error output is read and dropped, so a caller learns of a failure only through the
            ' exit code in Item1.
            p.StandardError.ReadToEnd()
            p.WaitForExit()
            Return Tuple.Create(p.ExitCode, output)
        End Using
    End Function

    ''' <summary>A user of the test's own in OU=LexTest with the given password (removed first if left over).</summary>
    Private Shared Function NewUser(ByVal name As String, ByVal password As String) As String
        ' Neither call's exit code is looked at: the delete simply fails when no entry is left
        ' over from an earlier run, and the add's result shows only when a test later reads the
        ' entry.
        Dim dn As String = "CN=" & name & "," & LexTest
        Ad("ldapdelete", """" & dn & """")
        ' The LDIF is joined with vbLf. unicodePwd goes as a base64 value (the "::" form) of the
        ' UTF-16LE bytes of the password wrapped in double quotes, which is the form Active
        ' Directory takes for that attribute. 512 is the normal-account flag, leaving the account
        ' enabled.
        Ad("ldapmodify", "", "dn: " & dn & vbLf & "changetype: add" & vbLf & "objectClass: user" & vbLf & "sAMAccountName: " & name & vbLf &
           "unicodePwd:: " & Convert.ToBase64String(Encoding.Unicode.GetBytes("""" & password & """")) & vbLf & "userAccountControl: 512" & vbLf)
        Return dn
    End Function

    ''' <summary>The security descriptor of dn as the server holds it (owner, group and DACL).</summary>
    Private Shared Function Descriptor(ByVal dn As String) As RawSecurityDescriptor
        ' -LLL drops comments and the version line, -s base reads only dn itself, and -o
        ' ldif-wrap=no keeps the long base64 value on one line so that the single line picked
        ' below holds all of it.
        Dim ldif As String = Ad("ldapsearch", "-LLL -o ldif-wrap=no -s base -b """ & dn & """ -E 1.2.840.113556.1.4.801=::MAMCAQc= nTSecurityDescriptor").Item2
        ' In LDIF "::" marks a base64 value. First throws if no such line came back, so a
        ' descriptor the server did not return fails the test here.
        Dim line As String = ldif.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).First(Function(l) l.StartsWith("nTSecurityDescriptor::"))
        ' The value after "::" is trimmed of the separating space, decoded and parsed as a binary
        ' descriptor from offset 0.
        Return New RawSecurityDescriptor(Convert.FromBase64String(line.Substring(line.IndexOf("::") + 2).Trim()), 0)
    End Function

    ''' <summary>
    ''' Reads the entry's objectSid through the tool. Unlike Descriptor no wrap option is given: a
    ''' SID with five sub-authorities is 28 bytes, 40 base64 characters, which with the 12-character
    ''' "objectSid:: " prefix stays on one line.
    ''' </summary>
    Private Shared Function Sid(ByVal dn As String) As SecurityIdentifier
        Dim line As String = Ad("ldapsearch", "-LLL -s base -b """ & dn & """ objectSid").Item2.Split({vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("objectSid::"))
        ' "objectSid::" is 11 characters, so Substring(11) leaves " " plus the base64 text, and
        ' Trim removes the space before decoding.
        Return New SecurityIdentifier(Convert.FromBase64String(line.Substring(11).Trim()), 0)
    End Function

    ''' <summary>A window connected as the command line /s:127.0.0.1:389 /b:DC=corp,DC=example /u:... /p:... does.</summary>
    Private Shared Function OpenAD(Optional ByVal ssl As Boolean = False) As Global.LEX.lex
        ' Name/value pairs in the order of the command line; the ssl switch is added with an empty
        ' value.
        Dim args As New List(Of String)({"s", "127.0.0.1:" & If(ssl, "636", "389"), "b", AdBase, "u", AdAdmin, "p", AdPass})
        If ssl Then args.AddRange({"ssl", ""})
        Dim w As Global.LEX.lex = OpenLex(args.ToArray())
        ' The connect is done once the tree has its root and the list shows the root's children.
        WaitFor(Function() w.trv.Nodes.Count > 0 AndAlso w.lst.VirtualListSize > 0)
        Return w
    End Function

    ''' <summary>Selects the tree node reached by the node texts below the root, as a click does, and waits for the list.</summary>
    Private Shared Function SelectNode(ByVal w As Global.LEX.lex, ByVal ParamArray path() As String) As TreeNode
        ' The walk starts at the root node; each name must be the exact text of a child of the
        ' node before it.
        Dim node As TreeNode = w.trv.Nodes(0)
        For Each name As String In path
            Dim parent As TreeNode = node
            ' Children may not be there yet, so each level is waited for before it is looked up. A
            ' name that never appears leaves the test in WaitFor.
            WaitFor(Function() parent.Nodes.Cast(Of TreeNode)().Any(Function(n) n.Text = name))
            node = parent.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = name)
        Next
        w.trv.Focus()
        w.trv.SelectedNode = node
        ' The list counts as loaded once its label reads "Objects (..." and the second status
        ' label is hidden again.
        WaitFor(Function() w.lbl_lst.Text.StartsWith("Objects (") AndAlso Not w.lbl_status2.Visible)
        Return node
    End Function

    Private Shared Function RowOf(ByVal w As Global.LEX.lex, ByVal dnStart As String) As Integer
        ' Gives the index in lstCache of the first row whose DN (the item's Tag) starts with
        ' dnStart, ignoring case, or -1. Since it is a prefix match, "CN=dave\0ADEL:" finds a
        ' tombstone whose DN carries more after that text.
        Return w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().ToList().FindIndex(Function(c) CStr(c.sortItem.Tag).StartsWith(dnStart, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' Lists the container at path (again, while the trial limitation hides the row), selects the
    ''' row whose DN starts with dnStart in the focused list, as a click does, and waits for its
    ''' attributes (a picker has none).
    ''' </summary>
    Private Shared Sub SelectRow(ByVal w As Global.LEX.lex, ByVal dnStart As String, ByVal ParamArray path() As String)
        ' The node is set to Nothing first so that setting it again reselects and relists the
        ' container; the loop repeats until the row is present, with no count limit of its own.
        Do
            w.trv.SelectedNode = Nothing
            SelectNode(w, path)
        Loop Until RowOf(w, dnStart) >= 0
        w.lst.Focus()
        ' Clearing first leaves exactly one selected row, which is the row the following wait
        ' expects the attributes for. The index from RowOf is used directly as the list row.
        w.lst.SelectedIndices.Clear()
        w.lst.Items(RowOf(w, dnStart)).Selected = True
        ' A picker window (selectMode) has no attribute pane to wait for; otherwise the wait ends
        ' when the attribute pane shows this DN and AttSettled reports it done.
        If Not w.selectMode Then WaitFor(Function() CStr(w.attObj).StartsWith(dnStart, StringComparison.OrdinalIgnoreCase) AndAlso AttSettled(w))
    End Sub

    Private Shared Function OpenForm(Of T As Form)() As T
        ' Waits for a visible form of type T and returns the first visible one; hidden forms of
        ' the same type are skipped.
        WaitFor(Function() Application.OpenForms.OfType(Of T)().Any(Function(f) f.Visible))
        Return Application.OpenForms.OfType(Of T)().First(Function(f) f.Visible)
    End Function

    ''' <summary>Answers LEX's message boxes with their right button (OK or No), any other dialog by closing it.</summary>
    Private Shared Sub Ok(ByVal f As Form)
        If TypeOf f Is Global.LEX.dlg_msgbox Then CType(f, Global.LEX.dlg_msgbox).btn_right.PerformClick() Else f.Close()
    End Sub

    ' --- connect -----------------------------------------------------------------------------

    <Fact>
    Public Sub Connect_shows_the_domain_with_AD_icons_and_columns()
        OnUi(Sub()
                 Dim w = OpenAD()
                 Try
                     Assert.Equal(2, w.dirType)
                     Assert.True(w.gotSchema)
                     ' The root shows the AD icon, the tombstone container the bin, users and groups the
                     ' icons of a Windows 2008 domain (the level Samba reports).
                     Assert.Equal(2, w.trv.Nodes(0).ImageIndex)
                     ' SelectNode returns the node, so the tombstone container's icon is checked
                     ' after that container is listed.
                     Assert.Equal(20, SelectNode(w, "Deleted Objects").ImageIndex)
                     SelectNode(w, "LexTest")
                     Dim rows = w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().Select(Function(c) c.sortItem).ToList()
                     ' All is true on an empty sequence, so this check alone would pass with no
                     ' user rows; the group check below throws in First if no group row is listed.
                     Assert.True(rows.Where(Function(r) r.ToolTipText = "user").All(Function(r) r.ImageIndex = 21))
                     Assert.Equal(22, rows.First(Function(r) r.ToolTipText = "group").ImageIndex)
                     ' The attribute pane's last column tells indexed attributes of the AD schema.
                     Assert.Equal("Idx", w.column_op_idx.Text)
                 Finally
                     ' CloseAll runs in Finally so a failed assertion leaves no window open for
                     ' the next test.
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- detect -------------------------------------------------------------------------------

    <Fact>
    Public Sub Detect_finds_the_domain_controller_as_the_logon_user_and_fills_the_connect_dialog()
        ' The Windows logon: its logon server, and the logon session's user (README, stand-ins).
        Dim logon = {"LOGONSERVER", "\\localhost", "LEX_LOGON_USER", "alice@CORP.EXAMPLE", "LEX_LOGON_PASSWORD", "Passw0rd!User"}
        ' logon holds name/value pairs, so stepping by 2 sets each variable from the next element.
        For i As Integer = 0 To logon.Length - 1 Step 2
            Environment.SetEnvironmentVariable(logon(i), logon(i + 1))
        Next
        OnUi(Sub()
                 Try
                     Dim w = HelpUpdateTests.OpenWindow()
                     Dim con As New Global.LEX.dlg_connect(w)
                     con.Show()
                     WithDialogs(Sub() con.btn_detect.PerformClick(),
                                 Sub(f)
                                     ' Only the detect dialog is handled here; any other dialog
                                     ' that opens is answered through Ok.
                                     If TypeOf f IsNot Global.LEX.dlg_connect_detect Then Ok(f) : Exit Sub
                                     ' Picks the first server once the search (on the dialog's own timer) has listed it.
                                     Dim d = CType(f, Global.LEX.dlg_connect_detect)
                                     ' Polling every 200 ms; the timer stops itself before
                                     ' selecting so OK is clicked only once, on the first listed
                                     ' server.
                                     Dim pick As New Windows.Forms.Timer With {.Interval = 200}
                                     AddHandler pick.Tick, Sub()
                                                               If d.lst_ad.Items.Count = 0 Then Exit Sub
                                                               pick.Stop()
                                                               d.lst_ad.Items(0).Selected = True
                                                               d.btn_ok.PerformClick()
                                                           End Sub
                                     pick.Start()
                                 End Sub)
                     ' ToLower makes the server name check independent of the case the detection
                     ' reports.
                     Assert.Equal("dc1.corp.example", con.txt_server.Text.ToLower())
                     Assert.Equal(AdBase, con.txt_base.Text)
                     ' The current-credentials box is expected checked because the logon user and
                     ' password were set in the environment above.
                     Assert.True(con.chk_current_creds.Checked)
                 Finally
                     CloseAll()
                     ' Setting a variable to Nothing removes it from the process, so later tests
                     ' do not see the fake logon.
                     For i As Integer = 0 To logon.Length - 1 Step 2
                         Environment.SetEnvironmentVariable(logon(i), Nothing)
                     Next
                 End Try
             End Sub)
    End Sub

    ' --- permissions -------------------------------------------------------------------------

    <Fact>
    Public Sub Permissions_list_every_ACE_and_an_added_one_is_on_the_server()
        ' The user, the group SID and the DACL before the change are read with the command-line
        ' tools, outside the UI, to have a server-side reference.
        Dim dn = NewUser("adacl", "Passw0rd!User")
        Dim groupSid = Sid(GroupDn)
        Dim before = Descriptor(dn).DiscretionaryAcl
        OnUi(Sub()
                 Dim w = OpenAD()
                 Try
                     SelectRow(w, dn, "LexTest")
                     w.mnu_edit_perm.PerformClick()
                     Dim ed = OpenForm(Of Global.LEX.dlg_editbox)()
                     ' Every entry of the DACL is a row, none an error row (object ACEs included).
                     Assert.Equal(before.Count, ed.lst_perm.Items.Count)
                     ' "!!!" is the text the test treats as an error row; none may appear.
                     Assert.DoesNotContain(ed.lst_perm.Items.Cast(Of ListViewItem)(), Function(r) r.Text = "!!!")
                     Assert.Contains(ed.lst_perm.Items.Cast(Of ListViewItem)(), Function(r) r.SubItems(2).Text = "[ Self ]")

                     ' Add: read property (all properties) for LexGroup
                     ed.btn_ace_add.PerformClick()
                     Dim ace = OpenForm(Of Global.LEX.dlg_editbox_ace)()
                     ace.chk_readprop.Checked = True
                     ace.txt_trustee.Text = GroupDn
                     ace.btn_ok.PerformClick()
                     ' A disposed ACE dialog means OK accepted the entry; the list then has one
                     ' row more than the DACL had.
                     Assert.True(ace.IsDisposed)
                     Assert.Equal(before.Count + 1, ed.lst_perm.Items.Count)
                     ' Only this OK writes the descriptor back, which the checks after the UI
                     ' block read from the server.
                     ed.btn_ok.PerformClick()
                     Assert.True(ed.IsDisposed)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
        Try
            ' Read after all windows are closed, so the count and the new ACE reflect what was
            ' written.
            Dim after = Descriptor(dn).DiscretionaryAcl.Cast(Of GenericAce)().ToList()
            Assert.Equal(before.Count + 1, after.Count)
            ' A read-property right for all properties carries no object type, so it is expected
            ' as a CommonAce, allowed, for the group's SID, with mask &H10 (read property).
            Assert.Contains(after, Function(a) TypeOf a Is CommonAce AndAlso CType(a, CommonAce).AceQualifier = AceQualifier.AccessAllowed AndAlso
                                                CType(a, CommonAce).SecurityIdentifier = groupSid AndAlso CType(a, CommonAce).AccessMask = &H10)
        Finally
            ' The user is removed even when an assertion fails, so the next run's NewUser starts
            ' clean.
            Ad("ldapdelete", """" & dn & """")
        End Try
    End Sub

    ' --- undelete ----------------------------------------------------------------------------

    <Fact>
    Public Sub Undelete_brings_the_deleted_user_back_to_its_container()
        Dim dave As String = "CN=dave," & LexTest
        ' dave is a tombstone as start.sh leaves him.
        Ad("ldapdelete", """" & dave & """")
        OnUi(Sub()
                 Dim w = OpenAD()
                 Try
                     ' A deleted entry's RDN becomes the name, "\0ADEL:" and more, so the row is
                     ' found by that prefix in the Deleted Objects container.
                     SelectRow(w, "CN=dave\0ADEL:", "Deleted Objects")
                     w.mnu_edit_undelete.PerformClick()
                     Dim prep = OpenForm(Of Global.LEX.dlg_undelete_prepare)()
                     ' The restore to the original container is the preselected choice.
                     Assert.True(prep.rdb_orig.Checked)
                     prep.btn_ok.PerformClick()
                     Dim result = OpenForm(Of Global.LEX.mod_undelete_result)()
                     ' The text is searched in both the form's texts and the first row's third
                     ' column, so it may appear in either.
                     Assert.Contains("Reanimated here: " & LexTest, AllText(result) & result.lst.Items(0).SubItems(2).Text)
                     Assert.Equal(dave, CStr(result.lst.Items(0).Tag))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
        Try
            ' The restored entry must be readable again at its old DN on the server.
            Assert.Contains("sAMAccountName: dave", Ad("ldapsearch", "-LLL -s base -b """ & dave & """ sAMAccountName").Item2)
        Finally
            ' Deleting again leaves a tombstone, the state the next run starts from.
            Ad("ldapdelete", """" & dave & """")
        End Try
    End Sub

    ' --- set password ------------------------------------------------------------------------

    <Fact>
    Public Sub Set_password_over_LDAPS_lets_the_user_bind_and_a_rejected_one_ends_in_the_write_error()
        Dim dn = NewUser("adpass", "Passw0rd!User")
        Try
            OnUi(Sub()
                     Dim w As Global.LEX.lex = Nothing
                     ' The test CA is unknown here: the certificate dialog is answered with Ignore.
                     Dim certs = WithDialogs(Sub() w = OpenAD(True),
                                             Sub(f) If TypeOf f Is Global.LEX.dlg_msgbox_cert Then CType(f, Global.LEX.dlg_msgbox_cert).btn_ignore.PerformClick() Else f.Close())
                     Try
                         Assert.True(w.ldapConInfo.ldapSSL)
                         Assert.Contains(certs, Function(s) s.Contains("certificate"))
                         ' The refused password goes first, then the accepted one; the row is
                         ' reselected for each round since the window relists in between.
                         For Each pw As String In {"abc", "N3w-Pass.word"}
                             SelectRow(w, dn, "LexTest")
                             w.mnu_edit_password.PerformClick()
                             Dim dlg = OpenForm(Of Global.LEX.dlg_pass_set)()
                             dlg.txt_pw_new.Text = pw
                             dlg.txt_pw_confirm.Text = pw
                             Dim seen = WithDialogs(Sub() dlg.btn_ok.PerformClick(), AddressOf Ok)
                             Assert.True(dlg.IsDisposed)
                             If pw = "abc" Then
                                 ' The domain's policy refuses the short password.
                                 Assert.Single(seen)
                                 ' The asserted message keeps the two spaces before the attribute
                                 ' name as written.
                                 Assert.Contains("Could not write attribute  <unicodePwd>", seen(0))
                                 Assert.Contains("Constraint Violation", seen(0))
                             Else
                                 ' A password the policy accepts closes the dialog without any
                                 ' message.
                                 Assert.Empty(seen)
                             End If
                         Next
                     Finally
                         CloseAll()
                     End Try
                 End Sub)
            ' A simple bind as the new user with the new password reading the root DSE (empty
            ' base, base scope) returns exit code 0 only if the password was stored.
            Assert.Equal(0, Ad("ldapsearch", "-LLL -s base -b """" dnsHostName", "", "adpass@corp.example", "N3w-Pass.word").Item1)
        Finally
            Ad("ldapdelete", """" & dn & """")
        End Try
    End Sub

    ' --- resolve SIDs ------------------------------------------------------------------------

    <Fact>
    Public Sub Resolve_SIDs_turns_the_SID_values_into_DNs()
        OnUi(Sub()
                 Dim w = OpenAD()
                 Try
                     Dim alice As String = "CN=alice," & LexTest
                     SelectRow(w, alice, "LexTest")
                     ' rows is taken before the resolve and read after it, so the assertions
                     ' expect the resolve to rewrite these same items rather than add new ones.
                     Dim rows = w.att.Items.Cast(Of ListViewItem)().ToList()
                     Dim tokenGroups = rows.First(Function(r) r.Text = "tokenGroups")
                     Assert.StartsWith("S-1-5-21-", rows.First(Function(r) r.Text = "objectSid").SubItems(1).Text)
                     ' The Enabled state is checked while the menu is open, then the menu is
                     ' closed before the item is clicked.
                     w.mnu_addons.ShowDropDown()
                     Assert.True(w.mnu_tools_currentsidresolve.Enabled)
                     w.mnu_addons.HideDropDown()
                     w.mnu_tools_currentsidresolve.PerformClick()
                     ' objectSid of the entry itself resolves to that entry's own DN.
                     Assert.Equal(alice, rows.First(Function(r) r.Text = "objectSid").SubItems(1).Text)
                     ' alice's groups, LexGroup among them, as DNs
                     Assert.Contains(GroupDn, CType(tokenGroups.SubItems(1).Tag, Object()).Cast(Of Object)().Select(Function(v) CStr(v)))
                     Assert.Equal(5, tokenGroups.SubItems(w.CLM_SIZE).Tag(0))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- linked attributes, adjust page size ----------------------------------------------

    <Fact>
    Public Sub Linked_attribute_pairs_of_AD_come_from_the_schema()
        OnUi(Sub()
                 Dim w = OpenAD()
                 Try
                     w.mnu_tools_options.PerformClick()
                     Dim o = OpenForm(Of Global.LEX.dlg_options)()
                     o.tbc.SelectedTab = o.tab_linked
                     ' Linked attributes are turned on before the AD button is clicked.
                     o.chk_linked.Checked = True
                     Dim pairs As New List(Of String)
                     WithDialogs(Sub() o.btn_linked_ADS.PerformClick(),
                                 Sub(f)
                                     Dim dlg = CType(f, Global.LEX.dlg_linked_attribs)
                                     ' Reset (answered Yes) reads the pairs from the schema's linkIDs.
                                     WithDialogs(Sub() dlg.btn_reset.PerformClick(), Sub(m) CType(m, Global.LEX.dlg_msgbox).btn_left.PerformClick())
                                     For Each r As ListViewItem In dlg.lst.Items
                                         ' Each pair is read from the second and third columns as
                                         ' "forward/back".
                                         pairs.Add(r.SubItems(1).Text & "/" & r.SubItems(2).Text)
                                     Next
                                     ' Cancel leaves the pairs list unsaved; the options dialog is
                                     ' closed without OK as well.
                                     dlg.btn_cancel.PerformClick()
                                 End Sub)
                     ' member/memberOf is LEX's default; manager/directReports is one of the schema's.
                     Assert.Contains("member/memberOf", pairs)
                     Assert.Contains("manager/directReports", pairs)
                     o.Close()
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Adjust_takes_the_maximum_page_size_of_the_domain()
        OnUi(Sub()
                 Dim w = OpenAD()
                 Try
                     w.mnu_tools_options.PerformClick()
                     Dim o = OpenForm(Of Global.LEX.dlg_options)()
                     o.tbc.SelectedTab = o.tab_ldap_settings
                     ' Paged results are turned off first, so the checked box afterwards shows
                     ' that Adjust turned them on.
                     o.chk_pagedresults.Checked = False
                     Assert.True(o.btn_adjust.Enabled)
                     o.btn_adjust.PerformClick()
                     Assert.True(o.chk_pagedresults.Checked)
                     ' The page size expected is the test domain's maximum, 1000.
                     Assert.Equal("1000", o.txt_pagesize.Text)
                     o.Close()
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- Global Catalog search ----------------------------------------------------------------

    <Fact>
    Public Sub GC_search_asks_the_global_catalog_with_the_empty_base()
        OnUi(Sub()
                 Dim w = OpenAD()
                 Try
                     ' The windows open before the search are kept so the result window is found
                     ' as the one new lex window.
                     Dim before = Application.OpenForms.OfType(Of Global.LEX.lex)().ToList()
                     Dim dlg As New Global.LEX.dlg_search(w, AdBase, "domainDNS", True)
                     dlg.Visible = True
                     ' The global catalog option must be visible for this AD connection.
                     Assert.True(dlg.chk_gc.Visible)
                     dlg.chk_gc.Checked = True
                     dlg.txt_filter.Text = "(|(sAMAccountName=bob)(sAMAccountName=carol))"
                     dlg.btn_search.PerformClick()
                     ' The search dialog closes and the results open in a new window, which is
                     ' waited for before it is checked.
                     WaitFor(Function() dlg.IsDisposed AndAlso Application.OpenForms.OfType(Of Global.LEX.lex)().Except(before).Any(Function(l) l.Visible))
                     Dim r = Application.OpenForms.OfType(Of Global.LEX.lex)().Except(before).First()
                     ' 3268 is the global catalog port; the empty base searches the whole catalog
                     ' rather than the domain.
                     Assert.Equal("3268", r.ldapConInfo.ldapPort)
                     Assert.Equal("", r.ldapConInfo.ldapBase)
                     ' The filter matches two users, so exactly two rows are listed.
                     Assert.Equal(2, r.lstCache.Count)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- the filter editor's SID editor -------------------------------------------------------

    <Fact>
    Public Sub SID_editor_takes_the_objectSid_of_the_browsed_object()
        ' Kept outside the UI block so the filter can be checked against the server after all
        ' windows are closed.
        Dim filter As String = ""
        OnUi(Sub()
                 Dim w = OpenAD()
                 Dim fac As Global.LEX.dlg_filterfac = Nothing
                 Try
                     w.mnu_tools_openfilterfac.PerformClick()
                     fac = OpenForm(Of Global.LEX.dlg_filterfac)()
                     Dim ed As New Global.LEX.dlg_filterfac_edit(False, w, fac, Nothing, "objectSid", "=", "", "")
                     ed.Visible = True
                     ' the well-known SIDs are read from the configuration partition
                     Assert.Contains("Authenticated Users", ed.cmb_sid.Items.Cast(Of Object)().Select(Function(i) CStr(i)))
                     WithDialogs(Sub() ed.btn_sid_br.PerformClick(),
                                 Sub(f)
                                     ' The picker is a lex window in select mode, so SelectRow
                                     ' does not wait for attributes there.
                                     Dim picker = CType(f, Global.LEX.lex)
                                     SelectRow(picker, GroupDn, "LexTest")
                                     picker.btn_ok.PerformClick()
                                 End Sub)
                     ' The SID text must equal the group's objectSid as the command-line tool
                     ' reads it.
                     Assert.Equal(Sid(GroupDn).Value, ed.txt_sid.Text)
                     filter = ed.txt_filter.Text
                     ed.Close()
                 Finally
                     ' fac is Nothing when the filter editor never opened, and may already be
                     ' closed.
                     If fac IsNot Nothing AndAlso Not fac.IsDisposed Then fac.Close()
                     CloseAll()
                 End Try
             End Sub)
        ' "1.1" asks for no attributes, so -LLL output is just the dn line; equality means the
        ' built filter matches exactly the group in OU=LexTest.
        Assert.Equal("dn: " & GroupDn, Ad("ldapsearch", "-LLL -o ldif-wrap=no -b """ & LexTest & """ """ & filter & """ 1.1").Item2.Trim())
    End Sub

End Class
