Option Compare Text

''' <summary>
''' LDAP search below a container. Takes a search base, a filter (typed, picked from the saved
''' filters, taken from the Filter Factory or built in the constructor) and a scope, and opens a
''' search result window. The dialog stays open while the server works; the result window's list
''' worker closes it through parentLex.searchDlgToClose once the results are in.
''' </summary>
Public Class dlg_search

    Private parentLex As lex
    Public childDlg As Form = Nothing
    ''' <summary>
    ''' The filter with its relative date tokens (%NowGT% ...) unresolved; txt_filter shows the
    ''' resolved form.
    ''' </summary>
    Public realtiveFilter As String = ""
    ''' <summary>
    ''' The result window of the last search, kept until it shows.
    ''' </summary>
    Private searchLex As lex

    Public Sub New(ByVal parentLexVar As lex, ByVal baseDN As String, ByVal baseObjectClass As String, ByVal isTreeRoot As Boolean)
        InitializeComponent()

        parentLex = parentLexVar
        Me.Icon = parentLex.Icon
        txt_base.Text = baseDN
        If baseObjectClass <> "" Then lbl_base.Text = "Search base (" & baseObjectClass & "):"
        ' The Global Catalog spans the whole forest, so it is offered for Active Directory at the
        ' top of the tree only.
        chk_gc.Visible = isTreeRoot AndAlso parentLex.dirType = 2
    End Sub

    Private Sub dlg_search_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(parentLex.Location.X + parentLex.Width / 2 - Me.Width / 2, _
                                parentLex.Location.Y + parentLex.Height / 2 - Me.Height / 2)
        If Me.Location.Y < 0 Then Me.Location = New Point(Me.Location.X, 0)
        ' The search starts from the filter of the Filter Factory.
        btn_factory_Click(Nothing, Nothing)
        btn_base.Enabled = Not IsNothing(browse_tree())
    End Sub

    Private Sub dlg_search_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        txt_filter.Select()
        txt_filter.SelectAll()
    End Sub

    Private Sub dlg_search_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' A later search result must not close a dialog that is gone.
        If parentLex.searchDlgToClose Is Me Then parentLex.searchDlgToClose = Nothing
        close_failed_search()
    End Sub

    ''' <summary>
    ''' A result window whose list load ended without showing it (the server refused the search)
    ''' is closed, so no unseen window stays open. isFirstLstLoad is cleared when a load ends.
    ''' </summary>
    Private Sub close_failed_search()
        If Not IsNothing(searchLex) AndAlso Not searchLex.IsDisposed AndAlso Not searchLex.Visible AndAlso Not searchLex.isFirstLstLoad Then
            searchLex.Close()
            If parentLex.lbl_status1.Text = "Searching objects..." Then
                parentLex.lbl_status1.Text = ""
                parentLex.lbl_status1.Visible = False
            End If
        End If
    End Sub

    Private Sub dlg_search_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' While the constructor or the tree browser has this dialog disabled, activation is passed on.
        If Not Me.Enabled AndAlso Not IsNothing(Me.childDlg) Then
            Me.childDlg.TopMost = True
            Me.childDlg.TopMost = False
            Me.childDlg.Focus()
        End If
    End Sub

    Private Sub dlg_search_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                online_help(Me, C_help_searching_the_directory)
        End Select
    End Sub

    Private Sub txt_filter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_filter.TextChanged
        ' Typing makes the text its own relative form.
        realtiveFilter = txt_filter.Text
    End Sub

    Private Sub chk_gc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_gc.CheckedChanged
        ' The Global Catalog is searched from its empty root, so no base is chosen.
        txt_base.Enabled = Not chk_gc.Checked
        btn_base.Enabled = Not chk_gc.Checked AndAlso Not IsNothing(browse_tree())
    End Sub

    ''' <summary>
    ''' The directory tree to pick a base from: a search result window holds only its base, so its
    ''' parent's tree is used.
    ''' </summary>
    Private Function browse_tree() As TreeNode
        If parentLex.searchResultMode Then Return parentLex.parentLex.ouTree
        Return parentLex.ouTree
    End Function

    Private Sub btn_base_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_base.Click
        ' The browser gets a copy of the tree, so expanding nodes there leaves the window's tree
        ' alone.
        Dim dlgTree As New dlg_tree_browse(Me, parentLex.img_lst, CType(browse_tree().Clone(), TreeNode), _
                                           "Choose the LDAP search base", True, txt_base.Text)
        If dlgTree.ShowDialog() = Windows.Forms.DialogResult.OK Then txt_base.Text = dlgTree.txt.Text
    End Sub

    Private Sub btn_construct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_construct.Click
        ' Without its own global search; this dialog searches once the constructor hands back.
        Dim fac As New dlg_filterfac_construct(parentLex, Me, False)
        fac.Visible = True
    End Sub

    Private Sub btn_factory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_factory.Click
        ' The text goes first; its TextChanged copies it into realtiveFilter, which the stored
        ' relative form then replaces.
        txt_filter.Text = IIf(G_ldapFactoryFilter = "", "(objectClass=*)", G_ldapFactoryFilter)
        If G_ldapFactoryFilter <> "" AndAlso G_ldapFactoryFilterRelative <> "" Then realtiveFilter = G_ldapFactoryFilterRelative
    End Sub

    Private Sub btn_load_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_load_list.Click
        show_ldap_filter_pulldown(btn_load_list, Me)
    End Sub

    ''' <summary>
    ''' Attached to the saved-filter menu items by build_ldap_filter_submenu; sender.Tag holds the
    ''' file path. The first line of the file is the relative filter.
    ''' </summary>
    Public Sub ctx_loadfilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim relFilter As String = ""
        Dim filterFile As System.IO.StreamReader = Nothing

        Try
            filterFile = My.Computer.FileSystem.OpenTextFileReader(sender.Tag)
            If Not filterFile.EndOfStream Then relFilter = filterFile.ReadLine.Trim
            filterFile.Close()
        Catch ex As Exception
            Try
                filterFile.Close()
            Catch
            End Try
            Dim errBox As New dlg_msgbox("LDAP Filter Error", _
                "Could not read from filter file" & vbNewLine & vbNewLine & "Error message was:", _
                ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 325, 175, 45)
            errBox.ShowDialog()
            Exit Sub
        End Try
        txt_filter.Text = mod_ldap.absolut_ldap_filter(relFilter, parentLex.timeStringSyntax)
        realtiveFilter = relFilter
    End Sub

    ''' <summary>
    ''' Opens the search result window. It stays hidden until its list is loaded; then its worker
    ''' closes this dialog and shows the window, or, for a single hit, shows the object in
    ''' parentLex instead.
    ''' </summary>
    Private Sub btn_search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_search.Click
        Dim conInfo As New LdapConnectionInfo(parentLex.ldapConInfo)

        If realtiveFilter.Trim = "" Then txt_filter.Text = "(objectClass=*)"
        If chk_gc.Checked Then
            ' The Global Catalog answers on its own ports, with the empty base for the forest.
            conInfo.ldapBase = ""
            conInfo.ldapPort = IIf(conInfo.ldapSSL, "3269", "3268")
        Else
            conInfo.ldapBase = txt_base.Text.Trim
        End If

        close_failed_search()
        Me.Cursor = Cursors.WaitCursor
        parentLex.searchDlgToClose = Me
        parentLex.lbl_status1.Text = "Searching objects..."
        parentLex.lbl_status1.Visible = True

        searchLex = New lex(parentLex, True, False, Nothing, Nothing)
        searchLex.outDeepTree = rdb_subtree.Checked
        searchLex.isFirstLstLoad = True
        ' The relative form is passed, so explore works out its dates now.
        If Not searchLex.explore(conInfo, realtiveFilter, parentLex.ldapLinkedAttrHandling) Then
            ' No connection: the result window has closed itself and this dialog stays.
            parentLex.searchDlgToClose = Nothing
            parentLex.lbl_status1.Text = ""
            parentLex.lbl_status1.Visible = False
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

End Class
