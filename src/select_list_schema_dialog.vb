' A dialog for editing a list of attribute or class names, chosen by mode, that starts from the
' strings passed in and lives in lst. When the connection has a schema that fits the mode, the
' names from that schema are offered in the combo box and in a multi-select picker. Entries come
' from typing (Add button or Enter), from the picker, from the reset defaults, or are removed with
' Delete. Duplicates are caught without regard to case. On OK, mode 49 also drops four operational
' attributes and removes duplicates. Option Compare Text makes every "=" and "<>" string
' comparison here case-insensitive.
Option Compare Text

Imports System.Windows.Forms
Imports LEX.lexv

Partial Public Class select_list_schema_dialog
    ''' <summary>
    ''' Initial entries shown in lst when the form loads; blank or whitespace-only entries are
    ''' skipped there.
    ''' </summary>
    Private selectList() As String
    Private mode, posx, posy As Integer
    ''' <summary>
    ''' Source of the schema state (gotSchema, schIdx, dirType) and the server name used in warning
    ''' messages.
    ''' </summary>
    Private parentLex As lex
    ''' <summary>
    ''' Set by Ctrl+A in lst_KeyDown and cleared by the next KeyPress on lst, which it marks handled
    ''' so the keystroke does not act on the list after everything was selected.
    ''' </summary>
    Private keySuppress As Boolean = False
    ''' <summary>
    ''' Default list for the Reset button. It is assigned only in Load's mode cases; modes 46, 49,
    ''' 50 and 100 leave it unset and hide btn_reset instead.
    ''' </summary>
    Private backToDefault() As String

    ''' <summary>
    ''' constructor
    ''' </summary>
    ''' <param name="selectListVar">string array</param>
    ''' <param name="posxVar">integer, x position of the dialog</param>
    ''' <param name="posyVar">integer, y position of the dialog</param>
    ''' <param name="modeVar">integer, 43-49 = attribute lists; 50-57 = container classes; 100-107 = pseudo container classes</param>
    Public Sub New(ByVal selectListVar() As String, _
                   ByVal posxVar As Integer, _
                   ByVal posyVar As Integer, _
                   ByVal modeVar As Integer, _
                   ByVal parentLexVar As lex)
        InitializeComponent()
        ' The array is kept by reference and only read in Load; edits are made to lst, not to this
        ' array.
        selectList = selectListVar
        posx = posxVar
        posy = posyVar
        mode = modeVar
        parentLex = parentLexVar
    End Sub

    Private Sub select_attributes_dialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim attrName As String
        ' Places the dialog at the caller's screen coordinates; btn_select_Click offsets its
        ' picker 20 pixels from the same point.
        Me.Location = New Point(posx, posy)
        ' Wait cursor while the schema tables are enumerated into the combo box; it is reset to
        ' Default at the end of Load.
        Me.Cursor = Cursors.WaitCursor
        Select Case mode
            Case 43
                lbl_header.Text = "These are the attributes which are handled as GUID attributes:"
                Me.Text = "Choose GUID Attributes"
                Me.backToDefault = C_GUIDAttributes
            Case 44
                lbl_header.Text = "These are the attributes which are handled as bitmap images / photos:"
                Me.Text = "Choose Bitmap Image Attributes"
                Me.backToDefault = C_BitmapAttributes
            Case 45
                lbl_header.Text = "These are the attributes which needs to be set with ';binary' option in LDAP reuests:"
                Me.Text = "Choose Binary Option Interval Attributes"
                Me.backToDefault = C_BinaryOptionAttributes
            Case 46
                lbl_header.Text = "These are the attributes which are shown as short RDNs in the attribute list when the friendly name output is active:"
                Me.Text = "Choose Short RDN Output Attributes"
                btn_reset.Visible = False
            Case 47
                lbl_header.Text = "These are the attributes which are handled as Microsoft interval values:"
                Me.Text = "Choose MS Interval Attributes"
                Me.backToDefault = C_MSIntervalAttributes
            Case 48
                lbl_header.Text = "These are the attributes which are handled as Microsoft datetime values:"
                Me.Text = "Choose MS DateTime Attributes"
                Me.backToDefault = C_MSDateTimeAttributes
            Case 49
                lbl_header.Text = "These are the additional attributes to show as columns in the object list:"
                Me.Text = "Choose Columns"
                btn_reset.Visible = False
            Case 50
                lbl_header.Text = "Select the classes which should be treated as real containers in LDAP directories:"
                Me.Text = "Container Classes"
                btn_reset.Visible = False
            Case 51
                lbl_header.Text = "Select the classes which should be treated as real containers in OpenLDAP directories:"
                Me.Text = "Container Classes"
                Me.backToDefault = C_containersOpenLDAP
            Case 52
                lbl_header.Text = "Select the classes which should be treated as real containers in ADS directories:"
                Me.Text = "Container Classes"
                Me.backToDefault = C_containersADS
            Case 53
                lbl_header.Text = "Select the classes which should be treated as real containers in eDirectory directories:"
                Me.Text = "Container Classes"
                Me.backToDefault = C_containersEDir
            Case 54
                lbl_header.Text = "Select the classes which should be treated as real containers in Exchange 5.x directories:"
                Me.Text = "Container Classes"
                Me.backToDefault = C_containersE55
            Case 55
                lbl_header.Text = "Select the classes which should be treated as real containers in DirX directories:"
                Me.Text = "Container Classes"
                Me.backToDefault = C_containersDirX
            Case 56
                lbl_header.Text = "Select the classes which should be treated as real containers in iPlanet directories:"
                Me.Text = "Container Classes"
                Me.backToDefault = C_containersiPlanet
            Case 57
                lbl_header.Text = "Select the classes which should be treated as real containers in Generic LDAP directories:"
                Me.Text = "Container Classes"
                Me.backToDefault = C_containersGeneric
            Case 100
                lbl_header.Text = "Select the classes which should be treated as pseudo containers in LDAP directories:"
                Me.Text = "Pseudo Container Classes"
                btn_reset.Visible = False
            Case 101
                lbl_header.Text = "Select the classes which should be treated as pseudo containers in OpenLDAP directories:"
                Me.Text = "Pseudo Container Classes"
                Me.backToDefault = C_pseudoContainersOpenLDAP
            Case 102
                lbl_header.Text = "Select the classes which should be treated as pseudo containers in ADS directories:"
                Me.Text = "Pseudo Container Classes"
                Me.backToDefault = C_pseudoContainersADS
            Case 103
                lbl_header.Text = "Select the classes which should be treated as pseudo containers in eDirectory directories:"
                Me.Text = "Pseudo Container Classes"
                Me.backToDefault = C_pseudoContainersEDir
            Case 104
                lbl_header.Text = "Select the classes which should be treated as pseudo containers in Exchange 5.x directories:"
                Me.Text = "Pseudo Container Classes"
                Me.backToDefault = C_pseudoContainersE55
            Case 105
                lbl_header.Text = "Select the classes which should be treated as pseudo containers in DirX directories:"
                Me.Text = "Pseudo Container Classes"
                Me.backToDefault = C_pseudoContainersDirX
            Case 106
                lbl_header.Text = "Select the classes which should be treated as pseudo containers in iPlanet directories:"
                Me.Text = "Pseudo Container Classes"
                Me.backToDefault = C_pseudoContainersiPlanet
            Case 107
                lbl_header.Text = "Select the classes which should be treated as pseudo containers in Generic LDAP directories:"
                Me.Text = "Pseudo Container Classes"
                Me.backToDefault = C_pseudoContainersGeneric
        End Select
        ' Copies the current entries into the list box, dropping empty and whitespace-only
        ' strings.
        For i = 0 To UBound(selectList)
            If selectList(i).Trim.Length > 0 Then
                lst.Items.Add(selectList(i))
            End If
        Next
        ' Attribute modes (below 50) use the schema's attribute table, entry 6 of the schema
        ' record.
        If parentLex.gotSchema AndAlso (mode < 50 OrElse mode = parentLex.dirType) Then
            ' attribute lists: offer the schema attributes
            For Each attrName In lexv.G_schema(parentLex.schIdx)(6).Keys
                ' In mode 49 (extra object-list columns) the four operational attributes are left
                ' out of the suggestions; btn_ok_Click removes them again in case they were typed
                ' in.
                If mode <> 49 OrElse _
                    (LCase(attrName) <> "modifytimestamp" AndAlso _
                    LCase(attrName) <> "modifiersname" AndAlso _
                    LCase(attrName) <> "createtimestamp" AndAlso _
                    LCase(attrName) <> "creatorsname") Then
                    cmb.Items.Add(attrName)
                    cmb.AutoCompleteCustomSource.Add(attrName)
                End If
            Next
            ' Setting Sorted after filling puts the suggestions in alphabetical order.
            cmb.Sorted = True
            ' The picker reads the schema tables without checking gotSchema, so it is enabled only
            ' in these branches.
            btn_select.Enabled = True
        ElseIf parentLex.gotSchema AndAlso (mode = 50 + parentLex.dirType OrElse mode = 100 + parentLex.dirType) Then
            ' containers or pseudo containers of the schema's directory type: offer the schema classes
            For Each attrName In CType(lexv.G_schema(parentLex.schIdx)(5), Hashtable).Keys
                cmb.Items.Add(attrName)
                cmb.AutoCompleteCustomSource.Add(attrName)
            Next
            cmb.Sorted = True
            btn_select.Enabled = True
        Else
            ' No fitting schema, for example an ADS list edited while the connection is of another
            ' directory type: names can only be typed by hand.
            btn_select.Enabled = False
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Dim attr As String
        Dim h As Hashtable
        Dim i As Integer
        ' Mode 49 rebuilds the list through a Hashtable before closing. Duplicate keys collapse
        ' and the four operational attributes are dropped. Example: cn, mail, cn, createTimestamp
        ' becomes cn, mail.
        If mode = 49 Then
            h = New Hashtable
            For i = 0 To lst.Items.Count - 1
                If LCase(lst.Items(i)) <> "modifytimestamp" AndAlso _
                    LCase(lst.Items(i)) <> "modifiersname" AndAlso _
                    LCase(lst.Items(i)) <> "createtimestamp" AndAlso _
                    LCase(lst.Items(i)) <> "creatorsname" Then
                    ' Hashtable keys compare case-sensitively by default, so "cn" and "CN" both
                    ' survive this step.
                    h(lst.Items(i)) = 0
                End If
            Next
            lst.Items.Clear()
            ' The rebuilt order follows Hashtable enumeration, not the order the user had.
            For Each attr In h.Keys
                lst.Items.Add(attr)
            Next
        End If
        ' On OK the edited entries remain in lst for whoever opened the dialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Dim valueOK As Boolean = False
        Dim i As Integer
        Dim mb As dlg_msgbox
        ' For the Add button a name missing from the schema only produces a non-modal warning
        ' (Show, not ShowDialog); the name is still added below. Pressing Enter in the combo box
        ' refuses it instead.
        If mode < 50 AndAlso parentLex.gotSchema Then
            If Not lexv.G_schema(parentLex.schIdx)(6).Contains(cmb.Text) Then
                mb = New dlg_msgbox("Schema Warning", _
                                    "The attribute you choose is not contained in the schema" & vbCrLf & "of LDAP server [" & parentLex.ldapConInfo.ldapServer & "]", _
                                    "", MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, _
                                    False, False, _
                                    Me, 325, 110, 60)
                mb.Show()
            End If
        End If
        ' Class modes check the schema's class table (entry 5) in the same warn-but-continue way.
        If mode >= 50 AndAlso parentLex.gotSchema Then
            If Not CType(lexv.G_schema(parentLex.schIdx)(5), Hashtable).Contains(cmb.Text) Then
                mb = New dlg_msgbox("Schema Warning", _
                                    "The class you choose is not contained in the schema" & vbCrLf & "of LDAP server [" & parentLex.ldapConInfo.ldapServer & "]", _
                                    "", MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, _
                                    False, False, _
                                    Me, 325, 110, 60)
                mb.Show()
            End If
        End If
        ' Duplicate check by lowercase comparison; an existing entry in any case blocks the add.
        For i = 0 To lst.Items.Count - 1
            If lst.Items(i).ToLower = cmb.Text.ToLower Then
                valueOK = True
                Exit For
            End If
        Next
        If Not valueOK Then
            lst.Items.Add(cmb.Text)
        End If
        ' After an add, Enter goes back to OK. Clearing the text also fires cmb_TextChanged, which
        ' disables btn_add.
        Me.AcceptButton = btn_ok
        cmb.Text = ""
    End Sub

    Private Sub btn_select_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_select.Click
        Dim i As Integer = 0
        Dim dlal_select_list As dlg_select_list
        Dim attr As String
        Dim inList As Boolean
        Dim j As Integer
        Dim ATs() As Object
        If mode < 50 Then
            ' ReDim with Count makes the upper bound equal to Count, one slot more than there are
            ' keys. That slot, plus any slots for names skipped in mode 49, stays Nothing in the
            ' array given to the picker.
            ReDim ATs(CType(lexv.G_schema(parentLex.schIdx)(6), Hashtable).Count)
            For Each attr In CType(lexv.G_schema(parentLex.schIdx)(6), Hashtable).Keys
                ' This filter also drops objectclass, which the combo-box suggestions in Load
                ' keep.
                If mode <> 49 OrElse _
                    (LCase(attr) <> "objectclass" AndAlso _
                    LCase(attr) <> "modifytimestamp" AndAlso _
                    LCase(attr) <> "modifiersname" AndAlso _
                    LCase(attr) <> "createtimestamp" AndAlso _
                    LCase(attr) <> "creatorsname") Then
                    ATs(i) = attr
                    i += 1
                End If
            Next
        Else
            ' Class modes offer every schema class name without filtering.
            ReDim ATs(CType(lexv.G_schema(parentLex.schIdx)(5), Hashtable).Count)
            For Each attr In CType(lexv.G_schema(parentLex.schIdx)(5), Hashtable).Keys
                ATs(i) = attr
                i += 1
            Next
        End If
        dlal_select_list = New dlg_select_list(ATs, posx + 20, posy + 20, 1, 0, 1, 0, True)
        Select Case mode
            Case 46, 47, 48
                dlal_select_list.Text = "Schema Attributes"
                dlal_select_list.lbl_header.Text = "Select Attributes:"
            Case 49
                dlal_select_list.Text = "Schema Attributes"
                dlal_select_list.lbl_header.Text = "Select Attributes to show:"
            Case 51, 52, 53, 55, 56, 57
                dlal_select_list.Text = "Schema Classes"
                dlal_select_list.lbl_header.Text = "Select Container Classes:"
            Case 101, 102, 103, 105, 106, 107
                dlal_select_list.Text = "Schema Classes"
                dlal_select_list.lbl_header.Text = "Select Container Classes:"
        End Select
        ' Only a confirmed picker adds entries. Each selected item's Text is appended unless lst
        ' already holds it in any case.
        If dlal_select_list.ShowDialog() = Windows.Forms.DialogResult.OK Then
            For i = 0 To dlal_select_list.lst.SelectedItems.Count - 1
                inList = False
                For j = 0 To lst.Items.Count - 1
                    If lst.Items(j).ToLower = dlal_select_list.lst.SelectedItems(i).Text.ToLower Then
                        inList = True
                        Exit For
                    End If
                Next
                If Not inList Then
                    lst.Items.Add(dlal_select_list.lst.SelectedItems(i).Text)
                End If
            Next
        End If
    End Sub

    Private Sub btn_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete.Click
        Dim i As Integer
        If lst.SelectedItems.Count > 0 Then
            ' Removes from the last selected item back to the first, so each removal leaves the
            ' indexes of the ones still to be removed unchanged.
            For i = lst.SelectedItems.Count - 1 To 0 Step -1
                lst.Items.Remove(lst.SelectedItems(i))
            Next
        End If
        ' Selects and focuses the first remaining item, so Delete can be pressed again at once.
        If lst.Items.Count > 0 Then
            lst.SelectedItems.Add(lst.Items(0))
            lst.Select()
            lst.Focus()
        End If
    End Sub

    Private Sub cmb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb.KeyDown
        Dim valueOK As Boolean
        Dim i As Integer
        Dim mb As dlg_msgbox
        Select Case e.KeyCode
            ' Enter in the combo box validates strictly: a name missing from the schema shows a
            ' message owned by the main window and the handler exits without adding.
            Case Keys.Enter
                valueOK = False
                If mode < 50 And Not CType(lexv.G_schema(parentLex.schIdx)(6), Hashtable).Contains(cmb.Text) Then
                    mb = New dlg_msgbox("Schema Error", _
                                        "The attribute you choose is not contained in the schema" & vbCrLf & "of LDAP server [" & parentLex.ldapConInfo.ldapServer & "]", _
                                        "", MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, _
                                        False, False, _
                                        parentLex, 325, 110, 60)
                    mb.Show()
                    Exit Sub
                End If
                ' Class check for modes above 50; otherwise the same add-and-deduplicate steps as
                ' btn_add_Click follow.
                If mode > 50 And Not CType(lexv.G_schema(parentLex.schIdx)(5), Hashtable).Contains(cmb.Text) Then
                    mb = New dlg_msgbox("Schema Error", _
                                        "The class you choose is not contained in the schema" & vbCrLf & "of LDAP server [" & parentLex.ldapConInfo.ldapServer & "]", _
                                        "", MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, _
                                        False, False, _
                                        parentLex, 325, 110, 60)
                    mb.Show()
                    Exit Sub
                End If
                For i = 0 To lst.Items.Count - 1
                    If lst.Items(i).ToLower = cmb.Text.ToLower Then
                        valueOK = True
                        Exit For
                    End If
                Next
                If Not valueOK Then
                    lst.Items.Add(cmb.Text)
                End If
                Me.AcceptButton = btn_ok
                cmb.Text = ""
        End Select
    End Sub

    Private Sub lst_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst.KeyDown
        Dim i As Integer
        Select Case e.KeyCode
            Case Keys.A
                ' Only Ctrl alone counts; with Ctrl+Shift+A, ModifierKeys is not equal to
                ' Keys.Control and nothing is selected.
                If (Control.ModifierKeys = Keys.Control) Then
                    For i = 0 To lst.Items.Count - 1
                        lst.SetSelected(i, True)
                    Next
                    keySuppress = True
                End If
            ' Same backward removal as btn_delete_Click, but without reselecting an item
            ' afterwards.
            Case Keys.Delete
                If lst.SelectedItems.Count > 0 Then
                    For i = lst.SelectedItems.Count - 1 To 0 Step -1
                        lst.Items.Remove(lst.SelectedItems(i))
                    Next
                End If
        End Select
    End Sub

    Private Sub lst_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst.KeyPress
        ' Swallows the one KeyPress that follows Ctrl+A, then re-arms for the next select-all.
        If keySuppress Then
            e.Handled = True
            keySuppress = False
        End If
    End Sub

    Private Sub cmb_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb.TextChanged
        ' Enter triggers Add while there is text to add and OK while the box is empty; an empty
        ' entry can never be added through the button.
        If cmb.Text <> "" Then
            Me.btn_add.Enabled = True
            Me.AcceptButton = btn_add
        Else
            Me.btn_add.Enabled = False
            Me.AcceptButton = btn_ok
        End If
    End Sub

    Private Sub btn_reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_reset.Click
        Dim i As Integer
        Dim mb As dlg_msgbox = New dlg_msgbox("Reset Settings", _
                                               "You want to delete the current list and reset the content to the LEX default values?", _
                                               "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, _
                                               False, False, Me, 350, 120, 45)
        ' Asked modally; only Yes replaces the current list, and No leaves it unchanged.
        If mb.ShowDialog() = Windows.Forms.DialogResult.Yes Then
            Me.lst.Items.Clear()
            ' Fills lst from the mode's defaults, again skipping blank entries.
            For i = 0 To UBound(Me.backToDefault)
                If Me.backToDefault(i).Trim.Length > 0 Then
                    Me.lst.Items.Add(Me.backToDefault(i))
                End If
            Next
        End If
    End Sub
End Class
