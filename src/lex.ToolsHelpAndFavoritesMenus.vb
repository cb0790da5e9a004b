' Handles the view-reload, Favorites, Tools, Pipes, Addons, Options and Help menu commands of the
' lex form by reading which of the three views (trv tree, lst list, att grid) has focus and what
' is selected, then refreshing data or opening a dialog. The DropDownOpening handlers set each
' item's Enabled state from the connection state (disconnected, ldapConInfo) and from each item's
' Tag array, so several click handlers assume a selection already exists. Favorite and pipe items
' carry a Tag array read by index 0 to 4, where Tag(0) = "MNU" marks a submenu entry that is never
' acted on. Comparing is a two-step flow: cmp_1 stores the first object in the shared G_cmp*
' fields, and cmp_2 stays disabled until G_cmpObjDN is non-empty. Option Compare Text makes every
' string = and <> here case-insensitive, so "mnu" matches "MNU" and DNs or server names match
' whatever their case.
Option Compare Text
Partial Public Class lex

#Region "Reload View"
    ''' <summary>
    ''' Only one branch runs, chosen by focus: the list is rebuilt, the attribute grid is reloaded
    ''' for the object it shows, or the current tree node is recached; with no focused view nothing
    ''' happens.
    ''' </summary>
    Public Sub mnu_view_reload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_view_reload.Click
        If lst.Focused Then
            ' get lst focused object (for reselection later)
            If lst.SelectedIndices.Count = 1 Then
                focusObj = lst.Items(lst.SelectedIndices(0)).Tag
            End If
            ' disable selected index change event
            lstOldDn = ""
            ' clear att grid
            att.Items.Clear()
            ' reload list grid (doesn't clear cached childnodes)
            show_new_lst()
        ElseIf att.Focused Then
            ' attShowTrvItem tells whether the grid currently shows the tree node or a list item,
            ' so the reload uses the same source the grid was filled from.
            If attShowTrvItem Then
                If Not IsNothing(trv.SelectedNode) And Not searchResultMode Then
                    kick_att(Nothing, att, trv.SelectedNode.Tag, trv.SelectedNode.ToolTipText, True)
                End If
            Else
                If lst.SelectedIndices.Count = 1 Then
                    kick_att(Nothing, att, lst.Items(lst.SelectedIndices(0)).Tag, lst.Items(lst.SelectedIndices(0)).ToolTipText, True)
                ElseIf attObj <> "" Then
                    kick_att(Nothing, att, attObj, attObjClass, True)
                End If
            End If
        ElseIf trv.Focused Then
            ' refresh current node (incl. subnodes)
            If Me.isFullyCached Then
                ' The second argument is False here and True in the entire-tree handler, which per
                ' their comments separates the current node from the whole tree; without full
                ' caching both handlers do nothing.
                fill_cache(True, False)
            End If
        End If
    End Sub
    Private Sub mnu_view_reload_entiretree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_view_reload_entiretree.Click, btn_trv_recache.Click
        ' refresh entire tree
        If Me.isFullyCached Then
            fill_cache(True, True)
        End If
    End Sub
#End Region
#Region "Favorites"
    ''' <summary>
    ''' An entry is enabled if it is a submenu ("MNU"), if Tag(2) is non-empty (the click handler
    ''' uses it as the profile to connect with), or if the current connection matches its server
    ''' Tag(1) and base Tag(4). For example, while disconnected an entry with an empty Tag(2) is
    ''' disabled.
    ''' </summary>
    Public Sub mnu_fav_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_fav.DropDownOpening, btn_lst_fav.DropDownOpening
        Dim k As Integer
        Dim k_start As Integer = 0
        Dim currentMenu As ToolStripMenuItem = Nothing
        Dim currentDropDown As ToolStripDropDownButton = Nothing
        If sender.Equals(btn_lst_fav) Then
            ' case: drop down button
            currentDropDown = CType(sender, ToolStripDropDownButton)
            For k = k_start To currentDropDown.DropDownItems.Count - 1
                ' Tag is read by index through late binding, so every item in this range must
                ' carry an indexable Tag with at least five entries.
                currentDropDown.DropDownItems(k).Enabled = _
                    currentDropDown.DropDownItems(k).Tag(0) = "MNU" _
                    OrElse currentDropDown.DropDownItems(k).Tag(2) <> "" _
                    OrElse (Not disconnected _
                    AndAlso currentDropDown.DropDownItems(k).Tag(1) = ldapConInfo.ldapServer _
                    AndAlso currentDropDown.DropDownItems(k).Tag(4) = ldapConInfo.ldapBase)
            Next
        Else
            ' case: main menu
            currentMenu = CType(sender, ToolStripMenuItem)
            If currentMenu.Equals(mnu_fav) Then
                ' The main menu skips its first four fixed items, which are not favorites and are
                ' enabled separately; the toolbar button has no fixed items and starts at 0.
                k_start = 4
                ' Adding requires a connection and either tree focus or exactly one list item,
                ' which mnu_fav_add_Click relies on when it reads SelectedIndices(0) without
                ' checking.
                mnu_fav_add.Enabled = Not disconnected AndAlso (trv.Focused OrElse (lst.Focused AndAlso lst.SelectedIndices.Count = 1))
            End If
            For k = k_start To currentMenu.DropDownItems.Count - 1
                currentMenu.DropDownItems(k).Enabled = _
                    currentMenu.DropDownItems(k).Tag(0) = "MNU" _
                    OrElse currentMenu.DropDownItems(k).Tag(2) <> "" _
                    OrElse (Not disconnected _
                    AndAlso currentMenu.DropDownItems(k).Tag(1) = ldapConInfo.ldapServer _
                    AndAlso currentMenu.DropDownItems(k).Tag(4) = ldapConInfo.ldapBase)
            Next
        End If

    End Sub
    Private Sub mnu_fav_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_fav_add.Click, ctx_lst_fav.Click
        Dim dlg As fav_create_dialog
        ' Any focus other than the tree is treated as the list, so the context-menu entry on the
        ' list reaches the else branch.
        If trv.Focused Then
            dlg = New fav_create_dialog(Me, trv.SelectedNode.Tag, trv.SelectedNode.ImageIndex)
        Else
            dlg = New fav_create_dialog(Me, lst.Items(lst.SelectedIndices(0)).Tag, lst.Items(lst.SelectedIndices(0)).ImageIndex)
        End If
        dlg.Visible = True
    End Sub
    Private Sub mnu_fav_sort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_fav_sort.Click
        sort_all_favs(Me)
    End Sub
    Private Sub mnu_fav_org_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_fav_org.Click
        Dim dlg As New fav_organize_dialog(Me)
        dlg.Show()
    End Sub
    Public Sub mnu_fav_item_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnu_fav.DropDownItemClicked, btn_lst_fav.DropDownItemClicked
        Dim clickedItem As ToolStripItem = CType(e.ClickedItem, ToolStripItem)
        ' Items without an image are ignored by this handler.
        If IsNothing(clickedItem.Image) Then
            Exit Sub
        End If
        If clickedItem.Tag(0) = "MNU" Then Exit Sub
        ' A favorite from another server or base, or any favorite while disconnected, forces a
        ' reconnect: disconnect first, then set firstProf and ldapFirstObj before connect() so the
        ' new connection uses that profile and starting DN.
        If disconnected OrElse clickedItem.Tag(1) <> ldapConInfo.ldapServer OrElse clickedItem.Tag(4) <> ldapConInfo.ldapBase Then
            Me.mnu_con_disconnect_Click(Nothing, Nothing)
            Me.firstProf = clickedItem.Tag(2)
            Me.ldapFirstObj = clickedItem.Tag(0)
            Me.connect()
        Else
            If attShowTrvItem Then
                ' Compares against oldNode.Tag or lstOldDn, whichever matches the current grid
                ' source, so clicking the favorite already shown leaves the view untouched.
                If clickedItem.Tag(0) = oldNode.Tag Then
                    ' select the same node again -> would have no effect, so just exit sub
                    Exit Sub
                End If
            Else
                If clickedItem.Tag(0) = lstOldDn Then
                    ' select the same node again -> would have no effect, so just exit sub
                    Exit Sub
                End If
            End If
            Me.show_object(clickedItem.Tag(0))
        End If
    End Sub
#End Region
#Region "Tools"
    Private Sub mnu_tools_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_tools.DropDownOpening
        ' strip events do not raise a dropdown opening event.. so we will use the parent dropdown event to take care of it!
        mnu_tools_usefilterfac.Enabled = att.Focused
        ' compare
        mnu_tools_cmp_1.Enabled = Not disconnected AndAlso ((attShowTrvItem AndAlso trv.Nodes.Count >= 0) OrElse (Not attShowTrvItem AndAlso lst.SelectedIndices.Count = 1))
        ' The second step additionally needs a stored first object from mnu_tools_cmp_1_Click,
        ' whose label it shows.
        mnu_tools_cmp_2.Enabled = Not disconnected AndAlso Not G_cmpObjDN = "" AndAlso ((attShowTrvItem AndAlso trv.Nodes.Count >= 0) OrElse (Not attShowTrvItem AndAlso lst.SelectedIndices.Count = 1))
        mnu_tools_cmp_2.Text = G_cmpLabel
        mnu_tools_report_fac.Enabled = Not disconnected
        mnu_tools_export_lst.Enabled = lst.Items.Count > 0
        mnu_tools_export_att.Enabled = att_exploded AndAlso att.Items.Count > 0
        mnu_tools_import.Enabled = Not G_readonlyLEX AndAlso Not disconnected
        mnu_tools_openfilterfac.Enabled = True
        mnu_tools_pipefac.Enabled = True
    End Sub
    Private Sub mnu_tools_cmp_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_cmp_1.Click, ctx_lst_cmp_1.Click
        ' dlg setup
        If attShowTrvItem Then
            G_cmpObjDN = trv.SelectedNode.Tag
            G_cmpObjClass = trv.SelectedNode.ToolTipText
        Else
            ' Only an empty selection is rejected; with several selected items the first selected
            ' index is used.
            If lst.SelectedIndices.Count = 0 Then
                Exit Sub
            End If
            G_cmpObjDN = lst.Items(lst.SelectedIndices(0)).Tag
            G_cmpObjClass = lst.Items(lst.SelectedIndices(0)).ToolTipText
        End If
        ' The connection info and this form are stored beside the DN so the later compare step has
        ' the first object's connection and owning form at hand.
        G_cmpConInfo = New LdapConnectionInfo(ldapConInfo)
        G_cmpLex = Me
        Dim tmp As Object = get_rdn_pure(G_cmpObjDN)
        ' The label is kept short: an RDN of 13 or more characters, such as "AdministratorsGroup",
        ' becomes "Administra..." (10 characters plus "..."), while one of exactly 12 is kept
        ' whole.
        If Len(tmp) > 12 Then
            tmp = Microsoft.VisualBasic.Left(tmp, 10) & "..."
        End If
        G_cmpLabel = "Compare With """ & tmp & """"
    End Sub
    Private Sub mnu_tools_cmp2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_cmp_2.Click, ctx_lst_cmp_2.Click
        ' Passes the currently shown object as the second side of the comparison started by
        ' mnu_tools_cmp_1_Click.
        If attShowTrvItem Then
            cmp_window(trv.SelectedNode.Tag, trv.SelectedNode.ToolTipText)
        Else
            If lst.SelectedIndices.Count <> 1 Then Exit Sub
            cmp_window(lst.Items(lst.SelectedIndices(0)).Tag, lst.Items(lst.SelectedIndices(0)).ToolTipText)
        End If
    End Sub
    Private Sub mnu_tools_openfilterfac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_openfilterfac.Click
        Dim dlg As New dlg_filterfac(Me, Me, True)
        dlg.Visible = True
    End Sub
    Private Sub mnu_tools_export_lst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_export_lst.Click, ctx_lst_export.Click
        Dim dlg As New dlg_export_lst(Me)
        dlg.Visible = True
    End Sub
    Private Sub mnu_tools_export_att_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_export_att.Click, ctx_att_export.Click
        Dim dlg As New dlg_export_att(Me)
        dlg.Visible = True
    End Sub
    Private Sub mnu_tools_import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_import.Click, ctx_trv_import.Click
        Dim dlg As New dlg_import(Me)
        dlg.Visible = True
    End Sub
    Private Sub mnu_tools_filterfac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_usefilterfac.Click, ctx_att_filter.Click
        If att.SelectedItems.Count <> 1 Then
            Exit Sub
        End If
        ' Both branches build the same dialog, so the grid source does not change the outcome.
        If attShowTrvItem Then
            Dim dlg As New dlg_filterfac_edit(True, Me, Me, att.SelectedItems(0), Nothing)
            dlg.Visible = True
        Else
            Dim dlg As New dlg_filterfac_edit(True, Me, Me, att.SelectedItems(0), Nothing)
            dlg.Visible = True
        End If
    End Sub
    Private Sub mnu_tools_pipefac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_pipefac.Click
        Dim dlg As New dlg_pipe(Me)
        dlg.Show()
    End Sub
#End Region
#Region "Pipes"
    Public Sub mnu_pipe_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_tools_pipefac.DropDownOpening, ctx_trv_pipe.DropDownOpening, ctx_lst_pipe.DropDownOpening
        Dim currentMenu As ToolStripMenuItem = Nothing
        Dim k As Integer
        Dim currentDropDown As ToolStripDropDownButton = Nothing
        ' Entries that launch pipes are enabled only when connected and the focused view has a
        ' selection; "MNU" submenu entries stay enabled regardless.
        Dim enableAll As Boolean = Not disconnected AndAlso ((lst.Focused AndAlso lst.SelectedIndices.Count() <> 0) OrElse (trv.Focused AndAlso Not IsNothing(trv.SelectedNode)))
        currentMenu = CType(sender, ToolStripMenuItem)
        For k = 0 To currentMenu.DropDownItems.Count - 1
            currentMenu.DropDownItems(k).Enabled = currentMenu.DropDownItems(k).Tag(0) = "MNU" OrElse enableAll
        Next
    End Sub
    ''' <summary>
    ''' Runs the program in Tag(1) once per selected DN, with Tag(2) followed by the quoted DN as
    ''' arguments and Tag(4) passed through to run. The tree contributes its single node, the list
    ''' every selected item.
    ''' </summary>
    Public Sub mnu_pipe_item_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnu_tools_pipefac.DropDownItemClicked, ctx_trv_pipe.DropDownItemClicked, ctx_lst_pipe.DropDownItemClicked
        Dim clickedItem As ToolStripItem = CType(e.ClickedItem, ToolStripItem)
        If clickedItem.Tag(0) = "MNU" Then Exit Sub
        Dim dns As New ArrayList
        If trv.Focused Then
            If Not IsNothing(trv.SelectedNode) Then
                dns.Add(trv.SelectedNode.Tag)
            End If
        Else
            If lst.SelectedIndices.Count > 0 Then
                Dim itm As Integer
                For Each itm In lst.SelectedIndices()
                    dns.Add(lst.Items(itm).Tag)
                Next
            End If
        End If
        For i As Integer = 0 To dns.Count - 1
            Try
                Dim quoteString As String
                ' ToLower is applied before Contains because Contains compares ordinally and
                ' ignores Option Compare Text; PowerShell targets get single quotes, everything
                ' else double quotes.
                If clickedItem.Tag(1).Tolower().Contains("powershell.exe") Then
                    quoteString = "'"
                Else
                    quoteString = """"
                End If
                run(clickedItem.Tag(1), clickedItem.Tag(2) & " " & quote_pipe_arg(CStr(dns(i)), quoteString), False, False, clickedItem.Tag(4))
                ' DoEvents between launches lets the form repaint while several DNs are processed
                ' in one go.
                My.Application.DoEvents()
            Catch ex As Exception
                ' A failed launch shows its error and the loop moves on to the next DN rather than
                ' stopping.
                Dim frm_msgbox As New dlg_msgbox("Pipe Launch Error", "Could not start pipe script/application:", clickedItem.Tag(1) & vbCrLf & tidyError(ex), MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 425, 165, 28)
                frm_msgbox.ShowDialog()
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Wraps the value in quoteString and escapes it. A run of backslashes before a double quote
    ''' becomes 2n+1 backslashes so the quote stays literal; a run before any other character is
    ''' copied as is. Example in double-quote mode: a\"b gives "a\\\"b".
    ''' </summary>
    Private Shared Function quote_pipe_arg(ByVal value As String, ByVal quoteString As String) As String
        ' The ASCII apostrophe plus four Unicode single-quote variants; in single-quote mode each
        ' is doubled, since PowerShell treats all of them as quotes inside a single-quoted string.
        Dim singleQuotes As String = "'" & ChrW(&H2018) & ChrW(&H2019) & ChrW(&H201A) & ChrW(&H201B)
        Dim sb As New System.Text.StringBuilder(quoteString)
        Dim slashes As Integer = 0
        For Each c As Char In value
            If c = "\"c Then
                slashes += 1
                Continue For
            End If
            If c = """"c Then
                sb.Append("\"c, slashes * 2 + 1)
            Else
                sb.Append("\"c, slashes)
            End If
            ' Resetting the count after each non-backslash character means only the backslashes
            ' directly before the current character are counted.
            slashes = 0
            If quoteString = "'" AndAlso singleQuotes.IndexOf(c) >= 0 Then sb.Append(c)
            sb.Append(c)
        Next
        ' Trailing backslashes are doubled only in double-quote mode so the closing quote is not
        ' escaped: C:\dir\ becomes "C:\dir\\", while single-quote mode keeps 'C:\dir\'.
        sb.Append("\"c, If(quoteString = """", slashes * 2, slashes))
        sb.Append(quoteString)
        Return sb.ToString()
    End Function
#End Region
#Region "Addons"
    ''' <summary>
    ''' The SID resolver is enabled only if the grid is exploded and at least one row has a Tag at
    ''' column CLM_SIZE whose first element equals 18.
    ''' </summary>
    Private Sub mnu_addons_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_addons.DropDownOpening
        ' a) find out whether TokenGroups SID Translation could be useful - if we have a tokengroup sid attribute visible
        Dim hasTokenGroupSid As Boolean = False
        If att_exploded Then
            For k As Integer = 0 To att.Items.Count - 1
                ' Rows with too few subitems are skipped so indexing CLM_SIZE cannot go out of
                ' range.
                If att.Items(k).SubItems.Count > CLM_SIZE Then
                    If Not IsNothing(att.Items(k).SubItems(CLM_SIZE).Tag) AndAlso att.Items(k).SubItems(CLM_SIZE).Tag(0) = 18 Then
                        hasTokenGroupSid = True
                    End If
                End If
            Next
        End If
        mnu_tools_currentsidresolve.Enabled = hasTokenGroupSid
    End Sub
    Private Sub mnu_tools_resolve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_currentsidresolve.Click, ctx_att_sidresolve.Click
        ' Resolution runs only on the exploded grid, the same condition the menu uses for enabling
        ' it.
        If att_exploded Then
            resolve_sids_guids(Me, att, outFriendlyNames, outNovDNs, CLM_SIZE)
        End If
    End Sub
    Private Sub mnu_tools_convert_int_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_convert_int.Click
        ' The four converter handlers differ only in the mode string passed to dlg_editbox.
        Dim dlg As New dlg_editbox(Me, Nothing, Nothing, "converter_int", Nothing, attObjClass, CLM_SIZE, False, True, True)
        dlg.Visible = True
    End Sub
    Private Sub mnu_tools_convert_hex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_convert_hex.Click
        Dim dlg As New dlg_editbox(Me, Nothing, Nothing, "converter_hex", Nothing, attObjClass, CLM_SIZE, False, True, True)
        dlg.Visible = True
    End Sub
    Private Sub mnu_tools_convert_guids_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_convert_guids.Click
        Dim dlg As New dlg_editbox(Me, Nothing, Nothing, "converter_guid", Nothing, attObjClass, CLM_SIZE, False, True, True)
        dlg.Visible = True
    End Sub
    Private Sub mnu_tools_convert_sids_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_convert_sids.Click
        Dim dlg As New dlg_editbox(Me, Nothing, Nothing, "converter_sid", Nothing, attObjClass, CLM_SIZE, False, True, True)
        dlg.Visible = True
    End Sub
#End Region
#Region "Options"
    Private Sub mnu_tool_options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_tools_options.Click
        Dim dlg As New dlg_options(Me)
        ' The options dialog always opens on its first tab.
        dlg.tbc.SelectedIndex = 0
        dlg.Visible = True
    End Sub
#End Region
#Region "Help"
    Private Sub mnu_help_index_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_help_index.Click
        ' Index and search share online_help and differ only in the mode argument, 0 here and 1
        ' for search.
        mod_helper.online_help(Me, 0)
    End Sub
    Private Sub mnu_help_search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_help_search.Click
        mod_helper.online_help(Me, 1)
    End Sub
    Private Sub mnu_help_onlinesupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_help_onlinesupport.Click
        Dim site_support As String = "http://www.support.example/en/support.htm"
        ' A launch failure is reported in a dialog showing the address and is not rethrown.
        Try
            mod_helper.run(site_support, "", True, False, Nothing)
        Catch ex As Exception
            Dim frm_msgbox As New dlg_msgbox("WebSite Launch Error", "Could not launch support website:", site_support, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 425, 165, 28)
            frm_msgbox.ShowDialog()
        End Try
    End Sub
    Private Sub mnu_help_license_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_help_license.Click
        lfile(Me)
    End Sub
    Private Sub mnu_help_updates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_help_updates.Click
        Dim fname As String = Nothing
        Dim newVersion As String = Nothing
        ' The wait cursor covers the web check and is reset in both branches before any dialog
        ' appears; fname and newVersion are handed to the update dialog after webupdate_available
        ' has been given them.
        Me.Cursor = Cursors.WaitCursor
        If webupdate_available(False, fname, newVersion) Then
            Dim dlg As New dlg_msgbox_update(Me, fname, newVersion)
            Me.Cursor = Cursors.Default
            dlg.Update()
            dlg.Visible = True

        Else
            Me.Cursor = Cursors.Default
            Dim frm_msgbox As New dlg_msgbox("LEX Update", "There is no update available on the web.", "", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, False, False, Me, 325, 115, 45)
            frm_msgbox.ShowDialog()
        End If
    End Sub
    Private Sub mnu_help_about_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_help_about.Click
        ' About reuses the existing splash form, hiding its thank-you label and pointing parentLex
        ' back at this form before showing it.
        splash.lbl_thankyou.Visible = False
        splash.parentLex = Me
        splash.Visible = True
    End Sub
#End Region
End Class
