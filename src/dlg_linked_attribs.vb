' Edits the linked attribute pairs for one directory type in a modal dialog, each pair stored as
' "left;right;operator", where the operator is one of eight tag strings that is shown as an image.
' The constructor picks the schema entry and copies the working list and the defaults from the
' options dialog. The Shown handler loads them into the ListView in sorted order, and btn_ok
' writes the list back into linkedAttrs for the caller to read after DialogResult.OK. Selecting
' items, typing into the inputs and pressing the operator buttons keep the inputs, lbl_settings
' and the Add/Replace button in step, with othersAreChanging stopping the two kinds of handler
' from retriggering each other. Option Compare Text makes every string = and Select Case in this
' file case-insensitive, including the operator tag tests.
Option Compare Text

Imports System.Windows.Forms
Imports System.DirectoryServices.Protocols

Public Class dlg_linked_attribs
    Private parentLex As lex
    Private parentOptions As dlg_options
    ''' <summary>
    ''' Working copy of the pairs as "left;right;operator" strings; it is replaced from the ListView
    ''' only when OK is pressed.
    ''' </summary>
    Public linkedAttrs() As String
    ''' <summary>
    ''' Index into G_schema for this directory type; stays -1 when no schema entry matches, which is
    ''' what switches on txtOnly.
    ''' </summary>
    Private schIdx As Integer = -1
    ''' <summary>
    ''' True when no schema is known, so free text boxes are used instead of the schema-filled combo
    ''' boxes and no DN check is made.
    ''' </summary>
    Private txtOnly As Boolean = False
    ''' <summary>
    ''' Set while code changes the selection or the inputs itself, so the SelectedIndexChanged and
    ''' TextChanged handlers ignore those changes.
    ''' </summary>
    Private othersAreChanging As Boolean = False
    ''' <summary>
    ''' Default pairs for this mode, used by btn_reset.
    ''' </summary>
    Private backToDefault As String()
    ''' <summary>
    ''' Set by Ctrl+A in lst_KeyDown so the following KeyPress is marked handled and the A key has
    ''' no further effect.
    ''' </summary>
    Private keySuppress As Boolean = False    ' SuppressKeys

    ''' <summary>
    ''' mode selects the directory type; only the values 1 to 7 assign linkedAttrs, backToDefault
    ''' and the caption.
    ''' </summary>
    Public Sub New(ByVal mode As Integer, ByVal parentLexVar As lex, ByVal parentOptionsVar As dlg_options)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        parentLex = parentLexVar
        parentOptions = parentOptionsVar

        lst.HeaderStyle = ColumnHeaderStyle.None
        lst.Items.Clear()

        ' When the dialog is for the type of the open connection, its schema index is reused;
        ' otherwise G_schema is searched for an entry whose (1)(0) equals mode.
        If mode = parentLex.dirType Then
            schIdx = parentLex.schIdx
        Else
            'get schema and try to match on the fly
            'if no match, enable txt mode
            For i = 0 To G_schema.Length - 1
                If G_schema(i)(1)(0) = mode Then
                    schIdx = i
                    Exit For
                End If
            Next

            ' No match leaves schIdx at -1, so the combo boxes are hidden and the text boxes are
            ' used.
            If schIdx < 0 Then
                txtOnly = True
                cmb_l.Visible = False
                cmb_r.Visible = False
            End If
        End If

        Select Case mode
            Case 1
                ' Clone gives the dialog its own array, so Cancel leaves the options dialog's temp
                ' list as it was.
                linkedAttrs = CType(parentOptions.temp_linkedAttribsOpenLDAP.Clone, String())
                backToDefault = CType(C_linkedAttribsOpenLDAP.Clone, String())
                Me.Text = "Linked Attribute pairs for OpenLDAP environments"
            Case 2
                linkedAttrs = CType(parentOptions.temp_linkedAttribsADS.Clone, String())
                backToDefault = CType(C_linkedAttribsADS.Clone, String())
                Me.Text = "Linked Attribute pairs for Active Directory environments"
            Case 3
                linkedAttrs = CType(parentOptions.temp_linkedAttribsEDir.Clone, String())
                backToDefault = CType(C_linkedAttribsEDir.Clone, String())
                Me.Text = "Linked Attribute pairs for eDirectory environments"
            Case 4
                linkedAttrs = CType(parentOptions.temp_linkedAttribsE55.Clone, String())
                backToDefault = CType(C_linkedAttribsE55.Clone, String())
                Me.Text = "Linked Attribute pairs for Exchange 55 environments"
            Case 5
                linkedAttrs = CType(parentOptions.temp_linkedAttribsDirX.Clone, String())
                backToDefault = CType(C_linkedAttribsDirX.Clone, String())
                Me.Text = "Linked Attribute pairs for DirX environments"
            Case 6
                linkedAttrs = CType(parentOptions.temp_linkedAttribsiPlanet.Clone, String())
                backToDefault = CType(C_linkedAttribsiPlanet.Clone, String())
                Me.Text = "Linked Attribute pairs for iPlanet environments"
            Case 7
                linkedAttrs = CType(parentOptions.temp_linkedAttribsGeneric.Clone, String())
                backToDefault = CType(C_linkedAttribsGeneric.Clone, String())
                Me.Text = "Linked Attribute pairs for generic LDAP environments"
        End Select

        ' Each operator button carries its operator string in Tag; btn_Click copies it to
        ' lbl_settings.Tag, and btn_add_Click stores it as the item's Tag and third field.
        ' lbl_settings starts on the both-ways DN operator, the same as clearText.
        Me.btn_OnlyBackLink_L.Tag = "  x DN -> "
        Me.btn_OnlyBackLink_R.Tag = " <- DN x  "
        Me.btn_WriteThisAndBackLink_Both.Tag = " <- DN -> "
        Me.btn_WriteThisAndBackLink_L.Tag = " - DN -> "
        Me.btn_WriteThisAndBackLink_R.Tag = " <- DN - "
        Me.btn_WriteThisAndSame_Both.Tag = " <<<>>> "
        Me.btn_WriteThisAndSame_L.Tag = " >>>>>> "
        Me.btn_WriteThisAndSame_R.Tag = " <<<<<< "
        Me.lbl_settings.Tag = " <- DN -> "
    End Sub

    Private Sub dlg_linked_attribs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Centers the dialog over the options dialog that opened it.
        Me.Location = New Point(parentOptions.Location.X + parentOptions.Width / 2 - Me.Width / 2, _
                            parentOptions.Location.Y + parentOptions.Height / 2 - Me.Height / 2)
    End Sub

    ''' <summary>
    ''' Splits each "left;right;operator" entry into an icon item with both attributes as subitems,
    ''' sorts them, fills lst, then fills the combo boxes from the schema.
    ''' </summary>
    Private Sub dlg_linked_attribs_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim i As Integer
        Dim newItem As ListViewItem
        Dim enumAttr As IEnumerator
        Dim tmp_str As String
        Dim tmpItems As New ArrayList
        Dim temp_strArr() As String

        For i = 0 To linkedAttrs.Length - 1
            ' For "member;memberOf; <- DN -> " the fields become member, memberOf and " <- DN ->
            ' ", which go to subitem 1, subitem 2 and Tag with image index 0.
            temp_strArr = Split(linkedAttrs(i), ";", , CompareMethod.Text)

            newItem = New ListViewItem("")
            newItem.ImageIndex = op_ImageIndex(temp_strArr(2))
            newItem.Tag = temp_strArr(2)
            newItem.SubItems.Add(temp_strArr(0))
            newItem.SubItems.Add(temp_strArr(1))
            tmpItems.Add(New NormSortWrapper(newItem))
        Next
        ' Items are sorted through NormSortWrapper's comparer with True, 1, 2, the same ordering
        ' sort_lst and btn_reset use, so a list stays in one order however it was built.
        tmpItems.Sort(0, tmpItems.Count, New NormSortWrapper.SortComparer(True, 1, 2))

        For i = 0 To linkedAttrs.Length - 1
            lst.Items.Add(CType(tmpItems(i), NormSortWrapper).sortItem)
        Next

        clearText()

        ' Processes pending window messages so the list is painted before the combo boxes may be
        ' filled from a large schema.
        My.Application.DoEvents()

        ' Runs only when a schema entry exists and its flag (13) is true; the keys of
        ' G_schema(schIdx)(6) become the choices and the autocomplete source of both combo boxes.
        If Not txtOnly AndAlso _
        CBool(G_schema(schIdx)(13)) Then
            'populate supported attributes for sort
            enumAttr = G_schema(schIdx)(6).Keys.GetEnumerator

            While enumAttr.MoveNext
                tmp_str = CType(enumAttr.Current, String)
                cmb_l.Items.Add(tmp_str)
                cmb_l.AutoCompleteCustomSource.Add(tmp_str)
                cmb_r.Items.Add(tmp_str)
                cmb_r.AutoCompleteCustomSource.Add(tmp_str)
            End While
        End If

        ' Sorted is set after the loop, so the items are sorted once rather than kept in order on
        ' every Add.
        cmb_l.Sorted = True
        cmb_r.Sorted = True
    End Sub

    ''' <summary>
    ''' Puts the input area in one of three states: none selected (nothing to add or delete), one
    ''' selected (its pair and operator are loaded for Replace), several selected (delete only).
    ''' </summary>
    Private Sub lst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst.SelectedIndexChanged
        If othersAreChanging Then
            Exit Sub
        End If

        Select Case lst.SelectedItems.Count
            Case 0
                btn_delete.Enabled = False
                btn_add.Text = "Add"
                btn_add.Enabled = False
                Exit Sub
            Case 1
                ' Image index 0 to 7 maps back to the same operator images that btn_Click uses;
                ' op_ImageIndex is the reverse mapping.
                Select Case lst.SelectedItems(0).ImageIndex
                    Case 0
                        Me.lbl_settings.Image = My.Resources.Cmd_LinkAttr_Backlink_Both
                    Case 1
                        Me.lbl_settings.Image = My.Resources.Cmd_LinkAttr_Backlink_L
                    Case 2
                        Me.lbl_settings.Image = My.Resources.Cmd_LinkAttr_Backlink_R
                    Case 3
                        Me.lbl_settings.Image = My.Resources.Cmd_LinkAttr_OnlyBack_L
                    Case 4
                        Me.lbl_settings.Image = My.Resources.Cmd_LinkAttr_OnlyBack_R
                    Case 5
                        Me.lbl_settings.Image = My.Resources.Cmd_LinkAttr_Value_Both
                    Case 6
                        Me.lbl_settings.Image = My.Resources.Cmd_LinkAttr_Value_L
                    Case 7
                        Me.lbl_settings.Image = My.Resources.Cmd_LinkAttr_Value_R
                End Select
                Me.lbl_settings.Tag = lst.SelectedItems(0).Tag

                ' Guarded so loading the pair into the inputs does not make cmb_txt_TextChanged
                ' search and reselect the list.
                othersAreChanging = True
                If txtOnly Then
                    txt_l.Text = lst.SelectedItems(0).SubItems(1).Text
                    txt_r.Text = lst.SelectedItems(0).SubItems(2).Text
                Else
                    cmb_l.Text = lst.SelectedItems(0).SubItems(1).Text
                    cmb_r.Text = lst.SelectedItems(0).SubItems(2).Text
                End If
                othersAreChanging = False

                btn_add.Text = "Replace"
                Me.AcceptButton = btn_ok
                btn_add.Enabled = True
                btn_delete.Enabled = True
            Case Else
                btn_add.Text = "Add"
                Me.AcceptButton = btn_ok
                btn_add.Enabled = False
                btn_delete.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Ctrl+A selects every item and Delete removes the selected ones; both clear the inputs
    ''' afterwards.
    ''' </summary>
    Private Sub lst_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst.KeyDown
        Dim i As Integer

        Select Case e.KeyCode
            Case Keys.A
                'select all
                othersAreChanging = True
                ' A without Ctrl still clears the inputs, but selects nothing.
                If Control.ModifierKeys = Keys.Control Then
                    For i = 0 To lst.Items.Count - 1
                        lst.Items(i).Selected = True
                    Next
                    keySuppress = True
                End If
                Call clearText()
                othersAreChanging = False
            Case Keys.Delete
                'delete item
                othersAreChanging = True
                If lst.SelectedItems.Count > 0 Then
                    ' Runs backwards because each removal shrinks SelectedItems; going forward
                    ' would skip items and run past the end.
                    For i = lst.SelectedItems.Count - 1 To 0 Step -1
                        lst.Items.Remove(lst.SelectedItems(i))
                    Next i
                End If
                othersAreChanging = False
                Call clearText()
        End Select
    End Sub

    ''' <summary>
    ''' Consumes only the one KeyPress that follows Ctrl+A, then resets the flag.
    ''' </summary>
    Private Sub lst_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst.KeyPress
        If keySuppress Then
            e.Handled = True
            keySuppress = False
        End If
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Dim i As Integer

        ' Rebuilds linkedAttrs in display order from subitems 1 and 2 and the operator in Tag; an
        ' empty list gives a zero-length array.
        ReDim linkedAttrs(lst.Items.Count - 1)

        For i = 0 To lst.Items.Count - 1
            linkedAttrs(i) = lst.Items(i).SubItems(1).Text & _
            ";" & lst.Items(i).SubItems(2).Text & _
            ";" & lst.Items(i).Tag
        Next

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Dim strL As String
        Dim strR As String
        Dim enumerator As IEnumerator
        Dim newItem As ListViewItem
        Dim tmpStr As String = ""
        Dim tmpFea As String = ""
        Dim tmpMsg As dlg_msgbox
        Dim left_isDN, right_isDN As Boolean

        ' txtOnly decides which pair of inputs holds the attribute names.
        strL = CStr(IIf(txtOnly, txt_l.Text, cmb_l.Text))
        strR = CStr(IIf(txtOnly, txt_r.Text, cmb_r.Text))

        ' A pair of one attribute with itself is rejected; case is ignored, so cn and CN count as
        ' the same.
        If strL.ToLower = strR.ToLower Then
            tmpMsg = New dlg_msgbox("Schema Warning", _
            "You can only define link relation between different attributes.", _
            "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, _
            , , Me, 345, 110, 60)
            tmpMsg.ShowDialog()
            Exit Sub
        End If

        'question if added a DN attribute and the schema is known
        If Not txtOnly AndAlso _
        CBool(G_schema(schIdx)(13)) Then
            ' Only the attribute on the side that carries the DN is checked: the left one for " -
            ' DN -> " and "  x DN -> ", the right one for " <- DN - " and " <- DN x  ", both for "
            ' <- DN -> "; the value operators skip the check.
            If lbl_settings.Tag = " - DN -> " OrElse _
            lbl_settings.Tag = "  x DN -> " Then
                If Not containsDN(Nothing, strL, "", True, schIdx, tmpFea) Then
                    tmpStr = "attribute [" & strL & "]"
                End If
            ElseIf lbl_settings.Tag = " <- DN - " OrElse _
            lbl_settings.Tag = " <- DN x  " Then
                If Not containsDN(Nothing, strR, "", True, schIdx, tmpFea) Then
                    tmpStr = "attribute [" & strR & "]"
                End If
            ElseIf lbl_settings.Tag = " <- DN -> " Then
                ' left_isDN and right_isDN hold the negated containsDN result, so True here means
                ' the attribute was not found as a DN attribute.
                left_isDN = Not containsDN(Nothing, strL, "", True, schIdx, tmpFea)
                right_isDN = Not containsDN(Nothing, strR, "", True, schIdx, tmpFea)

                If left_isDN AndAlso right_isDN Then
                    tmpStr = "attributes you chose"
                ElseIf left_isDN Then
                    tmpStr = "attribute [" & strL & "]"
                ElseIf right_isDN Then
                    tmpStr = "attribute [" & strR & "]"
                End If
            End If
        End If

        ' A non-empty tmpStr means at least one DN-side attribute failed the check; the user can
        ' still go on by answering Yes.
        If tmpStr <> "" Then
            'ask "Are you sure?"
            tmpMsg = New dlg_msgbox("Schema Warning", _
                "The " & tmpStr & _
                " could not be detected as " & _
                IIf(tmpStr.StartsWith("attributes"), "DN attributes", "a DN attribute") & _
                " in the directory schema." & _
                "The mechanism to create valid backlinks for this attribute's values may fail." & _
                vbCrLf & vbCrLf & _
                "Do you want to proceed?", _
                "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, _
                , , Me, 385, 130, 80)

            If tmpMsg.ShowDialog = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        ' The button text carries the mode: "Add" merges a new item into the sorted list, and
        ' "Replace" edits the single selected item in place and then sorts again.
        If btn_add.Text = "Add" Then
            newItem = New ListViewItem("")
            newItem.ImageIndex = op_ImageIndex(CStr(Me.lbl_settings.Tag))
            newItem.Tag = lbl_settings.Tag
            newItem.SubItems.Add(strL)
            newItem.SubItems.Add(strR)
            sort_lst(newItem)
        Else
            lst.SelectedItems(0).ImageIndex = op_ImageIndex(CStr(Me.lbl_settings.Tag))
            lst.SelectedItems(0).Tag = lbl_settings.Tag
            lst.SelectedItems(0).SubItems(1).Text = strL
            lst.SelectedItems(0).SubItems(2).Text = strR
            sort_lst()
        End If

        ' sort_lst has cleared the inputs by now; selecting the matching item makes
        ' lst_SelectedIndexChanged load it back, so the button shows Replace again. The = test is
        ' case-insensitive, so ToLower changes nothing, and every matching item is selected.
        enumerator = lst.Items.GetEnumerator
        While enumerator.MoveNext
            newItem = CType(enumerator.Current, ListViewItem)
            If newItem.SubItems(1).Text = strL AndAlso _
            newItem.SubItems(2).Text.ToLower = strR Then
                newItem.Selected = True
                newItem.EnsureVisible()
            End If
        End While
    End Sub

    Private Sub btn_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete.Click
        Dim enumerator As IEnumerator
        Dim cursor As ListViewItem
        Dim i As Integer
        Dim tmpHash As New Hashtable

        ' The selected items are copied into a Hashtable first, because removing items while
        ' enumerating SelectedItems would change that collection during the loop.
        For i = 0 To lst.SelectedItems.Count - 1
            tmpHash.Add(lst.SelectedItems(i), 0)
        Next

        enumerator = tmpHash.Keys.GetEnumerator
        While enumerator.MoveNext
            cursor = CType(enumerator.Current, ListViewItem)

            cursor.Remove()
        End While

        clearText()
    End Sub

    Private Sub btn_reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_reset.Click
        Dim newItem As ListViewItem
        Dim i As Integer
        Dim temp_strArr() As String
        Dim tmpItems As New ArrayList
        Dim tmpMsg As dlg_msgbox

        tmpMsg = New dlg_msgbox("Reset Settings", _
                "You want to delete the current list and reset the content " & _
                "to the LEX default values?", _
                "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, _
                , , Me, 350, 120, 45)

        ' On Yes, if the dialog is for the open connection's schema and dirType is 2,
        ' backToDefault is first passed to mod_ad.get_ad_linked_attributes with the connection,
        ' G_schema(schIdx)(12)(0) and the page size; the list is then rebuilt from backToDefault.
        If tmpMsg.ShowDialog = Windows.Forms.DialogResult.Yes Then
            'back to default
            If parentLex.schIdx = Me.schIdx AndAlso _
            parentLex.dirType = 2 Then
                'if as template we read from the active connection
                'active directory
                mod_ad.get_ad_linked_attributes(parentLex.ldapCon, _
                                                CStr(G_schema(schIdx)(12)(0)), _
                                                parentLex.ldapConInfo.ldapPageSize, _
                                                backToDefault)
            End If

            ' The list is cleared before the defaults are loaded, so any edits made in this dialog
            ' are discarded.
            lst.Items.Clear()

            For i = 0 To backToDefault.Length - 1
                temp_strArr = Split(backToDefault(i), ";", , CompareMethod.Text)

                newItem = New ListViewItem("")
                newItem.ImageIndex = op_ImageIndex(temp_strArr(2))
                newItem.Tag = temp_strArr(2)
                newItem.SubItems.Add(temp_strArr(0))
                newItem.SubItems.Add(temp_strArr(1))
                tmpItems.Add(New NormSortWrapper(newItem))
            Next
            ' Same parse and sort as in the Shown handler, so a reset list looks like a freshly
            ' opened one.
            tmpItems.Sort(0, tmpItems.Count, New NormSortWrapper.SortComparer(True, 1, 2))

            For i = 0 To backToDefault.Length - 1
                lst.Items.Add(CType(tmpItems(i), NormSortWrapper).sortItem)
            Next
            clearText()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the eight operator buttons: the button's Tag becomes the current operator, its
    ''' image is shown, and Enter now triggers Add/Replace.
    ''' </summary>
    Private Sub btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_WriteThisAndBackLink_L.Click, btn_WriteThisAndBackLink_R.Click, btn_WriteThisAndBackLink_Both.Click, btn_OnlyBackLink_L.Click, btn_OnlyBackLink_R.Click, btn_WriteThisAndSame_L.Click, btn_WriteThisAndSame_R.Click, btn_WriteThisAndSame_Both.Click
        lbl_settings.Tag = sender.Tag

        Select Case sender.Tag
            Case " <- DN -> "
                lbl_settings.Image = My.Resources.Cmd_LinkAttr_Backlink_Both
            Case " - DN -> "
                lbl_settings.Image = My.Resources.Cmd_LinkAttr_Backlink_L
            Case " <- DN - "
                lbl_settings.Image = My.Resources.Cmd_LinkAttr_Backlink_R
            Case "  x DN -> "
                lbl_settings.Image = My.Resources.Cmd_LinkAttr_OnlyBack_L
            Case " <- DN x  "
                lbl_settings.Image = My.Resources.Cmd_LinkAttr_OnlyBack_R
            Case " <<<>>> "
                lbl_settings.Image = My.Resources.Cmd_LinkAttr_Value_Both
            Case " >>>>>> "
                lbl_settings.Image = My.Resources.Cmd_LinkAttr_Value_L
            Case " <<<<<< "
                lbl_settings.Image = My.Resources.Cmd_LinkAttr_Value_R
        End Select

        Me.AcceptButton = btn_add
    End Sub

    ''' <summary>
    ''' Maps an operator string to its image index 0 to 7; any other string returns the Integer
    ''' default 0, the both-ways DN image.
    ''' </summary>
    Private Function op_ImageIndex(ByVal opStr As String) As Integer
        Select Case opStr
            Case " <- DN -> "
                Return 0
            Case " - DN -> "
                Return 1
            Case " <- DN - "
                Return 2
            Case "  x DN -> "
                Return 3
            Case " <- DN x  "
                Return 4
            Case " <<<>>> "
                Return 5
            Case " >>>>>> "
                Return 6
            Case " <<<<<< "
                Return 7
        End Select
    End Function

    ''' <summary>
    ''' Sort the value box and resets all input data
    ''' </summary>
    ''' <param name="newItem">An item, which is not in the value box, but should be sorted in.</param>
    Private Sub sort_lst(Optional ByVal newItem As ListViewItem = Nothing)
        Dim arr As New ArrayList
        Dim count As Integer
        Dim i As Integer

        count = lst.Items.Count

        ' Wait cursor and BeginUpdate/EndUpdate keep the list from repainting while every item is
        ' removed and added back.
        Cursor = Cursors.WaitCursor
        lst.BeginUpdate()

        'add all items to sortarray
        'lstV-sort does not work on subitems
        For i = 0 To count - 1
            ' The existing ListViewItems are wrapped, not copied, so the same objects are added
            ' back after Clear.
            arr.Add(New NormSortWrapper(lst.Items(i)))
        Next

        'add new Item
        If Not IsNothing(newItem) Then
            arr.Add(New NormSortWrapper(newItem))
        End If

        count = arr.Count
        ' count is reread because the new item makes the array one longer than the list.
        arr.Sort(0, arr.Count, New NormSortWrapper.SortComparer(True, 1, 2))

        'clear, repopulate arrays and reset all
        lst.Items.Clear()

        For i = 0 To count - 1
            lst.Items.Add(CType(arr.Item(i), NormSortWrapper).sortItem)
        Next

        'reset all
        txt_l.Text = ""
        txt_r.Text = ""
        cmb_l.Text = ""
        cmb_r.Text = ""
        ' The inputs and operator are reset here just as in clearText, so after Add or Replace the
        ' inputs are empty.
        lbl_settings.Image = My.Resources.Cmd_LinkAttr_Backlink_Both
        lbl_settings.Tag = " <- DN -> "

        lst.EndUpdate()
        Me.Update()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Empties all four inputs and sets the operator back to " &lt;- DN -&gt; " with its image.
    ''' </summary>
    Private Sub clearText()
        txt_l.Text = ""
        txt_r.Text = ""
        cmb_l.Text = ""
        cmb_r.Text = ""
        lbl_settings.Image = My.Resources.Cmd_LinkAttr_Backlink_Both
        lbl_settings.Tag = " <- DN -> "
    End Sub

    ''' <summary>
    ''' Keeps the list selection in step with the typed pair: a case-insensitive match in either
    ''' order selects that item and makes the button Replace, otherwise the selection is cleared.
    ''' </summary>
    Private Sub cmb_txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_l.TextChanged, cmb_r.TextChanged, txt_l.TextChanged, txt_r.TextChanged
        Dim i As Integer
        Dim l As String
        Dim r As String
        Dim selected_anything As Boolean = False

        If othersAreChanging Then
            Exit Sub
        End If

        ' Reads the pair from whichever kind of input raised the event, text boxes or combo boxes.
        If sender.Equals(txt_l) OrElse sender.Equals(txt_r) Then
            l = txt_l.Text.ToLower
            r = txt_r.Text.ToLower
        Else
            l = cmb_l.Text.ToLower
            r = cmb_r.Text.ToLower
        End If

        ' A reversed pair counts as a match: with "manager;directReports" in the list, l =
        ' "directreports" and r = "manager" selects that item.
        For i = 0 To lst.Items.Count - 1
            If (l = lst.Items(i).SubItems(1).Text.ToLower AndAlso _
            r = lst.Items(i).SubItems(2).Text.ToLower) OrElse _
            (l = lst.Items(i).SubItems(2).Text.ToLower AndAlso _
            r = lst.Items(i).SubItems(1).Text.ToLower) Then
                othersAreChanging = True
                lst.SelectedItems.Clear()
                lst.Items(i).Selected = True
                lst.Items(i).EnsureVisible()
                othersAreChanging = False
                selected_anything = True
                Exit For
            End If
        Next
        ' Clearing the selection here is not guarded, so lst_SelectedIndexChanged runs and resets
        ' the button; the lines below then set it from the typed text.
        If Not selected_anything Then
            lst.SelectedItems.Clear()
        End If

        If l <> "" AndAlso r <> "" Then
            Me.AcceptButton = btn_add
        Else
            Me.AcceptButton = btn_ok
        End If

        ' Add/Replace is enabled only when both sides are non-empty; with both filled, Enter
        ' triggers it instead of OK.
        btn_add.Enabled = If(l.Length > 0 AndAlso r.Length > 0, True, False)
        btn_add.Text = CStr(IIf(selected_anything, "Replace", "Add"))
    End Sub
End Class
