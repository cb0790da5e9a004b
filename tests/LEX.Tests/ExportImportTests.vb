Imports System.IO
Imports System.Xml.Linq

' Export the object list and the attributes of an entry, import an LDIF file, run through the main window's Tools menu and the dialogs it opens.
Public Class ExportImportTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own directory, because xUnit builds a new instance of the class for every
    ''' test. The "N" format gives the GUID as 32 hex digits with no hyphens, so runs side by side
    ''' never share a folder.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "lex-exim-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' The directory must exist before any export writes to it; the tests add their own subfolders,
    ''' such as photos and Values, below it.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    ''' <summary>
    ''' The recursive delete also removes the subfolders the tests create. xUnit calls this after
    ''' each test, whether it passed or failed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ' --- shared steps of these tests -----------------------------------------------------------

    ''' <summary>
    ''' The program's first window, connected as admin (OpenAdmin starts it as a new program run),
    ''' with the export settings LEX keeps between runs at their defaults.
    ''' </summary>
    Private Shared Function Open(ByVal ParamArray extra() As String) As Global.LEX.lex
        ' The export settings are set after OpenAdmin returns, so every test starts its dialogs
        ' from the same values whatever an earlier test chose. In particular, the extension dialog
        ' starts at "txt" and no column is file-linked.
        Dim w = OpenAdmin(extra)
        Global.LEX.lexv.G_export_append = False
        Global.LEX.lexv.G_export_header = True
        Global.LEX.lexv.G_export_hex = False
        Global.LEX.lexv.G_export_ldapadd = False
        Global.LEX.lexv.G_export_filelink = New String() {}
        Global.LEX.lexv.G_export_extension = "txt"
        Global.LEX.lexv.G_export_shortname = True
        Global.LEX.lexv.G_export_relativepaths = True
        Global.LEX.lexv.G_export_arraysep = False
        Return w
    End Function

    ''' <summary>Selects the tree node below the root called name, as a click does, and waits for the list.</summary>
    Private Shared Sub SelectNode(ByVal w As Global.LEX.lex, ByVal name As String)
        Dim root As TreeNode = w.trv.Nodes(0)
        ' First throws if no child has the text yet, so the lookup waits until the root has a
        ' child called name. Setting SelectedNode then runs the same selection handling as a
        ' click.
        WaitFor(Function() root.Nodes.Cast(Of TreeNode)().Any(Function(n) n.Text = name))
        w.trv.SelectedNode = root.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = name)
        ' The list counts as ready only when both hold: its label reads "Objects (…" and the
        ' second status label is hidden.
        WaitFor(Function() w.lbl_lst.Text.StartsWith("Objects (") AndAlso Not w.lbl_status2.Visible)
    End Sub

    ''' <summary>The list rows that are not trial-marked, by DN.</summary>
    Private Shared Function Shown(ByVal w As Global.LEX.lex) As List(Of String)
        ' Rows come in lstCache order, and each row's DN is read from sortItem.Tag. Only a row
        ' whose Tag is exactly "TRIAL" is dropped.
        Return w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().Select(Function(c) CStr(c.sortItem.Tag)).Where(Function(dn) dn <> "TRIAL").ToList()
    End Function

    ''' <summary>Lists the container again (as F5 in the list does) until the trial mark does not hide dn.</summary>
    Private Shared Sub ShowEntry(ByVal w As Global.LEX.lex, ByVal node As String, ByVal dn As String)
        SelectNode(w, node)
        ' Each pass lists the container again and waits for the same ready condition as SelectNode
        ' before it checks for dn once more.
        Do Until Shown(w).Contains(dn)
            w.show_new_lst()
            WaitFor(Function() w.lbl_lst.Text.StartsWith("Objects (") AndAlso Not w.lbl_status2.Visible)
        Loop
    End Sub

    ''' <summary>
    ''' Walks depth-first with each parent before its children, so controls nested inside containers
    ''' are found as well.
    ''' </summary>
    Private Shared Iterator Function Controls(ByVal c As Control) As IEnumerable(Of Control)
        For Each child As Control In c.Controls
            Yield child
            For Each inner As Control In Controls(child)
                Yield inner
            Next
        Next
    End Function

    ''' <summary>
    ''' Answers the dialogs an export or import opens: the file dialog gets fileName typed and its
    ''' Save/Open button pressed; any other dialog (an error) is closed.
    ''' </summary>
    Private Shared Function Answer(ByVal fileName As String) As Action(Of Form)
        Return Sub(f As Form)
                   ' A dialog counts as the file dialog only if it has an editable ComboBox; the
                   ' first one found depth-first is used as the name box. First throws if the
                   ' dialog has no button labelled Save or Open.
                   Dim nameBox = Controls(f).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   If nameBox Is Nothing Then
                       f.Close()
                   Else
                       nameBox.Text = fileName
                       Controls(f).OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                   End If
               End Sub
    End Function

    ''' <summary>Opens Tools > Directory Export - Object List, lets setup choose, exports to fileName.</summary>
    Private Shared Sub ExportList(ByVal w As Global.LEX.lex, ByVal setup As Action(Of Global.LEX.dlg_export_lst), ByVal fileName As String)
        ' Single fails unless exactly one export-list dialog is open. setup runs before the export
        ' button, so the chosen format and separator are in effect.
        w.mnu_tools_export_lst.PerformClick()
        Dim dlg = Application.OpenForms.OfType(Of Global.LEX.dlg_export_lst)().Single()
        setup(dlg)
        Dim seen = WithDialogs(Sub() dlg.btn_export.PerformClick(), Answer(fileName))
        ' Only the file dialog is expected; an error box would raise the count, and the joined
        ' list shows what did appear.
        Assert.True(seen.Count = 1, String.Join(" / ", seen))
        ' After a successful export the dialog is expected to have closed and disposed itself.
        Assert.True(dlg.IsDisposed, "the export dialog stays open")
    End Sub

    ''' <summary>The cell texts of a row of the Excel stand-in's file, empty cells included.</summary>
    Private Shared Function Cells(ByVal row As XElement) As List(Of String)
        Dim ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        Dim result As New List(Of String)
        For Each c As XElement In row.Elements(ss + "Cell")
            ' ss:Index is a 1-based column number, so each Cell is expected to carry it. Empty
            ' strings are padded in until idx-1 items exist. Example: cells with Index 1 and 3
            ' give {"a", "", "c"}. Empty cells after the last one are not added.
            Dim idx As Integer = CInt(c.Attribute(ss + "Index").Value)
            Do While result.Count < idx - 1
                result.Add("")
            Loop
            result.Add(c.Element(ss + "Data").Value)
        Next
        Return result
    End Function

    ''' <summary>Deletes the entries a test made (ldapdelete as admin; missing ones are skipped).</summary>
    Private Shared Sub LdapDelete(ByVal ParamArray dns() As String)
        ' -c makes ldapdelete go on after a DN fails, such as one that does not exist, and each DN
        ' is passed as its own quoted argument. The output is read and then discarded, and the
        ' exit code is not checked.
        Dim psi As New ProcessStartInfo("ldapdelete", "-x -c -H ldap://" & LdapServer & " -D " & Admin & " -w " & AdminPass & " """ & String.Join(""" """, dns) & """")
        psi.UseShellExecute = False
        psi.RedirectStandardError = True
        ' Standard error is read to the end before WaitForExit, so the child cannot block on a
        ' full pipe while the test waits for it.
        Using p As Process = Process.Start(psi)
            p.StandardError.ReadToEnd()
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>Opens Tools > Directory Import - LDIF, picks ldifFile in the file dialog it opens at once, imports.</summary>
    Private Shared Function Import(ByVal w As Global.LEX.lex, ByVal ldifFile As String, ByVal strict As Boolean) As String
        ' The file dialog opens as soon as the menu is clicked. The click, the dialog lookup and
        ' the wait for the read message therefore all run inside WithDialogs, where Answer can
        ' respond. dlg is declared outside the lambda so the steps after it can use it.
        Dim dlg As Global.LEX.dlg_import = Nothing
        Dim seen = WithDialogs(Sub()
                                   w.mnu_tools_import.PerformClick()
                                   dlg = Application.OpenForms.OfType(Of Global.LEX.dlg_import)().Single()
                                   WaitFor(Function() dlg.txt_output.Text.Contains("Successfully read LDIF content"))
                               End Sub, Answer(ldifFile))
        Assert.True(seen.Count = 1, String.Join(" / ", seen))
        ' chk_notlax checked means strict mode, in which an error stops the import.
        dlg.chk_notlax.Checked = strict
        dlg.btn_import.PerformClick()
        ' The output is taken before Close is pressed, so the text is captured while the dialog is
        ' still open.
        Dim output As String = dlg.txt_output.Text
        dlg.btn_close.PerformClick()
        Return output
    End Function

    ' --- export the object list ----------------------------------------------------------------

    <Fact>
    Public Sub Object_list_exports_as_csv_xml_ldif_and_xls_with_the_chosen_columns()
        ' Maps each DN to its four exported columns: object name, object type, cn and mail. An
        ' empty string marks an attribute the entry does not have.
        Dim expected As New Dictionary(Of String, String()) From {
            {"ou=sales,ou=people,dc=lex,dc=test", {"sales", "organizationalUnit", "", ""}},
            {"uid=alice,ou=people,dc=lex,dc=test", {"alice", "inetOrgPerson", "Alice Adams", "alice@lex.test"}},
            {"uid=bob,ou=people,dc=lex,dc=test", {"bob", "inetOrgPerson", "Bob Brown", "bob@lex.test"}},
            {"cn=Jürgen Größe,ou=people,dc=lex,dc=test", {"Jürgen Größe", "inetOrgPerson", "Jürgen Größe", ""}}}
        OnUi(Sub()
                 ' The col argument asks for the object-type, cn and mail columns. These are the
                 ' last three fields of each expected row.
                 Dim w = Open("col", "~~objectType~~,cn,mail")
                 Try
                     SelectNode(w, "people")
                     Dim rows = Shown(w)
                     ' The four entries of expected are all the rows the people container lists.
                     Assert.Equal(4, w.lstCache.Count)

                     ExportList(w, Sub(d)
                                       d.btn_txt.PerformClick()
                                       d.cmb_separator.SelectedItem = ","
                                   End Sub, Path.Combine(dir, "people.csv"))
                     Dim csv = File.ReadAllLines(Path.Combine(dir, "people.csv")).ToList()
                     Assert.Equal("Object name,Object type,cn,mail", csv(0))
                     ' Five lines are one header plus the four entries. The row check uses
                     ' Contains, so row order does not matter here. No expected value contains a
                     ' comma, so joining with "," reproduces the CSV line.
                     Assert.Equal(5, csv.Count)
                     For Each dn In rows
                         Assert.Contains(String.Join(",", expected(dn)), csv)
                     Next

                     ' The name is given without an extension, and the file is read back as
                     ' people.xls.
                     ExportList(w, Sub(d) d.btn_xls.PerformClick(), Path.Combine(dir, "people"))
                     Dim ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
                     Dim sheet = XDocument.Load(Path.Combine(dir, "people.xls")).Root.Element(ss + "Worksheet")
                     Assert.Equal("Directory Objects", sheet.Attribute(ss + "Name").Value)
                     ' Each row is padded and cut to exactly four cells, so a row with empty
                     ' trailing cells compares equal to its CSV line. For example, the sales row
                     ' becomes "sales,organizationalUnit,,". The lists are compared in full, so
                     ' the rows must also come in the same order as the CSV.
                     Dim xls = sheet.Descendants(ss + "Row").Select(Function(r) String.Join(",", Cells(r).Concat(Enumerable.Repeat("", 4)).Take(4))).ToList()
                     Assert.Equal(csv, xls)

                     ExportList(w, Sub(d) d.btn_xml.PerformClick(), Path.Combine(dir, "people.xml"))
                     ' Writes one DirectoryObject per entry, with the object name under
                     ' Values/Objectname. An absent cn or mail element counts as the empty string.
                     Dim objects = XDocument.Load(Path.Combine(dir, "people.xml")).Root.Elements("DirectoryObject").ToList()
                     Assert.Equal(4, objects.Count)
                     For Each dn In rows
                         Dim values = objects.Single(Function(o) o.Element("DN").Value = dn).Element("Values")
                         Assert.Equal(expected(dn)(0), values.Element("Objectname").Value)
                         Assert.Equal(expected(dn)(2), If(values.Element("cn")?.Value, ""))
                         Assert.Equal(expected(dn)(3), If(values.Element("mail")?.Value, ""))
                     Next

                     ExportList(w, Sub(d) d.btn_ldif.PerformClick(), Path.Combine(dir, "people.ldif"))
                     Dim ldif = File.ReadAllText(Path.Combine(dir, "people.ldif"))
                     Dim nl As String = Environment.NewLine
                     For Each dn In rows
                         ' A record is its dn line, then any cn and mail lines, then a blank line.
                         ' The object name and type columns are not written; the DoesNotContain
                         ' check below confirms this.
                         Dim record As String = "dn: " & dn & nl
                         ' In LDIF a "::" separator marks a base64 value. The non-ASCII cn is
                         ' expected in that form, while its dn line is expected as plain text.
                         If expected(dn)(2) <> "" Then record &= If(dn.StartsWith("cn=J"), "cn:: SsO8cmdlbiBHcsO2w59l", "cn: " & expected(dn)(2)) & nl
                         If expected(dn)(3) <> "" Then record &= "mail: " & expected(dn)(3) & nl
                         Assert.Contains(record & nl, ldif)
                     Next
                     Assert.DoesNotContain("Object", ldif)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Object_list_columns_chosen_for_data_files_get_one_file_per_entry_linked_from_the_ldif()
        OnUi(Sub()
                 ' jpegPhoto is listed as a column so that it can be chosen for export to separate
                 ' files.
                 Dim w = Open("col", "~~objectType~~,cn,jpegPhoto")
                 Try
                     ShowEntry(w, "people", "uid=alice,ou=people,dc=lex,dc=test")
                     w.mnu_tools_export_lst.PerformClick()
                     Dim d = Application.OpenForms.OfType(Of Global.LEX.dlg_export_lst)().Single()
                     d.btn_ldif.PerformClick()
                     ' chk_ldapadd makes each record carry "changetype: add", as the assertion at
                     ' the end expects.
                     d.chk_ldapadd.Checked = True
                     ' Checking jpegPhoto in chl adds it to the shared G_export_filelink array.
                     ' The wait makes sure that change has happened before the extension dialog
                     ' opens.
                     d.chl.SetItemChecked(d.chl.Items.IndexOf("jpegPhoto"), True)
                     WaitFor(Function() Global.LEX.lexv.G_export_filelink.Contains("jpegPhoto"))
                     Dim seen = WithDialogs(Sub() d.btn_file_extension.PerformClick(),
                                            Sub(f)
                                                Dim ext = CType(f, Global.LEX.dlg_export_extension)
                                                ' The extension dialog starts from the "txt" set in
                                                ' Open; the button then shows the new extension in
                                                ' upper case.
                                                Assert.Equal("txt", ext.txt.Text)
                                                ext.txt.Text = "jpg"
                                                ext.btn_ok.PerformClick()
                                            End Sub)
                     Assert.Equal(1, seen.Count)
                     Assert.Contains("JPG", d.btn_file_extension.Text)
                     seen = WithDialogs(Sub() d.btn_export.PerformClick(), Answer(Path.Combine(dir, "photos.ldif")))
                     Assert.True(seen.Count = 1, String.Join(" / ", seen))

                     ' The data file goes into a folder named after the LDIF file without its
                     ' extension. The file is named from the entry's RDN value, the attribute in
                     ' brackets, and the chosen extension.
                     Dim photo = Path.Combine(dir, "photos", "alice[jpegPhoto].jpg")
                     ' The file must hold exactly the bytes of the directory value; the literal is
                     ' compared as decoded bytes.
                     Assert.Equal(Convert.FromBase64String("/9j/4AAQSkZJRgABAQD/2Q=="), File.ReadAllBytes(photo))
                     Dim ldif = File.ReadAllText(Path.Combine(dir, "photos.ldif"))
                     Assert.Contains("dn: uid=alice,ou=people,dc=lex,dc=test" & Environment.NewLine & "changetype: add" & Environment.NewLine & "objectClass: inetOrgPerson" & Environment.NewLine & "cn: Alice Adams" & Environment.NewLine & "jpegPhoto:< file://./photos\alice[jpegPhoto].jpg" & Environment.NewLine, ldif)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- export attributes ---------------------------------------------------------------------

    <Fact>
    Public Sub Attribute_export_writes_the_selected_entrys_values_binary_ones_as_hex()
        OnUi(Sub()
                 Dim w = Open()
                 Try
                     ShowEntry(w, "people", "uid=alice,ou=people,dc=lex,dc=test")
                     ' lstCache's index is used as the ListView item index, so the two are
                     ' expected to list rows in the same order.
                     Dim i As Integer = w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().ToList().FindIndex(Function(c) CStr(c.sortItem.Tag).StartsWith("uid=alice,"))
                     ' Clearing the selection first leaves alice as the only selected entry.
                     w.lst.Focus()
                     w.lst.SelectedIndices.Clear()
                     w.lst.Items(i).Selected = True
                     ' The attribute pane is used only once it shows alice's DN and AttSettled
                     ' reports it done.
                     WaitFor(Function() w.attObj = "uid=alice,ou=people,dc=lex,dc=test" AndAlso AttSettled(w))
                     ' The attribute selected in the pane is the one the export dialog checks, as
                     ' the next assertion confirms.
                     w.att.Items.Cast(Of ListViewItem)().First(Function(it) it.Text = "jpegPhoto").Selected = True

                     w.mnu_tools_export_att.PerformClick()
                     Dim d = Application.OpenForms.OfType(Of Global.LEX.dlg_export_att)().Single()
                     Assert.Equal({"jpegPhoto"}, d.chl.CheckedItems.Cast(Of String)().ToArray())
                     ' With chk_hex set, the binary value is written as one run of lowercase hex
                     ' digits with no separators.
                     d.chk_hex.Checked = True
                     Dim seen = WithDialogs(Sub() d.btn_export.PerformClick(), Answer(Path.Combine(dir, "photo.txt")))
                     Assert.True(seen.Count = 1, String.Join(" / ", seen))
                     Assert.Equal("ffd8ffe000104a46494600010100ffd9", File.ReadAllText(Path.Combine(dir, "photo.txt")).Trim())

                     ' All attributes in one text file: each value under its name, binary ones as a hex dump.
                     w.mnu_tools_export_att.PerformClick()
                     d = Application.OpenForms.OfType(Of Global.LEX.dlg_export_att)().Single()
                     ' rdb_all exports every attribute of the entry rather than only the checked
                     ' ones.
                     d.rdb_all.Checked = True
                     seen = WithDialogs(Sub() d.btn_export.PerformClick(), Answer(Path.Combine(dir, "all.txt")))
                     Assert.True(seen.Count = 1, String.Join(" / ", seen))
                     Dim all = File.ReadAllText(Path.Combine(dir, "all.txt"))
                     Assert.StartsWith("uid=alice,ou=people,dc=lex,dc=test", all)
                     ' Attribute names sit on their own CRLF-ended lines. The binary value appears
                     ' as uppercase hex pairs separated by spaces, the same digits as the
                     ' single-value export.
                     Assert.Contains(vbCrLf & "mail" & vbCrLf, all)
                     Assert.Contains("alice@lex.test", all)
                     Assert.Contains("FF D8 FF E0 00 10 4A 46 49 46 00 01 01 00 FF D9", all)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- import an LDIF file -------------------------------------------------------------------

    <Fact>
    Public Sub Ldif_import_adds_modifies_deletes_and_renames_entries()
        Directory.CreateDirectory(Path.Combine(dir, "Values"))
        File.WriteAllText(Path.Combine(dir, "Values", "desc.txt"), "read from a file")
        ' Lines are joined with LF only. The records add a and b, modify a, delete b, and rename a
        ' to c.
        File.WriteAllText(Path.Combine(dir, "changes.ldif"), String.Join(vbLf, {
            "version: 1",
            "",
            "# two new entries, the first with a value from a file",
            "dn: cn=lex-imp-a,ou=groups,dc=lex,dc=test",
            "changetype: add",
            "objectClass: inetOrgPerson",
            "cn: lex-imp-a",
            "sn: A",
            "description:< file://./Values/desc.txt",
            "",
            "dn: cn=lex-imp-b,ou=groups,dc=lex,dc=test",
            "changetype: add",
            "objectClass: inetOrgPerson",
            "cn: lex-imp-b",
            "sn: B",
            "",
            "dn: cn=lex-imp-a,ou=groups,dc=lex,dc=test",
            "changetype: modify",
            "replace: sn",
            "sn: A2",
            "-",
            "add: mail",
            "mail: a@lex.test",
            "-",
            "",
            "dn: cn=lex-imp-b,ou=groups,dc=lex,dc=test",
            "changetype: delete",
            "",
            "dn: cn=lex-imp-a,ou=groups,dc=lex,dc=test",
            "changetype: modrdn",
            "newrdn: cn=lex-imp-c",
            "deleteoldrdn: 1",
            ""}))
        ' The finally block removes all three names even if an assertion fails; names that no
        ' longer exist are skipped.
        Try
            OnUi(Sub()
                     Dim w = Open()
                     Try
                         Dim output = Import(w, Path.Combine(dir, "changes.ldif"), False)
                         ' Two adds, one modify, one delete and one rename; the modrdn record is
                         ' counted under moddn.
                         Assert.Contains("add:2; delete:1; modify:1; moddn:1", output)
                         Assert.Contains("LDAP protocol errors:0; LDIF syntax errors:0; LDIF syntax warnings:0", output)
                     Finally
                         CloseAll()
                     End Try
                 End Sub)
            ' After the UI is closed, the directory itself is searched to check the results.
            Dim found = LdapSearch("ou=groups," & Base, "(cn=lex-imp-*)", "cn", "sn", "mail", "description")
            ' Exactly one dn line is expected, so a is gone, b was deleted and only c remains.
            Assert.Equal("dn: cn=lex-imp-c,ou=groups,dc=lex,dc=test", found.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.StartsWith("dn:")).Single())
            Assert.Contains("sn: A2", found)
            Assert.Contains("mail: a@lex.test", found)
            Assert.Contains("description: read from a file", found)
            ' deleteoldrdn: 1 removes the old cn value from the renamed entry.
            Assert.DoesNotContain("cn: lex-imp-a", found)
        Finally
            LdapDelete("cn=lex-imp-a,ou=groups,dc=lex,dc=test", "cn=lex-imp-b,ou=groups,dc=lex,dc=test", "cn=lex-imp-c,ou=groups,dc=lex,dc=test")
        End Try
    End Sub

    <Fact>
    Public Sub Ldif_lines_the_parser_rejects_are_reported_with_their_line_and_stop_a_strict_import()
        File.WriteAllText(Path.Combine(dir, "bad.ldif"), String.Join(vbCrLf, {
            "dn: cn=lex-bad-a,ou=groups,dc=lex,dc=test",
            "changetype: add",
            "objectClass: inetOrgPerson",
            "cn: lex-bad-a",
            "this line has no colon",
            "sn: A",
            "",
            "dn: cn=lex-bad-b,ou=groups,dc=lex,dc=test",
            "changetype: frobnicate",
            "",
            "dn: cn=lex-bad-none,ou=groups,dc=lex,dc=test",
            "changetype: delete",
            "",
            "dn: cn=lex-bad-c,ou=groups,dc=lex,dc=test",
            "changetype: add",
            "objectClass: inetOrgPerson",
            "cn: lex-bad-c",
            "sn: C",
            "",
            "dn: cn=lex-bad-a,ou=groups,dc=lex,dc=test",
            "changetype: modify",
            "frobnicate: A",
            "",
            "dn: cn=lex-bad-d,ou=groups,dc=lex,dc=test",
            "changetype: add",
            "objectClass: inetOrgPerson",
            "cn: lex-bad-d",
            "sn: D",
            "",
            "dn: cn=lex-bad-c,ou=groups,dc=lex,dc=test",
            "changetype: moddn",
            "newrdn: cn=lex-bad-e",
            "deleteoldrdn: 2",
            "",
            "dn: cn=lex-bad-f,ou=groups,dc=lex,dc=test",
            "changetype: add",
            "objectClass: inetOrgPerson",
            "cn: lex-bad-f",
            "sn: F",
            ""}))
        Try
            OnUi(Sub()
                     Dim w = Open()
                     Try
                         ' Lax (the default): each bad line is reported and the import goes on.
                         Dim output = Import(w, Path.Combine(dir, "bad.ldif"), False)
                         ' CRLF is changed to LF so the multi-line report matches however the
                         ' output ends its lines.
                         Assert.Contains("---> Syntax Error in line 5" & vbLf & "     Valid attrval-spec expected, but no "":"" found" & vbLf & "     Invalid LDIF line: ""this line has no colon""", output.Replace(vbCrLf, vbLf))
                         Assert.Contains("---> Syntax Error in line 9" & vbLf & "     Unknown changetype ""frobnicate"" specifier found", output.Replace(vbCrLf, vbLf))
                         ' Deleting the entry that does not exist gives the single LDAP protocol
                         ' error; the parse errors are counted separately.
                         Assert.Contains("---> LDAP Error in DELETE operation in line 11", output)
                         ' A bad modify spec or deleteoldrdn value ends its own record, not the next one.
                         Assert.Contains("add:4; delete:0; modify:0; moddn:0", output)
                         Assert.Contains("LDAP protocol errors:1; LDIF syntax errors:3", output)
                         ' Splitting on "dn: " counts the found entries; four are expected: a, c,
                         ' d and f. They are deleted before the strict run so that run starts from
                         ' an empty result.
                         Assert.Equal(4, LdapSearch("ou=groups," & Base, "(cn=lex-bad-*)", "cn").Split({"dn: "}, StringSplitOptions.RemoveEmptyEntries).Length)
                         LdapDelete("cn=lex-bad-a,ou=groups,dc=lex,dc=test", "cn=lex-bad-c,ou=groups,dc=lex,dc=test", "cn=lex-bad-d,ou=groups,dc=lex,dc=test", "cn=lex-bad-f,ou=groups,dc=lex,dc=test")

                         ' Strict ("Stop import if errors occur"): the first bad line ends the import.
                         output = Import(w, Path.Combine(dir, "bad.ldif"), True)
                         ' Even record a, whose bad line comes before any other error, adds
                         ' nothing, so the strict import stops before any operation reaches the
                         ' server.
                         Assert.Contains("---> Syntax Error in line 5", output)
                         Assert.DoesNotContain("line 9", output)
                         Assert.Contains("add:0; delete:0; modify:0; moddn:0", output)
                         ' The search must find no lex-bad entry at all.
                         Assert.Equal("", LdapSearch("ou=groups," & Base, "(cn=lex-bad-*)", "cn").Trim())
                     Finally
                         CloseAll()
                     End Try
                 End Sub)
        Finally
            ' Runs even if the test fails partway, so entries from either run do not stay in the
            ' directory.
            LdapDelete("cn=lex-bad-a,ou=groups,dc=lex,dc=test", "cn=lex-bad-c,ou=groups,dc=lex,dc=test", "cn=lex-bad-d,ou=groups,dc=lex,dc=test", "cn=lex-bad-f,ou=groups,dc=lex,dc=test")
        End Try
    End Sub

End Class
