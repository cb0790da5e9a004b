Option Compare Text

Imports System
Imports System.Collections
Imports System.Data
Imports System.Windows.Forms
Imports System.DirectoryServices.Protocols

''' <summary>
''' Dialog for editing the attribute filter of either the reference or the live connection, chosen
''' by cmpMode.
''' </summary>
Public Class dlg_att_filter

    'Variables to hold information on user preferences from the main program, and the form carrying out the attribute filter dialog
    'The temp options will hold the user preferences on exit, and only if user clicks OK will changes be transferred to main options
    Dim parentAtt As lexatt
    Dim cmpMode As Boolean
    Dim schIdx As Integer
    Dim ldapConInfo As LdapConnectionInfo
    Public temp_attrFilterList As Hashtable
    Public temp_attrFilterMode As Integer
    Dim keySuppress As Boolean = False

    ''' <summary>
    ''' cmpMode True selects the reference (Re) members of the parent, False the live (Li) ones.
    ''' </summary>
    Public Sub New(ByVal parentAttVar As Object, ByVal cmpModeVar As Boolean)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        parentAtt = parentAttVar
        cmpMode = cmpModeVar

        'Set the variables specific to LDAP reference or live mode
        If cmpMode Then
            schIdx = parentAtt.schIdxRe
            ldapConInfo = parentAtt.ldapConInfoRe
        Else
            schIdx = parentAtt.schIdxLi
            ldapConInfo = parentAtt.ldapConInfoLi
        End If

    End Sub

    Private Sub dlg_att_filter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim attrName As String

        'Center the form on the parent display
        Me.Location = New Point(parentAtt.Location.X + (parentAtt.Width / 2) - (Me.Width / 2), parentAtt.Location.Y + (parentAtt.Height / 2) - (Me.Height / 2))

        'Disable parent, indicate child to parent in case of an Emergency_Shutdown
        parentAtt.Enabled = False
        ' While disabled, the parent reaches this dialog through childDlg.
        parentAtt.childDlg = Me

        'To avoid possible memory leaks when cloning, we will clear and recreate the hash tables here
        temp_attrFilterList = ldapConInfo.ldapAttrFilterList.Clone
        ' All edits go to these temp copies; the ldapConInfo values change only in btn_ok_Click.
        temp_attrFilterMode = ldapConInfo.ldapAttrFilterMode

        'Set the attribute list based on the current filter settings
        list_attr_set(False)

        'Copy the list of attribute names (schema key 6) to the pulldown used to add filters
        'Both the pull-down and list match case sensitivity
        For Each attrName In G_schema(schIdx)(6).Keys
            cmb_attr.Items.Add(attrName)
            cmb_attr.AutoCompleteCustomSource.Add(attrName)
        Next
        ' Sorting is switched on after filling, which reorders the items already added.
        cmb_attr.Sorted = True

        tt.SetToolTip(Me, "Use the LOAD button to load pre-configured LDAP filters")

    End Sub

    ''' <summary>
    ''' This runs for OK, Cancel and the close box alike, so the parent is always re-enabled and
    ''' childDlg cleared.
    ''' </summary>
    Private Sub dlg_att_filter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Re-enable the main form, indicate on main form that there is no longer a child dialog form present
        parentAtt.Enabled = True
        parentAtt.childDlg = Nothing
        ' Setting TopMost on and off brings the parent to the front without leaving it always on
        ' top.
        parentAtt.TopMost = True
        parentAtt.Focus()
        parentAtt.TopMost = False

    End Sub
    Private Sub dlg_att_filter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        'Help
        Select Case e.KeyCode
            Case Keys.F1
                ' KeyPreview is on, so F1 reaches the form even when a child control has focus.
                online_help(Me, 101020704)
        End Select

    End Sub

    Private Sub btn_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ok.Click


        'RELOAD ATT ONLY IF HASH AND/OR MODE CHANGED!!
        'And SET ATT CHANGED FLAG ONLY WHEN MAIN HASH IS CHANGED
        If cmpMode Then
            ' Reload only when the mode differs or the key sets differ. The clone means later
            ' edits to the temp table never reach the main table.
            If temp_attrFilterMode <> parentAtt.ldapConInfoRe.ldapAttrFilterMode OrElse hashkey_is_equal(temp_attrFilterList, parentAtt.ldapConInfoRe.ldapAttrFilterList) = False Then
                parentAtt.ldapConInfoRe.ldapAttrFilterList = temp_attrFilterList.Clone()
                parentAtt.ldapConInfoRe.ldapAttrFilterMode = temp_attrFilterMode

                'To avoid cloning issues, clear rather than recreate hash
                parentAtt.ldapConInfoRe.ldapAttrHash.Clear()

                ' The filter button stays pressed for modes 1 and 2. Its image is only reset when
                ' the filter is turned off.
                parentAtt.btn_filter_r.Checked = Not (temp_attrFilterMode = 0)
                If temp_attrFilterMode = 0 Then
                    ' Mode 0 discards the stored names, so turning the filter off and on again
                    ' starts from an empty list. This clears the clone just assigned, not the temp
                    ' table.
                    parentAtt.ldapConInfoRe.ldapAttrFilterList.Clear()
                    parentAtt.btn_filter_r.Image = My.Resources.Cmd_Filter
                End If

                ' Reload only after the stored list, mode and cached hash are updated, so the view
                ' is built from the new settings.
                parentAtt.reload_att()
            End If
        Else
            If temp_attrFilterMode <> parentAtt.ldapConInfoLi.ldapAttrFilterMode OrElse hashkey_is_equal(temp_attrFilterList, parentAtt.ldapConInfoLi.ldapAttrFilterList) = False Then
                parentAtt.ldapConInfoLi.ldapAttrFilterList = temp_attrFilterList.Clone()
                parentAtt.ldapConInfoLi.ldapAttrFilterMode = temp_attrFilterMode

                'To avoid cloning issues, clear rather than recreate hash
                parentAtt.ldapConInfoLi.ldapAttrHash.Clear()

                parentAtt.btn_filter_l.Checked = Not (temp_attrFilterMode = 0)
                If temp_attrFilterMode = 0 Then
                    parentAtt.ldapConInfoLi.ldapAttrFilterList.Clear()
                    parentAtt.btn_filter_l.Image = My.Resources.Cmd_Filter
                End If

                parentAtt.reload_att()
            End If
        End If

        ' Closing without copying anything back is all that Cancel amounts to. Only the branch
        ' above writes to the parent.
        Me.Close()

    End Sub
    Private Sub btn_cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' This handler fires whenever Off changes state, including when Off is left for Include or
    ''' Exclude. That makes it the one place that enables or disables the editing controls. Mode
    ''' values: 0 = off, 1 = exclude, 2 = include.
    ''' </summary>
    Private Sub rdb_attr_off_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_attr_off.CheckedChanged

        'Enable/disable various UI elements
        lst_attr.Enabled = Not (rdb_attr_off.Checked)
        btn_loadattr.Enabled = Not (rdb_attr_off.Checked)
        btn_loadattr_list.Enabled = Not (rdb_attr_off.Checked)
        btn_saveattr.Enabled = Not (rdb_attr_off.Checked)
        ' Add needs both an active filter and some typed text.
        btn_attr_add.Enabled = Not (rdb_attr_off.Checked OrElse cmb_attr.Text = "")
        btn_attr_select.Enabled = Not (rdb_attr_off.Checked)
        btn_attr_delete.Enabled = Not (rdb_attr_off.Checked)
        cmb_attr.Enabled = Not (rdb_attr_off.Checked)

        'Set the mode
        If rdb_attr_off.Checked Then
            temp_attrFilterMode = 0
        End If

        If rdb_attr_exclude.Checked Then
            temp_attrFilterMode = 1
        End If

        If rdb_attr_include.Checked Then
            temp_attrFilterMode = 2
        End If

        'Populate the list
        list_attr_set(True)

    End Sub
    ''' <summary>
    ''' Switching between Exclude and Include never changes which controls are enabled, so only the
    ''' mode is updated here.
    ''' </summary>
    Private Sub rdb_attr_exinclude_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_attr_exclude.CheckedChanged, rdb_attr_include.CheckedChanged

        If rdb_attr_off.Checked Then
            temp_attrFilterMode = 0
        End If

        If rdb_attr_exclude.Checked Then
            temp_attrFilterMode = 1
        End If

        If rdb_attr_include.Checked Then
            temp_attrFilterMode = 2
        End If

        'Do not need to re-set the list when toggling between exclude and include

    End Sub
    Private Sub btn_attr_add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_attr_add.Click

        Dim filterName As String
        Dim filterMatch As Boolean = False

        'Attempt to match the current entry to an existing list item
        For Each filterName In temp_attrFilterList.Keys
            ' Names are matched without regard to case, so a typed name that differs from an
            ' existing key only in case is not added. The check also keeps Hashtable.Add from
            ' throwing on a repeated key.
            If filterName.ToLower = cmb_attr.Text.ToLower Then
                filterMatch = True
                Exit For
            End If
        Next

        'If no match was found, then add the item
        'If a match was found, the item already exists and we will not add again
        If filterMatch = False Then
            ' Only the keys are read in this form; the value 0 is a placeholder.
            temp_attrFilterList.Add(cmb_attr.Text, 0)
        End If

        'Reset the combobox text to blank when the add button is clicked
        cmb_attr.Text = ""

        'Update the attribute list on the form
        'Don't re-populate the other buttons as nothing will have changed based on adding attributes to the list, mode will remain exclude or include
        list_attr_set(True)

    End Sub

    Private Sub btn_attr_select_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_attr_select.Click

        Dim j As Integer = 0
        Dim subSchema As Object() = New Object(CType(G_schema(schIdx)(6), Hashtable).Count) {}
        Dim subPos As Integer = 0
        Dim attrName As String
        Dim filterName As String
        Dim filterMatch As Boolean

        'Use the attribute names in schema key 6 for the list
        'This matches case sensitivity with the schema/custom view configuration options
        For Each attrName In CType(G_schema(schIdx)(6), Hashtable).Keys
            subSchema(subPos) = attrName
            subPos += 1
        Next

        'Prepare the dialog window
        Dim dlgp As New dlg_select_list(subSchema, Location.X + 20, Location.Y + 20, 1, 0, 1, 0, True)
        dlgp.Text = "Schema Attributes"
        dlgp.lbl_header.Text = "Select Attributes:"

        'Bring up the dialog window
        If dlgp.ShowDialog() = Windows.Forms.DialogResult.OK Then

            For j = 0 To dlgp.lst.SelectedItems.Count - 1

                filterMatch = False

                'Attempt to match the current entry among list selections result against the list in memory
                For Each filterName In temp_attrFilterList.Keys
                    If filterName.ToLower = dlgp.lst.SelectedItems(j).Text.ToLower Then
                        filterMatch = True
                        Exit For
                    End If
                Next

                'If no match was found, then add the item to the list in memory
                'If a match was found, the item already exists and we will not add again
                If filterMatch = False Then
                    temp_attrFilterList.Add(dlgp.lst.SelectedItems(j).Text, 0)
                End If

            Next

            list_attr_set(True)

        End If

    End Sub
    Private Sub btn_attr_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_attr_delete.Click

        Dim j As Integer

        If lst_attr.SelectedItems.Count > 0 Then
            ' The table is rebuilt into the list box afterwards, so the list box and the table
            ' stay matched. Hashtable.Remove ignores a key that is absent.
            For j = lst_attr.SelectedItems.Count - 1 To 0 Step -1
                temp_attrFilterList.Remove(lst_attr.SelectedItems(j))
            Next
            list_attr_set(True)
        End If

    End Sub
    Private Sub btn_loadattr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_loadattr.Click

        Dim attArray() As String = Nothing
        Dim attFileName As String = Nothing
        Dim j As Integer

        'Try and load the attribute set from file
        If load_attribute_set(attArray, attFileName, Me) = True Then

            ' Loading replaces the whole set rather than merging. The mode and radio buttons are
            ' left as they are.
            temp_attrFilterList.Clear()

            'Add each item to the main hash
            For j = 0 To attArray.Length - 1
                temp_attrFilterList(attArray(j)) = 0
            Next

            'Update the attribute list in the form
            list_attr_set(True)

        End If

    End Sub
    Private Sub btn_loadattr_list_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_loadattr_list.Click

        show_attr_set_pulldown_btn(ctx_loadattr, btn_loadattr_list, Me)

    End Sub
    Private Sub btn_saveattr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_saveattr.Click

        save_attribute_set(temp_attrFilterList, Me)

    End Sub
    Private Sub lst_attr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_attr.KeyDown

        Dim j As Integer

        'Keyboard shortcuts for the attribute selection list
        'CTRL+A = Select ALL
        'DELETE = delete selected items from the list box and main hash table
        Select Case e.KeyCode

            'Ctrl+A should SELECT ALL within the list box
            Case Keys.A
                ' The check needs Control alone, so Ctrl+Shift+A does not select all.
                If Control.ModifierKeys = (Keys.Control) Then
                    For j = 0 To lst_attr.Items.Count - 1
                        lst_attr.SetSelected(j, True)
                    Next
                    'Suppress the matching keypress so no symbol is shown
                    keySuppress = True
                End If

                'Delete key - remove items from the listbox and main hash
            Case Keys.Delete

                'Do the remove only if something selected
                If lst_attr.SelectedItems.Count > 0 Then

                    'Remove the attribute(s) from the temp attrFilterList
                    For j = lst_attr.SelectedItems.Count - 1 To 0 Step -1
                        temp_attrFilterList.Remove(lst_attr.SelectedItems(j))

                    Next

                    'Reload the attribute list
                    list_attr_set(True)

                    'Reselect the first item on the list
                    If lst_attr.Items.Count > 0 Then
                        ' Selecting the first remaining item lets repeated Delete presses keep
                        ' removing entries.
                        lst_attr.SelectedItems.Add(lst_attr.Items(0))
                        lst_attr.Select()
                        lst_attr.Focus()
                    End If

                End If

        End Select

    End Sub
    Private Sub lst_attr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_attr.KeyPress

        'The listbox has been set to allow multiple selection
        'This is required to allow processing of CTRL-A in the KeyDown event
        'However, pressing CTRL+A when the listbox containing the attributes has focus will display a triangle symbol
        'This code is used, on KeyPress, to negate the display of the triangle, in combination with working with the keysuppress boolean
        If keySuppress = True Then
            e.Handled = True
            keySuppress = False
        End If

    End Sub
    Private Sub cmb_attr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_attr.Enter

        'Otherwise pressing ENTER causes the default button (OK) to activate instead
        Me.AcceptButton = Nothing

    End Sub
    Private Sub cmb_attr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_attr.Leave

        'Restore the default button when leaving the combobox
        Me.AcceptButton = btn_ok

    End Sub
    Private Sub cmb_attr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_attr.KeyDown

        Dim defaultMatch As Boolean
        Dim i As Integer

        'Process ENTER key to add the typed attribute to the filter list
        'AcceptButton for the form is disabled while the combobox has focus
        'This ENTER key handler adds the attribute and bypasses the form level handler
        Select Case e.KeyCode

            Case Keys.Enter

                ' Whitespace-only text is ignored, but non-blank text is added as typed, without
                ' trimming.
                If cmb_attr.Text.Trim.Length > 0 Then

                    'Check for a list box item matching the combobox text
                    defaultMatch = False

                    For i = 0 To lst_attr.Items.Count - 1

                        If lst_attr.Items(i).Tolower = cmb_attr.Text.ToLower Then
                            defaultMatch = True
                            Exit For
                        End If

                    Next

                    ' lst_attr is filled from the keys of temp_attrFilterList, so checking the
                    ' list box checks the same set as the Add button does.
                    If defaultMatch = False Then temp_attrFilterList.Add(cmb_attr.Text, 0)


                    cmb_attr.Text = ""

                    'Don't re-populate the other buttons as nothing will have changed based on adding attributes to the list, mode will remain exclude or include
                    list_attr_set(True)
                End If

        End Select

    End Sub
    Private Sub cmb_attr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_attr.TextChanged

        ' Text of spaces alone keeps Add disabled.
        btn_attr_add.Enabled = Not (cmb_attr.Text.Trim = "")

    End Sub

    Private Sub ctx_loadattr_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ctx_loadattr.ItemClicked

        Dim attArray() As String = Nothing
        Dim rdr As System.IO.StreamReader
        ' Each menu item's Tag holds the path of its attribute set file.
        Dim fName As String = e.ClickedItem.Tag
        Dim HTMLstring As String
        Dim j As Integer

        Try

            'Read the contents of the attribute set file
            rdr = My.Computer.FileSystem.OpenTextFileReader(fName)
            ' The file is split only on CRLF, so one name per Windows line is expected after the
            ' marker and blank lines are removed.
            Dim HTML As String = rdr.ReadToEnd()

            'Remove header and trailer line breaks etc from the file before processing
            HTMLstring = HTML.Trim(" "c, Chr(13), Chr(10))

            'Remove the object type marker and double line breaks
            HTMLstring = Replace(Replace(Replace(HTMLstring, "~~objectType~~", ""), vbCrLf & vbCrLf, vbCrLf), vbLf & vbLf, vbLf)

            'Now remove leading and trailing line breaks
            HTMLstring = HTMLstring.Trim(" "c, Chr(13), Chr(10))

            'Split the contents into the individual attribute names
            attArray = Split(HTMLstring, vbCrLf)

            'Close the stream reader
            rdr.Close()

            'Sort the array
            Array.Sort(attArray)

            'Clear and add to the attribute filter hash table
            temp_attrFilterList.Clear()

            ' A failure here or while reading goes to the Catch below, which reports it as a file
            ' read error.
            For j = 0 To attArray.Length - 1
                temp_attrFilterList(attArray(j)) = 0
            Next

            'Update the attribute list on the form
            'Don't re-populate the other buttons as mode will not be changed when loading the list
            list_attr_set(False)

        Catch ex As Exception

            Dim dlgp = New dlg_msgbox("Attribute Filter Set Error", _
                                "Could not read from attribute filter set file" & vbCrLf & vbCrLf & _
                                "Error message was:", _
                                ex.Message, _
                                MsgBoxStyle.Critical, _
                                MsgBoxStyle.OkOnly, _
                                False, _
                                True, _
                                parentAtt, _
                                325, _
                                175, _
                                45)
            dlgp.ShowDialog()

        End Try


    End Sub
    ''' <summary>
    ''' listOnly True refreshes only the names; False also checks the radio button for
    ''' temp_attrFilterMode.
    ''' </summary>
    Public Sub list_attr_set(ByVal listOnly As Boolean)

        Dim filterName As String

        'FILTER MODE
        'Set the list to show the desired attributes and show the selected radio button
        lst_attr.Items.Clear()

        For Each filterName In temp_attrFilterList.Keys
            ' lst_attr is Sorted, so names appear alphabetically whatever the Hashtable order.
            lst_attr.Items.Add(filterName)
        Next

        'Check the correct radio button
        'This needs to be split out in case the attribute filter is cleared i.e. everything deleted
        'or nothing is added to the filter when OK is clicked (turn off)
        If listOnly = False Then
            ' Setting Checked raises CheckedChanged, so the radio handlers run from here, update
            ' temp_attrFilterMode and call list_attr_set(True). Passing True there keeps this from
            ' recursing. A mode outside 0 to 2 checks no button and leaves the controls as the
            ' designer set them.
            Select Case temp_attrFilterMode
                Case 0
                    rdb_attr_off.Checked = True
                Case 1
                    rdb_attr_exclude.Checked = True
                Case 2
                    rdb_attr_include.Checked = True
            End Select
        End If

    End Sub

End Class
