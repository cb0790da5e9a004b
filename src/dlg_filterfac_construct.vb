' Builds an LDAP filter as an editable tree. On load it reads the filter text and its relative
' form from the parent dialog, and parseIn turns each into a TreeNode tree. tag_nodes then copies
' every relative node's text into the Tag of the node at the same position. Buttons, keys and
' radio buttons reshape the tree or switch a node between operator and leaf; freezeRdb and
' freezeRdbFilter keep handlers from feeding back while controls are set from code. On OK,
' parseOut serialises node Text and parseOutRelative serialises node Tag back into the parent's
' fields.
Option Compare Text
Option Explicit On
Imports System.DirectoryServices
Imports System.Text.RegularExpressions
Public Class dlg_filterfac_construct
    ' Dialog for the Filter Construction
    ' parent Dialog can be found in parentControl of types:
    '   dlg_filterfac , dlg_options , dlg_search
    ' Filter will directly being written into the parentControl.Txt.

    Private parentLex As lex
    ''' <summary>
    ''' Typed Object so Enabled, Cursor, childDlg, Location and TopMost can be reached by late
    ''' binding on any of the three parent dialog types.
    ''' </summary>
    Private parentControl As Object
    ''' <summary>
    ''' Raised while code checks a radio button, so rdb_CheckedChanged and rdb_filter_CheckedChanged
    ''' return early instead of rewriting the selected node's text.
    ''' </summary>
    Private freezeRdb As Boolean = False
    ''' <summary>
    ''' Raised while code writes cmb.Text, so cmb_TextChanged does not copy that text into the
    ''' selected node.
    ''' </summary>
    Private freezeRdbFilter As Boolean = False
    ''' <summary>
    ''' Leaf filter text saved when a leaf is turned into an operator; rdb_filter_CheckedChanged
    ''' writes it back into the node's Text and Tag.
    ''' </summary>
    Private filterStrStack As String = "..."
    ''' <summary>
    ''' Attribute text shown in cmb for the current leaf; cmb_TextChanged uses its length to cut the
    ''' old attribute off the node text before adding the new one.
    ''' </summary>
    Private filterCmbStack As String = ""
    ''' <summary>
    ''' Source of node Names for every node created after the root, which is named "0";
    ''' get_node_with_counter and the move dialog find nodes by these Names.
    ''' </summary>
    Private nodeCounter As Object = 1
    Public childDlg As Form = Nothing
    ''' <summary>
    ''' Set when the user answers No in ask_for_empty_filter; Load checks it after a failed parse
    ''' and closes the dialog.
    ''' </summary>
    Public cancelled As Boolean = False

    ' ================================================================
    Public Sub New(ByVal parentLexVar As lex, ByVal parentControlVar As Form, ByVal realFilterFac As Boolean)
        ' Unreal filter fac for spell checks

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.parentLex = parentLexVar
        Me.parentControl = parentControlVar

        ' Without a real filter factory the search button is hidden and the form narrows by the
        ' button width plus a 6 pixel margin.
        If Not realFilterFac Then
            Dim newSize As Size = New Size(Me.Size.Width - Me.btn_search.Width - 6, Me.Size.Height)
            Me.btn_search.Visible = False
            ' MinimumSize is lowered before Size is set, because WinForms would otherwise clamp
            ' the smaller Size back up to the old minimum.
            Me.MinimumSize = New Size(Me.MinimumSize.Width - Me.btn_search.Width - 6, Me.MinimumSize.Height)
            Me.Size = newSize
        End If
    End Sub

    ' ================================================================
    Private Sub dlg_filterfac_construct_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Form loading
        ' We get the raw filter from the perent filter fac text field
        ' We transform the filter to a usable relative filter
        ' Both filters are being analysed in parralel to find our operators
        ' One round through both filters to make our trv

        Dim strFilter As String = ""
        Dim attribute As String
        Dim rootNode As TreeNode
        Dim relativeFilter As String = ""

        ' Wait cursor on this form, the parent and lex while the attribute list is filled from the
        ' schema.
        Me.Cursor = Cursors.WaitCursor
        parentControl.Cursor = Cursors.WaitCursor
        parentLex.Cursor = Cursors.WaitCursor
        ' The parent stays disabled until FormClosing re-enables it, so the filter cannot be
        ' changed behind this dialog.
        parentControl.Enabled = False
        parentControl.childDlg = Me
        Me.Location = New Point(parentControl.Location.X + 20, parentControl.Location.Y + 20)

        ' Fill AutoComplete Combo Box with Attr
        If Not parentLex.disconnected Then
            ' Suggestions are filled only when connected and the schema is loaded; otherwise cmb
            ' accepts free text with no list.
            If parentLex.gotSchema Then
                ' Every key of that schema hashtable becomes both an autocomplete entry and a
                ' dropdown item; the list is sorted once after filling.
                For Each attribute In CType(G_schema(parentLex.schIdx)(6), Hashtable).Keys
                    cmb.AutoCompleteCustomSource.Add(attribute)
                    cmb.Items.Add(attribute)
                Next
                cmb.Sorted = True
            End If
        End If

        Me.Cursor = Cursors.Default
        parentControl.Cursor = Cursors.Default
        parentLex.Cursor = Cursors.Default

        ' The source fields depend on the parent's type; any other type leaves both strings empty
        ' and so gives the default tree below.
        If TypeOf parentControl Is dlg_filterfac Then
            strFilter = CType(parentControl, dlg_filterfac).txt_filter.Text
            relativeFilter = CType(parentControl, dlg_filterfac).realtiveFilter
        ElseIf TypeOf parentControl Is dlg_options Then
            strFilter = CType(parentControl, dlg_options).txt_filter_br.Text
            relativeFilter = CType(parentControl, dlg_options).realtiveFilter
        ElseIf TypeOf parentControl Is dlg_search Then
            strFilter = CType(parentControl, dlg_search).txt_filter.Text
            relativeFilter = CType(parentControl, dlg_search).realtiveFilter
        End If

        ' If either filter is empty, the designer's first node is relabelled as an empty AND root
        ' instead of parsing.
        If strFilter = "" OrElse relativeFilter = "" Then
            trv.Nodes(0).Text = "AND"
            trv.Nodes(0).Name = "0"
            trv.SelectedNode = trv.Nodes(0)
            trv.Select()
        Else
            ' Replace Slashes
            strFilter = Replace(Replace(strFilter, "\(", "~~`~~"), "\)", "~~´~~").Trim

            relativeFilter = Replace(Replace(relativeFilter, "\(", "~~`~~"), "\)", "~~´~~").Trim
            ' parse the filter into our tree
            rootNode = New TreeNode
            ' The root is named "0", which btn_move_Click and get_node_with_counter treat as the
            ' tree root.
            rootNode.Name = "0"
            Dim treeTagHelper As New TreeNode
            Dim retVal As Integer
            ' OrElse short-circuits, so if the main filter fails the relative one is not parsed
            ' and the user sees only one error prompt.
            If Not parseIn(strFilter, rootNode) _
                OrElse Not parseIn(relativeFilter, treeTagHelper) Then
                retVal = 0
            Else
                retVal = 1
            End If
            ' tag_nodes runs only after both parses succeed; only then does the parsed tree
            ' replace the designer's tree.
            If retVal <> 0 AndAlso tag_nodes(rootNode, treeTagHelper) Then
                trv.Nodes.Clear()
                trv.Nodes.Add(rootNode)
                trv.Nodes(0).ExpandAll()
            Else
                ' A No answer in any error prompt closes the dialog; a Yes falls back to an empty
                ' AND root.
                If cancelled Then
                    btn_cancel_Click(Nothing, Nothing)
                    Exit Sub
                End If
                trv.Nodes(0).Text = "AND"
                trv.Nodes(0).Name = "0"
                trv.SelectedNode = trv.Nodes(0)
                trv.Select()
            End If
        End If

    End Sub

    Private Sub dlg_filterfac_construct_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Focus goes to the tree so the shortcuts in trv_KeyDown work at once.
        trv.Select()
    End Sub
    ' ================================================================
    Private Sub dlg_filterfac_construct_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Reenable the parent form
        parentControl.Enabled = True
        ' TopMost is switched on and straight off to bring the parent to the front without leaving
        ' it above other windows.
        parentControl.TopMost = True
        parentControl.Focus()
        parentControl.TopMost = False
    End Sub

    Private Sub dlg_filterfac_construct_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' While a child dialog holds this form disabled, activating this form brings the child to
        ' the front instead.
        If Not Me.Enabled AndAlso Not IsNothing(Me.childDlg) Then
            Me.childDlg.TopMost = True
            Me.childDlg.TopMost = False
            Me.childDlg.Focus()
        End If
    End Sub
    ' ================================================================
    Private Sub dlg_filterfac_construct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                online_help(Me, 109030000)
        End Select
    End Sub

    ' ================================================================
    Private Sub trv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trv.KeyDown
        ' Enter edits a leaf, Delete removes any node but the root, numpad Add wraps the node in a
        ' new AND, and Insert adds a child where allowed.
        Select Case e.KeyCode
            Case Keys.Enter
                If rdb_filter.Checked Then
                    btn_edit_Click(Nothing, Nothing)
                End If
            Case Keys.Delete
                If Not (trv.Nodes(0).IsSelected) Then
                    btn_delete_Click(Nothing, Nothing)
                End If
            Case Keys.Add
                ' On the root, wrapping is allowed only when the root is a filter leaf.
                If Not (trv.Nodes(0).IsSelected) OrElse rdb_filter.Checked Then
                    btn_parent_Click(Nothing, Nothing)
                End If
            Case Keys.Insert
                If btn_child.Enabled Then btn_child_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub trv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles trv.DoubleClick
        ' Only leaves open the edit dialog; operator nodes ignore double clicks.
        If trv.SelectedNode.Text <> "AND" AndAlso trv.SelectedNode.Text <> "OR" AndAlso trv.SelectedNode.Text <> "NOT" Then
            btn_edit_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Syncs the buttons and radio buttons with the selected node, and loads a leaf's attribute
    ''' into cmb, saving its text in the two stacks.
    ''' </summary>
    Private Sub trv_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trv.AfterSelect
        Dim regexPtrn As Regex
        Dim regexMatchObj As Match
        Dim helper As String
        Dim iPos As Integer

        If IsNothing(trv.SelectedNode) Then
            btn_parent.Enabled = False
            btn_child.Enabled = False
            btn_delete.Enabled = False
            btn_edit.Enabled = False
            Exit Sub
        End If
        ' The filter option needs a leaf, and NOT a node with at most one child, because NOT
        ' serialises only a single child.
        rdb_filter.Enabled = trv.SelectedNode.Nodes.Count = 0

        rdb_not.Enabled = trv.SelectedNode.Nodes.Count <= 1

        btn_parent.Enabled = True
        btn_child.Enabled = True

        ' The root cannot be moved.
        btn_move.Enabled = Not trv.Nodes(0).IsSelected

        ' The root can be deleted only if it is an operator with exactly one child, which
        ' btn_delete_Click then promotes to root.
        btn_delete.Enabled = Not trv.Nodes(0).IsSelected OrElse _
            (trv.Nodes(0).Nodes.Count = 1 AndAlso _
             (trv.Nodes(0).Text = "AND" OrElse trv.Nodes(0).Text = "OR" OrElse trv.Nodes(0).Text = "NOT"))

        btn_edit.Enabled = False

        ' The first condition short-circuits before Parent is read, so the root never reaches the
        ' Parent checks; up and down need a sibling on that side.
        btn_down.Enabled = Not trv.SelectedNode.Equals(trv.Nodes(0)) AndAlso _
            trv.SelectedNode.Parent.Nodes.Count > 1 AndAlso _
            trv.SelectedNode.Index < trv.SelectedNode.Parent.Nodes.Count - 1

        btn_up.Enabled = Not trv.SelectedNode.Equals(trv.Nodes(0)) AndAlso _
            trv.SelectedNode.Parent.Nodes.Count > 1 AndAlso trv.SelectedNode.Index > 0

        ' freezeRdb stops the Checked assignments below from rewriting the node text.
        freezeRdb = True
        Select Case trv.SelectedNode.Text
            Case "AND"
                rdb_and.Checked = True
            Case "OR"
                rdb_or.Checked = True
            Case "NOT"
                rdb_not.Checked = True
                ' NOT takes a child only while it has none.
                btn_child.Enabled = trv.SelectedNode.Nodes.Count = 0
            Case Else
                rdb_filter.Checked = True
                btn_child.Enabled = False
                btn_edit.Enabled = True
        End Select
        freezeRdb = False

        freezeRdbFilter = True

        ' stack check
        If btn_edit.Enabled Then
            ' Splits a leaf into attribute, optional rule between colons, operator and value, e.g.
            ' "(cn>=5)" gives attr "cn", rule "", op ">=", value "5"; a lone "=" is matched only
            ' when no <, ~ or > comes before it.
            regexPtrn = New Regex("^\((?<attr>[a-zA-z][\w\d\-]*)(?<rule>(:.+:)?)(?<op><=|>=|~=|<(?!=)|>(?!=)|(?<![<~>])=)(?<value>.*)\)$", RegexOptions.Compiled)
            regexMatchObj = regexPtrn.Match(trv.SelectedNode.Text)
            filterStrStack = trv.SelectedNode.Text

            If regexMatchObj.Success Then
                cmb.Text = regexMatchObj.Groups("attr").Value
                filterStrStack = trv.SelectedNode.Text
                filterCmbStack = cmb.Text
            Else
                ' Relative leaves look like "(cn...)": InStr is 1-based, so iPos is 4,
                ' Substring(0, 3) is "(cn" and stripping "(" leaves "cn". If "..." is missing,
                ' iPos is 0 and cmb is cleared.
                iPos = InStr(trv.SelectedNode.Text, "...", CompareMethod.Text)
                If iPos > 1 Then
                    helper = trv.SelectedNode.Text.Substring(0, iPos - 1)
                    If helper.StartsWith("(") Then helper = helper.Substring(1)
                    cmb.Text = helper
                    filterStrStack = trv.SelectedNode.Text
                    filterCmbStack = cmb.Text
                Else
                    cmb.Text = ""
                    ' Nothing recognisable, so the saved text becomes the "(...)" placeholder that
                    ' a fresh child also starts with.
                    filterStrStack = "(...)"
                    filterCmbStack = ""
                End If
            End If

            cmb.Enabled = True
        Else
            ' For operator nodes cmb is cleared and locked, and the stacks reset so a later switch
            ' to filter yields "(...)".
            cmb.Enabled = False
            cmb.Text = ""
            filterStrStack = "(...)"
            filterCmbStack = ""
        End If

        freezeRdbFilter = False
    End Sub

    ' ================================================================
    Private Sub rdb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdb_and.CheckedChanged, rdb_not.CheckedChanged, rdb_or.CheckedChanged
        ' Each radio switch fires twice, once for the button going unchecked; only the checked one
        ' acts, and code-driven changes are skipped.
        If freezeRdb OrElse Not sender.Checked OrElse IsNothing(trv.SelectedNode) Then Exit Sub
        ' Disable cmb
        ' set as AND, OR, NOT

        If trv.SelectedNode.Text <> "AND" AndAlso trv.SelectedNode.Text <> "OR" AndAlso trv.SelectedNode.Text <> "NOT" Then
            ' previous = filter
            filterCmbStack = cmb.Text
            filterStrStack = trv.SelectedNode.Text

            cmb.Enabled = False
            freezeRdbFilter = True
            cmb.Text = ""
            freezeRdbFilter = False
        End If

        If sender.Equals(rdb_and) Then
            trv.SelectedNode.Text = "AND"
        ElseIf sender.Equals(rdb_or) Then
            trv.SelectedNode.Text = "OR"
        Else
            trv.SelectedNode.Text = "NOT"
        End If
        btn_edit.Enabled = False

        ' Existing children are kept on a type switch; NOT accepts a child only while empty, AND
        ' and OR always do.
        If sender.Equals(rdb_not) Then
            btn_child.Enabled = trv.SelectedNode.Nodes.Count = 0
        Else
            btn_child.Enabled = True
        End If
    End Sub
    ' ================================================================
    Private Sub rdb_filter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdb_filter.CheckedChanged
        If freezeRdb OrElse Not sender.Checked OrElse IsNothing(trv.SelectedNode) Then Exit Sub

        freezeRdbFilter = True
        ' Text and Tag both get the saved leaf text, so the relative output matches it until
        ' tag_nodes-style data is set again.
        cmb.Text = filterCmbStack

        ' set as filter
        cmb.Enabled = True
        trv.SelectedNode.Text = filterStrStack
        trv.SelectedNode.Tag = filterStrStack

        freezeRdbFilter = False

        btn_edit.Enabled = True
        btn_child.Enabled = False
    End Sub
    ' ================================================================
    Private Sub cmb_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb.TextChanged
        ' Also ignored while this form is disabled by a child dialog.
        If freezeRdbFilter Or Not Me.Enabled Then Exit Sub
        ' Text containing "=" is a whole filter: kept if it starts with "(", otherwise wrapped.
        ' Without "=" the text is an attribute that replaces the old one: node "(cn=x)" with
        ' filterCmbStack "cn" and input "sn" gives Mid(text, 4) = "=x)", so "(sn=x)".
        If cmb.Text.Contains("=") Then
            If cmb.Text.StartsWith("(") AndAlso cmb.Text.StartsWith("(") Then
                trv.SelectedNode.Text = cmb.Text
            Else
                trv.SelectedNode.Text = "(" + cmb.Text + ")"
            End If
        Else
            trv.SelectedNode.Text = "(" + cmb.Text + Mid(trv.SelectedNode.Text, 2 + Len(filterCmbStack))
        End If
        ' Tag follows Text so the relative output carries the typed leaf, and the new stack length
        ' drives the next edit.
        trv.SelectedNode.Tag = trv.SelectedNode.Text
        filterCmbStack = cmb.Text
    End Sub

    Private Sub cmb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter in the combo box opens the edit dialog for the current leaf.
                btn_edit_Click(Nothing, Nothing)
        End Select
    End Sub
    ' ================================================================
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        ' Both serialisations are written to the parent type that supplied them in Load.
        If TypeOf parentControl Is dlg_filterfac Then
            CType(parentControl, dlg_filterfac).txt_filter.Text = parseOut(trv.Nodes(0))
            CType(parentControl, dlg_filterfac).realtiveFilter = parseOutRelative(trv.Nodes(0))
        ElseIf TypeOf parentControl Is dlg_options Then
            CType(parentControl, dlg_options).txt_filter_br.Text = parseOut(trv.Nodes(0))
            CType(parentControl, dlg_options).realtiveFilter = parseOutRelative(trv.Nodes(0))
        ElseIf TypeOf parentControl Is dlg_search Then
            CType(parentControl, dlg_search).txt_filter.Text = parseOut(trv.Nodes(0))
            CType(parentControl, dlg_search).realtiveFilter = parseOutRelative(trv.Nodes(0))
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ' ================================================================
    Public Sub btn_parent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_parent.Click
        ' Wraps the selected node in a new AND node at the same position; Public so code outside
        ' the dialog can call it.
        If IsNothing(trv.SelectedNode) Then Exit Sub

        Dim newParent As TreeNode
        Dim myParent As TreeNode = trv.SelectedNode.Parent
        Dim myIndex As Integer = trv.SelectedNode.Index
        newParent = New TreeNode("AND")
        newParent.Name = CType(nodeCounter, String)
        nodeCounter += 1

        ' get node and remove it from parents node list
        Dim mySelf As TreeNode = trv.SelectedNode
        ' The node is detached first, because a TreeNode cannot sit in two node collections at
        ' once.
        trv.SelectedNode.Remove()

        ' put mySelf into the new Parent
        newParent.Nodes.Add(mySelf)
        ' If we came from Root, make newParent the new Root
        If IsNothing(myParent) Then
            ' The selected node was the root, so the tree is now empty and newParent becomes the
            ' only root.
            trv.Nodes.Add(newParent)
        Else
            ' Inserting at the old index keeps the node's position among its siblings.
            myParent.Nodes.Insert(myIndex, newParent)
        End If

        newParent.Expand()
        trv.SelectedNode = newParent
        trv.Select()
        btn_edit.Enabled = False
        btn_child.Enabled = True
    End Sub
    ' ================================================================
    Private Sub btn_child_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_child.Click
        If IsNothing(trv.SelectedNode) Then Exit Sub
        ' A new child starts as the "(...)" placeholder in both Text and Tag and is inserted
        ' first; selecting it runs AfterSelect, which sets the controls.
        Dim newChild As New TreeNode("(...)")
        newChild.Name = CType(nodeCounter, String)
        newChild.Tag = "(...)"
        nodeCounter = nodeCounter + 1
        trv.SelectedNode.Nodes.Insert(0, newChild)
        trv.SelectedNode = newChild
        trv.Select()
    End Sub
    ' ================================================================
    Private Sub btn_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete.Click
        ' get nodes and remove them from parents node list
        If IsNothing(trv.SelectedNode) Then Exit Sub
        ' The node's children are promoted into its place in order, then the node itself is
        ' removed.
        Dim myself As TreeNode = trv.SelectedNode
        Dim myParent As TreeNode = trv.SelectedNode.Parent
        Dim myChildren() As TreeNode = New TreeNode() {}
        Dim tmpChild As TreeNode
        ' Children are copied into an array first, because moving them would change myself.Nodes
        ' during the For Each.
        For Each tmpChild In myself.Nodes
            ReDim Preserve myChildren(UBound(myChildren) + 1)
            myChildren(UBound(myChildren)) = tmpChild
        Next
        ' insert the kids back at my places
        Dim jj As Integer
        ' Each child goes in at myself.Index, which moves one forward after every insert, so order
        ' is kept: [A, X, B] with X holding [c1, c2] becomes [A, c1, c2, X, B] before X is
        ' removed. An empty array has UBound -1, so the loop is skipped.
        For jj = 0 To UBound(myChildren)
            myChildren(jj).Remove()
            If IsNothing(myParent) Then
                trv.Nodes.Insert(myself.Index, myChildren(jj))
            Else
                myParent.Nodes.Insert(myself.Index, myChildren(jj))
            End If
        Next jj
        myself.Remove()
        ' Selection moves to the parent, or to Nothing when the root was deleted.
        trv.SelectedNode = myParent
        trv.Select()
    End Sub
    ' ================================================================
    Private Sub btn_edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_edit.Click
        Dim con As dlg_filterfac_edit
        ' Splits the leaf for the edit dialog. If the full pattern fails, the "(attr...)" form is
        ' tried: a matched attribute gets op "=" and value "...", while "(...)" gives empty attr
        ' and op.
        Dim opPtrn As Regex = New Regex("^\((?<attr>[a-zA-z][\w\d\-]*)(?<rule>(:.+:)?)(?<op><=|>=|~=|<(?!=)|>(?!=)|(?<![<~>])=)(?<value>.*)\)$", RegexOptions.Compiled)
        Dim match As Match = opPtrn.Match(trv.SelectedNode.Text)
        Dim opIn As String = match.Groups("op").Value
        Dim dirtyValue As String = match.Groups("value").Value
        Dim rule As String = match.Groups("rule").Value
        If Not match.Success Then
            opPtrn = New Regex("^\((?<attr>[a-zA-z][\w\d\-]*)\.\.\.\)$", RegexOptions.Compiled)
            match = opPtrn.Match(trv.SelectedNode.Text)
            opIn = IIf(match.Groups("attr").Value = "", "", "=")
            dirtyValue = "..."
            rule = ""
        End If
        con = New dlg_filterfac_edit(False, parentLex, Me, Nothing, New Object() {match.Groups("attr").Value, opIn, rule, dirtyValue})
        ' Shown without blocking by setting Visible, with this form passed as its parent.
        con.Visible = True
    End Sub
    ' ================================================================
    Private Sub btn_move_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_move.Click
        ' move nodes inside this tree
        Dim moveNode As TreeNode = trv.SelectedNode
        ' The browse dialog receives the moving node's Name and returns destinationNode as a node
        ' Name.
        Dim con As filterfac_browse_dialog = New filterfac_browse_dialog(parentLex, Me, moveNode.Name)
        Dim newParentNode As TreeNode
        con.ShowDialog()
        If con.DialogResult = Windows.Forms.DialogResult.OK Then
            ' "0" maps to the root directly because get_node_with_counter never checks the node it
            ' starts from; an unknown Name gives Nothing and nothing moves.
            If con.destinationNode = "0" Then
                newParentNode = trv.Nodes(0)
            Else
                newParentNode = get_node_with_counter(con.destinationNode, trv.Nodes(0))
            End If
            If Not IsNothing(newParentNode) Then
                trv.BeginUpdate()
                moveNode.Remove()
                ' The moved node is appended as the last child of its new parent.
                newParentNode.Nodes.Add(moveNode)
                newParentNode.Expand()
                moveNode.EnsureVisible()
                trv.EndUpdate()
            End If
        End If
    End Sub
    ' ================================================================
    Private Sub btn_up_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_down.Click, btn_up.Click
        ' move nodes up and down in ther parents children list
        Dim parentNode As TreeNode = trv.SelectedNode.Parent
        Dim oldNode As TreeNode = trv.SelectedNode
        Dim index As Integer = trv.SelectedNode.Index
        If sender.Equals(btn_down) Then
            index = index + 1
        Else
            index = index - 1
        End If

        trv.BeginUpdate()
        ' freezeRdb stops the reselection below from triggering radio handlers that would rewrite
        ' the node.
        freezeRdb = True

        oldNode.Remove()
        parentNode.Nodes.Insert(index, oldNode)
        trv.SelectedNode = oldNode

        freezeRdb = False
        trv.EndUpdate()
    End Sub
    ' ================================================================
    Private Sub btn_search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_search.Click
        ' Callback to lex
        Dim con As New lex(parentLex, True, False, Nothing, Nothing)
        ' A new lex instance runs the non-relative filter with the parent's connection info and
        ' linked-attribute setting.
        con.explore(parentLex.ldapConInfo, parseOut(trv.Nodes(0)), parentLex.ldapLinkedAttrHandling)
    End Sub
    ' ================================================================
    Private Function get_node_with_counter(ByVal counter As String, ByVal parent As TreeNode) As TreeNode
        Dim tmpNode As TreeNode
        Dim tmpNode2 As TreeNode

        For Each tmpNode In parent.Nodes
            If tmpNode.Name = counter Then Return tmpNode
        Next

        For Each tmpNode In parent.Nodes

            tmpNode2 = get_node_with_counter(counter, tmpNode)

            If Not IsNothing(tmpNode2) Then Return tmpNode2
        Next

        Return Nothing
    End Function

    ' ================================================================
    Private Function tag_nodes(ByRef txtNode As TreeNode, ByRef tagNode As TreeNode)
        If IsNothing(txtNode) OrElse IsNothing(tagNode) Then
            ask_for_empty_filter("[Could not merge relative filter string into the logical tree]" & vbCrLf & vbCrLf & _
                                 "Null exception")
            Return False
        End If
        ' A count mismatch shows the prompt and returns False, which stops the whole walk.
        If txtNode.Nodes.Count <> tagNode.Nodes.Count Then
            ask_for_empty_filter("[Could not merge relative filter string into the logical tree]" & vbCrLf & vbCrLf & _
                                 "Inbalanced expressions")
            Return False
        End If

        txtNode.Tag = tagNode.Text
        For i = 0 To txtNode.Nodes.Count - 1
            If Not tag_nodes(txtNode.Nodes(i), tagNode.Nodes(i)) Then
                Return False
            End If
        Next
        Return True
    End Function
    ' ================================================================
    Private Function parseIn(ByVal filterStr As String, ByRef parentNode As TreeNode) As Boolean
        ' parses our filter
        Dim n As Integer
        Dim arrHelp() As String = {}
        Dim openerFound As Boolean
        Dim counter As Integer = 0
        Dim childNode As TreeNode
        Dim opening As Integer
        Dim filterRegexNumerical As Regex
        Dim filterRegexOperator As Regex
        Dim filterMatchObj As Match

        ' check for our OUTER round brackets and remove them
        If Not filterStr.StartsWith("(") OrElse _
           Not filterStr.EndsWith(")") Then
            ask_for_empty_filter("[Outer bracket pair missing]:" & vbCrLf & vbCrLf & filterStr)
            Return False
        End If
        filterStr = filterStr.Substring(1, filterStr.Length - 2).Trim
        ' Line breaks are removed after the outer brackets, so filters spread over several lines
        ' still parse.
        filterStr = Replace(Replace(filterStr, vbCrLf, ""), vbLf, "")

        ' empty filter
        If filterStr = "" Then
            ask_for_empty_filter("[Empty content]: ()")
            Return False
        End If

        Select Case filterStr.Substring(0, 1)
            Case "!"
                ' NOT
                parentNode.Text = "NOT"
                ' check for internal syntax
                If Not Mid(filterStr, 2, 1) = "(" OrElse _
                    Not filterStr.EndsWith(")") Then
                    ask_for_empty_filter("[Inner bracket pair missing]:" & vbCrLf & vbCrLf & "(" & filterStr & ")")
                    Return False
                End If
                childNode = New TreeNode
                childNode.Name = nodeCounter
                nodeCounter = nodeCounter + 1
                ' Mid(filterStr, 2) drops the "!" and hands the bracketed child, brackets
                ' included, to the recursion.
                If parseIn(Mid(filterStr, 2), childNode) Then
                    parentNode.Nodes.Add(childNode)
                Else
                    Return False
                End If

            Case "&", "|"
                ' AND OR
                parentNode.Text = IIf(filterStr.StartsWith("&"), "AND", "OR")

                ' If I reach 0 I can create a new sibling
                openerFound = True

                ' inner closing bracket missing at end ?
                If Not filterStr.EndsWith(")") Then
                    ask_for_empty_filter("[Inner closing bracket missing]:" & vbCrLf & vbCrLf & "(" & filterStr & ")")
                    Return False
                End If

                ' walk through the filter
                For i = 2 To Len(filterStr)
                    If Not Mid(filterStr, i, 1) = " " Then
                        If openerFound Then
                            ' we are searching for the next opener
                            If Not Mid(filterStr, i, 1) = "(" Then
                                ask_for_empty_filter("[Inner opening bracket missing]:" & vbCrLf & vbCrLf & "(" & filterStr & ")")
                                Return False
                            Else
                                opening = i
                                openerFound = False
                            End If
                        Else
                            ' we found an opener and are searching for it's closing bracket
                            If Mid(filterStr, i, 1) = "(" Then
                                counter += 1
                            ElseIf Mid(filterStr, i, 1) = ")" Then
                                If counter > 0 Then
                                    counter -= 1
                                ElseIf counter = 0 Then
                                    ' We found our sibling
                                    ReDim Preserve arrHelp(UBound(arrHelp) + 1)
                                    arrHelp(UBound(arrHelp)) = Mid(filterStr, opening, i - opening + 1)
                                    openerFound = True
                                End If

                            End If
                        End If
                    End If
                Next

                ' string end reached without completion ?
                If Not openerFound Then
                    ask_for_empty_filter("[Inner closing bracket missing]:" & vbCrLf & vbCrLf & "(" & filterStr & ")")
                    Return False
                End If

                ' Process all found childs
                For n = 0 To UBound(arrHelp)
                    childNode = New TreeNode
                    childNode.Name = nodeCounter
                    nodeCounter = nodeCounter + 1
                    If parseIn(arrHelp(n), childNode) Then
                        parentNode.Nodes.Add(childNode)
                    Else
                        Return False
                    End If
                Next n

            ' Leaves are first tried as the relative form "(attr...)", kept as is, and then as a
            ' comparison matching the same pattern used in AfterSelect.
            Case Else

                ' An non-empty attribute not containing ~=, >=, <= with a succeeding ... represents a relativ filter
                filterRegexOperator = New Regex("^\((?<attr>[a-zA-z][\w\d\-]*)\.\.\.\)$", RegexOptions.Compiled)
                filterMatchObj = filterRegexOperator.Match("(" & filterStr & ")")
                If filterMatchObj.Success Then
                    parentNode.Text = "(" + filterStr + ")"
                    Return True
                Else
                    ' test for numerical filterstr
                    filterRegexNumerical = New Regex("^\((?<attr>[a-zA-z][\w\d\-]*)(?<rule>(:.+:)?)(?<op><=|>=|~=|<(?!=)|>(?!=)|(?<![<~>])=)(?<value>.*)\)$", RegexOptions.Compiled)
                    filterMatchObj = filterRegexNumerical.Match("(" & filterStr & ")")
                    If filterMatchObj.Success Then
                        ' The escaped brackets, hidden from the bracket search in Load, are turned back.
                        parentNode.Text = "(" + Replace(Replace(filterStr, lexc.C_facDummy1, "\("), lexc.C_facDummy2, "\)") + ")"
                        Return True
                    Else
                        ask_for_empty_filter("[Invalid syntax]:" & vbCrLf & vbCrLf & "(" & filterStr & ")")
                        Return False
                    End If
                End If
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Modal Yes/No prompt; No sets cancelled for Load to close the dialog, while Yes leaves it
    ''' False so Load falls back to an empty AND root.
    ''' </summary>
    Private Sub ask_for_empty_filter(ByVal text As String)
        Dim con As dlg_msgbox
        con = New dlg_msgbox("Filter Syntax Error", _
            "The given LDAP filter is partially invalid. The problematic part is" & vbCrLf & _
            "shown in the data section." & vbCrLf & vbCrLf & _
            "Do you want to continue and start with an empty filter?", _
            text, MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, False, True, Me, 370, 190, 60)
        con.ShowDialog()
        If con.DialogResult = Windows.Forms.DialogResult.No Then cancelled = True
    End Sub

    ' ================================================================
    Private Function parseOut(ByVal parent As TreeNode) As String
        Dim child As TreeNode
        Dim childString As String

        Select Case parent.Text
            Case "AND", "OR"
                ' Roots may have multiple children
                If parent.Nodes.Count = 0 Then Return ""

                ' assemle children
                childString = ""
                For Each child In parent.Nodes
                    childString = childString & parseOut(child)
                Next child
                ' if empty, return empty
                If childString = "" Then Return ""

                ' we have children ??? good add my self here
                Return "(" + IIf(parent.Text = "AND", "&", "|") + childString + ")"

            Case "NOT"
                ' NOTs always have ONE child
                If parent.Nodes.Count = 0 Then Return "" ' no child, nothing to add
                If parent.Nodes.Count <> 1 Then Return "(INVALID)" ' Oooohh something's wrong !!!!

                childString = parseOut(parent.Nodes(0))
                If childString = "" Then Return ""

                ' we have children ??? good add my self here
                Return "(!" + childString + ")"
        End Select

        If Not Strings.Left(parent.Text, 1) = "(" OrElse Not Strings.Right(parent.Text, 1) = ")" Then Return "(INVALID)"
        Return parent.Text
    End Function
    ' ================================================================
    Private Function parseOutRelative(ByVal parent As TreeNode) As String
        Dim child As TreeNode
        Dim childString As String

        Select Case parent.Text
            Case "AND", "OR"
                ' Roots may have multiple children
                If parent.Nodes.Count = 0 Then Return ""

                ' assemle children
                childString = ""
                For Each child In parent.Nodes
                    childString = childString & parseOutRelative(child)
                Next child
                ' if empty, return empty
                If childString = "" Then Return ""

                ' we have children ??? good add my self here
                Return "(" + IIf(parent.Text = "AND", "&", "|") + childString + ")"

            Case "NOT"
                ' NOTs always have ONE child
                If parent.Nodes.Count = 0 Then Return "" ' no child, nothing to add
                If parent.Nodes.Count <> 1 Then Return "(INVALID)" ' Oooohh something's wrong !!!!

                childString = parseOutRelative(parent.Nodes(0))
                If childString = "" Then Return ""

                ' we have children ??? good add my self here
                Return "(!" + childString + ")"
        End Select

        ' The same bracket check as parseOut, applied to the Tag instead of the Text.
        If Not Strings.Left(parent.Tag, 1) = "(" OrElse Not Strings.Right(parent.Tag, 1) = ")" Then Return "(INVALID)"
        Return parent.Tag
    End Function

End Class
