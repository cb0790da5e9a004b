Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports System.Drawing

' Pipes (run a program on the selected DNs, the Pipe Factory) and favourites (add, open,
' organise, sort), run through the main window's menus and the dialogs they open. Pipes and favourites live in the (Mono) registry of the test HOME; each
' test starts with none, as a new user does, and leaves none.
Public Class PipeFavTests
    Implements IDisposable

    Private Const Profile As String = "pipefav-test"

    ' dlg_pipe_edit looks the program up, Windows-style, in the directories of the environment
    ' variable "path" (";"-separated) and keeps the path in lower case: the script sits in a
    ' lower-case directory named there and is called by a name ending in .exe, which runs as given.
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "lexpipe-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly outFile As String
    Private ReadOnly oldPath As String = Environment.GetEnvironmentVariable("path")

    Public Sub New()
        Directory.CreateDirectory(dir)
        outFile = Path.Combine(dir, "out.txt")
        Environment.SetEnvironmentVariable("path", dir)
        ClearStore()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ClearStore()
        Environment.SetEnvironmentVariable("path", oldPath)
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>No pipes, no favourites and no test profile, as on a first start.</summary>
    Private Shared Sub ClearStore()
        If Global.LEX.lexv.G_storePath <> "" Then File.Delete(Global.LEX.lexv.G_storePath & "LEXProfile-" & Profile & ".ini")
        ' Under the key names the program uses: Mono keeps its open keys by these names.
        For Each key As String In {"SOFTWARE\CyviTor\LEX\Pipes\", "SOFTWARE\CyviTor\LEX\Favorites\"}
            Registry.CurrentUser.DeleteSubKeyTree(key, False)
            Registry.CurrentUser.CreateSubKey(key)
        Next
        Global.LEX.lexv.G_favExist = False
    End Sub

    ' --- shared steps of these tests -----------------------------------------------------------

    ''' <summary>The script a pipe runs: each call appends "number of arguments:first argument".</summary>
    Private Sub WriteScript(ByVal name As String)
        Dim script As String = Path.Combine(dir, name)
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$#:$1"" >> '" & outFile & "'" & vbLf)
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
    End Sub

    ''' <summary>
    ''' The program started anew from the command line: its first window, which loads the settings,
    ''' pipes and favourites from the registry; the trial marks counted from the start again. The
    ''' trial's licence reminder that opens beside it is closed, as the user does, so that it does not
    ''' take the focus from the window later.
    ''' </summary>
    Private Shared Function Start() As Global.LEX.lex
        Global.LEX.lexv.G_trialCounter = 0
        Dim w = OpenAdmin()
        For Each nag As Form In Application.OpenForms.OfType(Of Global.LEX.splash_license)().ToList()
            nag.Close()
        Next
        Return w
    End Function

    Private Shared Sub WaitList(ByVal w As Global.LEX.lex)
        WaitFor(Function() w.lbl_lst.Text.StartsWith("Objects (") AndAlso Not w.lbl_status2.Visible)
    End Sub

    ''' <summary>Selects the tree node below the root called name, as a click does, and waits for the list.</summary>
    Private Shared Sub SelectNode(ByVal w As Global.LEX.lex, ByVal name As String)
        Dim root As TreeNode = w.trv.Nodes(0)
        WaitFor(Function() root.Nodes.Cast(Of TreeNode)().Any(Function(n) n.Text = name))
        w.trv.SelectedNode = root.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = name)
        WaitList(w)
    End Sub

    ''' <summary>Selects the first count list rows the trial mark leaves readable; returns their DNs.</summary>
    Private Shared Function SelectRows(ByVal w As Global.LEX.lex, ByVal count As Integer) As List(Of String)
        Dim rows = Enumerable.Range(0, w.lst.Items.Count).Where(Function(i) CStr(w.lst.Items(i).Tag) <> "TRIAL").Take(count).ToList()
        w.lst.SelectedIndices.Clear()
        For Each i As Integer In rows
            w.lst.Items(i).Selected = True
        Next
        Focus(w, w.lst)
        Return rows.Select(Function(i) CStr(w.lst.Items(i).Tag)).ToList()
    End Function

    ''' <summary>The user clicks into the window's control: the window becomes the active one, the control gets the focus.</summary>
    Private Shared Sub Focus(ByVal w As Global.LEX.lex, ByVal c As Control)
        w.Activate()
        c.Focus()
    End Sub

    Private Shared Function Texts(ByVal items As ToolStripItemCollection, Optional ByVal from As Integer = 0) As List(Of String)
        Return items.Cast(Of ToolStripItem)().Skip(from).Select(Function(i) i.Text).ToList()
    End Function

    Private Shared Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    ''' <summary>Raises a control's event as the control does, through its On... method, to the handlers joined to it.</summary>
    Private Shared Sub Raise(ByVal target As Object, ByVal method As String, ByVal ParamArray args() As Object)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Sub

    ''' <summary>Types text into the label editor of the node being renamed and ends the edit with Enter.</summary>
    Private Shared Sub TypeLabel(ByVal trv As TreeView, ByVal text As String)
        Dim box As TextBox = trv.Controls.OfType(Of TextBox)().First(Function(b) b.Visible)
        box.Text = text
        trv.SelectedNode.EndEdit(False)
    End Sub

    ''' <summary>Drags node in a tree and drops it onto target.</summary>
    Private Shared Sub DragOnto(ByVal trv As TreeView, ByVal node As TreeNode, ByVal target As TreeNode)
        Dim drop As Point = trv.PointToScreen(New Point(target.Bounds.X + 5, target.Bounds.Y + target.Bounds.Height \ 2))
        Raise(trv, "OnDragDrop", New DragEventArgs(New DataObject(node), 0, drop.X, drop.Y, DragDropEffects.Move, DragDropEffects.Move))
    End Sub

    ''' <summary>Tools > Pipe Factory > Add...: a pipe named label for the command script, then OK; returns the messages seen.</summary>
    Private Shared Function AddPipe(ByVal w As Global.LEX.lex, ByVal label As String, ByVal script As String) As List(Of String)
        w.mnu_tools_pipefac.PerformClick()
        Dim fac = OpenForm(Of Global.LEX.dlg_pipe)()
        Dim seen = WithDialogs(Sub() fac.btn_add.PerformClick(),
                               Sub(f)
                                   If TypeOf f Is Global.LEX.dlg_pipe_edit Then
                                       Dim ed = CType(f, Global.LEX.dlg_pipe_edit)
                                       ed.txt_script.Text = script
                                       ed.txt_name.Text = label
                                       ' after this answer returns, so that a message OK opens is answered too
                                       ed.BeginInvoke(New MethodInvoker(Sub()
                                                                            ed.btn_ok.PerformClick()
                                                                            If ed.Visible Then ed.btn_cancel.PerformClick()
                                                                        End Sub))
                                   Else
                                       CType(f, Global.LEX.dlg_msgbox).btn_right.PerformClick()
                                   End If
                               End Sub)
        fac.btn_ok.PerformClick()
        Return seen.Skip(1).ToList()   ' the messages, after the edit dialog itself
    End Function

    ''' <summary>
    ''' The menu opens (its DropDownOpening event) and the item labelled label is clicked in it (the
    ''' menu's DropDownItemClicked event), as the menu raises them, to whichever handlers are joined.
    ''' </summary>
    Private Shared Sub ClickIn(ByVal menu As ToolStripMenuItem, ByVal label As String)
        Raise(menu, "OnDropDownShow", EventArgs.Empty)
        Dim item = menu.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = label)
        Assert.True(item.Enabled)
        Raise(menu, "OnDropDownItemClicked", New ToolStripItemClickedEventArgs(item))
    End Sub

    ''' <summary>
    ''' OK in the "Add to Favorites" dialog that the add just opened. A window without a profile asks
    ''' for one first: with saveProfile it is saved as Profile, else the question is cancelled.
    ''' </summary>
    Private Shared Sub ConfirmFavourite(Optional ByVal saveProfile As Boolean = False)
        Dim dlg = OpenForm(Of Global.LEX.fav_create_dialog)()
        WithDialogs(Sub() dlg.btn_ok.PerformClick(),
                    Sub(f)
                        Dim save = CType(f, Global.LEX.dlg_profile_save)
                        If saveProfile Then
                            save.cmb_prof.Text = Profile
                            save.btn_ok.PerformClick()
                        Else
                            save.btn_cancel.PerformClick()
                        End If
                    End Sub)
    End Sub

    ' --- pipes ----------------------------------------------------------------------------

    <Fact>
    Public Sub Pipe_made_in_the_factory_is_in_three_menus_runs_once_per_DN_and_leaves_them_when_deleted()
        WriteScript("logdn.exe")
        OnUi(Sub()
                 Dim w = Start()
                 Try
                     Assert.Empty(AddPipe(w, "Log DN", "logdn.exe"))
                     Assert.Equal({"Log DN"}, Texts(w.mnu_tools_pipefac.DropDownItems))
                     Assert.Equal({"Log DN"}, Texts(w.ctx_trv_pipe.DropDownItems))
                     Assert.Equal({"Log DN"}, Texts(w.ctx_lst_pipe.DropDownItems))

                     ' two entries of the list, through the list's context menu "Pipe to..."
                     SelectNode(w, "many")
                     Dim dns = SelectRows(w, 2)
                     ClickIn(w.ctx_lst_pipe, "Log DN")
                     WaitFor(Function() File.Exists(outFile) AndAlso File.ReadAllLines(outFile).Length = 2)
                     Assert.Equal(dns.Select(Function(dn) "1:" & dn).OrderBy(Function(s) s), File.ReadAllLines(outFile).OrderBy(Function(s) s))

                     ' the tree's node, through Tools > Pipe Factory
                     File.Delete(outFile)
                     SelectNode(w, "groups")
                     Focus(w, w.trv)
                     ClickIn(w.mnu_tools_pipefac, "Log DN")
                     WaitFor(Function() File.Exists(outFile) AndAlso File.ReadAllLines(outFile).Length = 1)
                     Assert.Equal("1:ou=groups," & Base, File.ReadAllLines(outFile)(0))

                     w.mnu_tools_pipefac.PerformClick()
                     Dim fac = OpenForm(Of Global.LEX.dlg_pipe)()
                     fac.trv.SelectedNode = fac.trv.Nodes(0).Nodes(0)
                     fac.btn_delete.PerformClick()
                     fac.btn_ok.PerformClick()
                     Assert.Equal(0, w.mnu_tools_pipefac.DropDownItems.Count)
                     Assert.Equal(0, w.ctx_trv_pipe.DropDownItems.Count)
                     Assert.Equal(0, w.ctx_lst_pipe.DropDownItems.Count)
                     Assert.Empty(Registry.CurrentUser.OpenSubKey("SOFTWARE\CyviTor\LEX\Pipes\").GetSubKeyNames())
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Pipe_to_a_missing_program_is_refused_and_one_whose_program_went_ends_in_the_launch_error()
        WriteScript("gone.exe")
        OnUi(Sub()
                 Dim w = Start()
                 Try
                     ' a program that is nowhere on "path" is refused when the pipe is made
                     Dim seen = AddPipe(w, "Nothing", "nothere.exe")
                     Assert.Contains(seen, Function(s) s.Contains("Pipe could not be created") AndAlso s.Contains("Invalid Command [file not found]"))
                     Assert.Equal(0, w.mnu_tools_pipefac.DropDownItems.Count)

                     ' a pipe whose program is deleted afterwards
                     Assert.Empty(AddPipe(w, "Gone", "gone.exe"))
                     File.Delete(Path.Combine(dir, "gone.exe"))
                     SelectNode(w, "groups")
                     Focus(w, w.trv)
                     seen = WithDialogs(Sub() ClickIn(w.ctx_trv_pipe, "Gone"),
                                        Sub(f) CType(f, Global.LEX.dlg_msgbox).btn_right.PerformClick())
                     Assert.Single(seen)
                     Assert.Contains("Could not start pipe script/application:", seen(0))
                     Assert.Contains("gone.exe", seen(0))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- favourites -----------------------------------------------------------------------

    <Fact>
    Public Sub Favourites_added_from_tree_list_and_menu_are_in_the_menu_and_choosing_one_shows_it()
        OnUi(Sub()
                 Dim w = Start()
                 Try
                     ' tree: context menu "Add to Favorites" (the first one saves a profile)
                     SelectNode(w, "groups")
                     Raise(w.ctx_trv, "OnItemClicked", New ToolStripItemClickedEventArgs(w.ctx_trv_fav))
                     ConfirmFavourite(True)
                     Assert.Equal(Profile, w.currentProf)
                     ' list: context menu "Add to Favorites"
                     SelectNode(w, "many")
                     Dim entry As String = SelectRows(w, 1)(0)
                     w.ctx_lst_fav.PerformClick()
                     ConfirmFavourite()
                     ' menu: Favorites > Add to Favorites, the tree's node
                     SelectNode(w, "people")
                     Focus(w, w.trv)
                     Raise(w.mnu_fav, "OnDropDownShow", EventArgs.Empty)
                     Assert.True(w.mnu_fav_add.Enabled)
                     w.mnu_fav_add.PerformClick()
                     ConfirmFavourite()
                     Dim entryLabel As String = Global.LEX.mod_ldap.get_rdn_pure(entry)
                     Assert.Equal({"groups", entryLabel, "people"}, Texts(w.mnu_fav.DropDownItems, 4))

                     ' choosing one shows that entry: the list's entry selected, the tree's node selected
                     SelectNode(w, "groups")
                     ' (each listing moves the trial marks; chosen again while the entry's row is marked)
                     For tries As Integer = 1 To 4
                         ClickIn(w.mnu_fav, entryLabel)
                         WaitList(w)
                         If w.lst.SelectedIndices.Count = 1 AndAlso CStr(w.lst.Items(w.lst.SelectedIndices(0)).Tag) = entry Then Exit For
                         Assert.DoesNotContain(entry, w.lstCache.Cast(Of Global.LEX.LstSortWrapper)().Select(Function(c) CStr(c.sortItem.Tag)))
                     Next
                     Assert.Equal(entry, CStr(w.lst.Items(w.lst.SelectedIndices(0)).Tag))
                     ClickIn(w.mnu_fav, "people")
                     WaitFor(Function() w.trv.SelectedNode IsNot Nothing AndAlso CStr(w.trv.SelectedNode.Tag) = "ou=people," & Base)

                     ' disconnected, a favourite reconnects through its profile
                     w.mnu_con_disconnect.PerformClick()
                     Assert.True(w.disconnected)
                     ClickIn(w.mnu_fav, "groups")
                     WaitFor(Function() Not w.disconnected AndAlso w.trv.SelectedNode IsNot Nothing AndAlso CStr(w.trv.SelectedNode.Tag) = "ou=groups," & Base)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Organised_favourites_renamed_moved_and_deleted_are_what_the_menu_shows_after_a_restart()
        OnUi(Sub()
                 Dim w = Start()
                 Try
                     For Each name As String In {"groups", "many"}
                         SelectNode(w, name)
                         Raise(w.ctx_trv, "OnItemClicked", New ToolStripItemClickedEventArgs(w.ctx_trv_fav))
                         ConfirmFavourite()
                     Next

                     w.mnu_fav_org.PerformClick()
                     Dim org = OpenForm(Of Global.LEX.fav_organize_dialog)()
                     Dim root As TreeNode = org.trv.Nodes(0)
                     Dim groups As TreeNode = root.Nodes(0)
                     ' rename "groups", then a new folder named "Team"; "Groups Fav" dragged onto it
                     org.trv.SelectedNode = groups
                     org.btn_rename.PerformClick()
                     TypeLabel(org.trv, "Groups Fav")
                     org.btn_newfolder.PerformClick()
                     Dim team As TreeNode = org.trv.SelectedNode
                     TypeLabel(org.trv, "Team")
                     DragOnto(org.trv, groups, team)
                     Assert.Same(team, groups.Parent)
                     ' delete "many"
                     org.trv.SelectedNode = root.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "many")
                     org.btn_delete.PerformClick()
                     org.btn_ok.PerformClick()
                     Assert.Equal({"Team"}, Texts(w.mnu_fav.DropDownItems, 4))
                     CloseAll()

                     ' restart: a new window reads the favourites back (the registry keeps lower-case names)
                     w = Start()
                     Assert.Equal({"team"}, Texts(w.mnu_fav.DropDownItems, 4))
                     Dim folder = CType(w.mnu_fav.DropDownItems(4), ToolStripMenuItem)
                     Assert.Equal({"groups fav"}, Texts(folder.DropDownItems))
                     ClickIn(folder, "groups fav")
                     WaitFor(Function() w.trv.SelectedNode IsNot Nothing AndAlso CStr(w.trv.SelectedNode.Tag) = "ou=groups," & Base)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Favourites_organised_in_one_window_work_in_the_other_open_window()
        OnUi(Sub()
                 Dim w = Start()
                 Try
                     ' a second window (Explore), opened while there are no favourites yet
                     SelectNode(w, "groups")
                     Raise(w.ctx_trv, "OnItemClicked", New ToolStripItemClickedEventArgs(w.ctx_trv_explore))
                     Dim other = Application.OpenForms.OfType(Of Global.LEX.lex)().Single(Function(f) f IsNot w)
                     WaitFor(Function() Not other.disconnected AndAlso other.trv.Nodes.Count > 0)
                     Raise(w.ctx_trv, "OnItemClicked", New ToolStripItemClickedEventArgs(w.ctx_trv_fav))
                     ConfirmFavourite()
                     w.mnu_fav_org.PerformClick()
                     Dim org = OpenForm(Of Global.LEX.fav_organize_dialog)()
                     Dim groups As TreeNode = org.trv.Nodes(0).Nodes(0)
                     org.btn_newfolder.PerformClick()
                     Dim team As TreeNode = org.trv.SelectedNode
                     TypeLabel(org.trv, "Team")
                     DragOnto(org.trv, groups, team)
                     org.btn_ok.PerformClick()

                     ' the other window: the folder below the fixed items and the separator, its entry opens there
                     Assert.Equal({"Team"}, Texts(other.mnu_fav.DropDownItems, 4))
                     Assert.IsType(Of ToolStripSeparator)(other.mnu_fav.DropDownItems(3))
                     other.trv.SelectedNode = other.trv.Nodes(0)
                     ClickIn(CType(other.mnu_fav.DropDownItems(4), ToolStripMenuItem), "groups")
                     WaitFor(Function() other.trv.SelectedNode IsNot Nothing AndAlso CStr(other.trv.SelectedNode.Tag) = "ou=groups," & Base)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Sort_orders_favourites_by_name_and_the_order_stays_after_a_restart()
        OnUi(Sub()
                 Dim w = Start()
                 Try
                     For Each name As String In {"people", "groups", "many"}
                         SelectNode(w, name)
                         Raise(w.ctx_trv, "OnItemClicked", New ToolStripItemClickedEventArgs(w.ctx_trv_fav))
                         ConfirmFavourite()
                     Next
                     w.mnu_fav_sort.PerformClick()
                     Assert.Equal({"groups", "many", "people"}, Texts(w.mnu_fav.DropDownItems, 4))
                     CloseAll()
                     w = Start()
                     Assert.Equal({"groups", "many", "people"}, Texts(w.mnu_fav.DropDownItems, 4))
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

End Class
