' Handles the options dialog's relative filter box, attribute filter editor, search-limit fields
' and the schema-backed attribute and class lists, keeping every edit in temp_* fields and
' temp_attrFilterMode. Attribute-filter handlers change temp_attrFilterList and then call
' list_attr_set, which rebuilds lst_attr from the list's keys and, when asked, also sets the mode
' radio buttons from temp_attrFilterMode. Each list button opens a select_list_schema_dialog with
' its current array and, on OK, replaces that array with the dialog's items in order. Option
' Compare Text makes every "=" string test in this file case-insensitive.
Option Compare Text

Imports System.Text.RegularExpressions
Imports System.IO


Partial Public Class dlg_options
    Inherits System.Windows.Forms.Form


#Region " Relative Filter "

    ''' <summary>
    ''' Stores the text in realtiveFilter on every change, even when it is not valid, and enables
    ''' btn_edit only when the text is one comparison in parentheses or the "(attr...)" form; empty
    ''' text always disables it.
    ''' </summary>
    Private Sub txt_filter_br_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_filter_br.TextChanged
        Dim matches As Match

        realtiveFilter = txt_filter_br.Text

        If txt_filter_br.Text = "" Then
            btn_edit.Enabled = False
            Exit Sub
        End If

        ' The attribute must start with a letter, followed by word characters or hyphens; an
        ' optional rule sits between colons; the lookarounds keep a lone "<", ">" or "=" from
        ' matching part of "<=", ">=" or "~=". For example, "(cn>=Smith)" gives attr "cn", op ">="
        ' and value "Smith".
        Dim expr_cond As New Regex("^\((?<attr>[a-zA-z][\w\d\-]*)(?<rule>(:.+:)?)(?<op><=|>=|~=|<(?!=)|>(?!=)|(?<![<~>])=)(?<value>.*)\)$", RegexOptions.Compiled)
        ' Escaped parenthesis pairs are removed before matching, so "(cn=a\(b)" is tested as
        ' "(cn=ab)".
        matches = expr_cond.Match(Replace(Replace(txt_filter_br.Text, "\)", ""), "\(", ""))
        If Not matches.Success Then
            ' Fallback form: an attribute name followed by "..." inside parentheses, such as
            ' "(mail...)", matched against the raw text.
            expr_cond = New Regex("^\((?<attr>[a-zA-z][\w\d\-]*)\.\.\.\)$")
            matches = expr_cond.Match(txt_filter_br.Text)
        End If
        btn_edit.Enabled = matches.Success

    End Sub

#End Region

#Region " Attribute Filter "

    ''' <summary>
    ''' Unchecking Off enables the editing controls and checking it disables them; the add button
    ''' also needs text in cmb_attr. The mode is then taken from whichever radio is checked.
    ''' </summary>
    Private Sub rdb_attr_off_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdb_attr_off.CheckedChanged
        lst_attr.Enabled = Not rdb_attr_off.Checked
        btn_loadattr.Enabled = Not rdb_attr_off.Checked
        btn_loadattr_list.Enabled = Not rdb_attr_off.Checked
        btn_saveattr.Enabled = Not rdb_attr_off.Checked

        btn_attr_add.Enabled = Not rdb_attr_off.Checked AndAlso cmb_attr.Text <> ""
        btn_attr_select.Enabled = Not rdb_attr_off.Checked
        btn_attr_delete.Enabled = Not rdb_attr_off.Checked
        cmb_attr.Enabled = Not rdb_attr_off.Checked

        If Me.rdb_attr_off.Checked Then temp_attrFilterMode = attrFilterModes.Off
        If Me.rdb_attr_exclude.Checked Then temp_attrFilterMode = attrFilterModes.Exclude
        If Me.rdb_attr_include.Checked Then temp_attrFilterMode = attrFilterModes.Include

        ' Passes True so only the list is redrawn; setting the radios again from here would fire
        ' these same handlers.
        list_attr_set(True)
    End Sub

    ''' <summary>
    ''' Records only the mode; enabling and disabling is left to the Off handler, which runs each
    ''' time Off gains or loses its check.
    ''' </summary>
    Private Sub rdb_attr_exinclude_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdb_attr_exclude.CheckedChanged, rdb_attr_include.CheckedChanged
        If Me.rdb_attr_off.Checked Then temp_attrFilterMode = attrFilterModes.Off
        If Me.rdb_attr_exclude.Checked Then temp_attrFilterMode = attrFilterModes.Exclude
        If Me.rdb_attr_include.Checked Then temp_attrFilterMode = attrFilterModes.Include
    End Sub

    ''' <summary>
    ''' Adds the typed name unless a key equal to it, ignoring case, is already present, e.g. "CN"
    ''' is not added when "cn" exists. The text is added without trimming, and the box is cleared
    ''' either way.
    ''' </summary>
    Private Sub btn_attr_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_attr_add.Click
        Dim key As String
        Dim match As Boolean = False

        For Each key In temp_attrFilterList.Keys
            If key.ToLower = cmb_attr.Text.ToLower Then
                match = True
                Exit For
            End If
        Next
        If Not match Then
            temp_attrFilterList.Add(cmb_attr.Text, 0)
        End If
        cmb_attr.Text = ""
        list_attr_set(True)
    End Sub

    ''' <summary>
    ''' Offers every key of the current schema's attribute table in a multi-select list and adds
    ''' each chosen name not already in the filter list.
    ''' </summary>
    Private Sub btn_attr_select_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_attr_select.Click
        Dim dlg As dlg_select_list
        Dim i As Integer = 0, s As String, list() As Object, j As Integer
        Dim match As Boolean

        ' Entry 6 of lexv.G_schema for parentLex.schIdx is used as a Hashtable, and its keys are
        ' the names offered.
        ReDim list(CType(lexv.G_schema(parentLex.schIdx)(6), Hashtable).Count)
        For Each s In CType(lexv.G_schema(parentLex.schIdx)(6), Hashtable).Keys
            list(i) = s
            i = i + 1
        Next
        ' The picker opens 20 pixels right of and below this form's top-left corner.
        dlg = New dlg_select_list(list, Me.Location.X + 20, Me.Location.Y + 20, 1, 0, 1, 0, True)
        dlg.Text = "Schema Attributes"
        dlg.lbl_header.Text = "Select Attributes:"
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            For i = 0 To dlg.lst.SelectedItems.Count - 1
                match = False
                For j = 0 To temp_attrFilterList.Count - 1
                    If temp_attrFilterList(j) = dlg.lst.SelectedItems(i).Text Then
                        match = True
                        Exit For
                    End If
                Next
                ' The ContainsKey test keeps Add from raising on a key that is already present.
                If Not match AndAlso Not temp_attrFilterList.ContainsKey(dlg.lst.SelectedItems(i).Text) Then
                    temp_attrFilterList.Add(dlg.lst.SelectedItems(i).Text, 0)
                End If
            Next
            list_attr_set(True)
        End If
    End Sub

    ''' <summary>
    ''' Removes every selected name from the working list; lst_attr is rebuilt only afterwards, so
    ''' its selection stays valid while the loop runs. An empty selection does nothing.
    ''' </summary>
    Private Sub btn_attr_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_attr_delete.Click
        Dim i As Integer
        If lst_attr.SelectedItems.Count <= 0 Then
            If lst_attr.SelectedItems.Count <= 0 Then
                Exit Sub
            End If
        End If
        i = lst_attr.SelectedItems.Count - 1
        Do While i >= 0
            temp_attrFilterList.Remove(lst_attr.SelectedItems(i))
            i = i - 1
        Loop
        list_attr_set(True)

    End Sub

    ''' <summary>
    ''' load_attribute_set fills list and file through its ByRef arguments; only when it returns
    ''' True is the working list replaced, with repeated names kept once.
    ''' </summary>
    Private Sub btn_loadattr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_loadattr.Click
        Dim list() As String = Nothing
        Dim file As String = Nothing
        Dim i As Integer

        If load_attribute_set(list, file, Me) Then
            temp_attrFilterList.Clear()
            For i = 0 To list.Length - 1
                If Not temp_attrFilterList.ContainsKey(list(i)) Then temp_attrFilterList.Add(list(i), 0)
            Next
            list_attr_set(True)

        End If
    End Sub

    ''' <summary>
    ''' Shows the ctx_loadattr menu at this button; a chosen entry is handled by
    ''' ctx_loadattr_ItemClicked.
    ''' </summary>
    Private Sub btn_loadattr_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_loadattr_list.Click
        show_attr_set_pulldown_btn(ctx_loadattr, btn_loadattr_list, Me)
    End Sub

    ''' <summary>
    ''' Passes the working list as it stands, including any edits not yet confirmed with OK.
    ''' </summary>
    Private Sub btn_saveattr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_saveattr.Click
        save_attribute_set(temp_attrFilterList, Me)
    End Sub

    ''' <summary>
    ''' Ctrl+A selects all entries, and Delete removes the selected entries from the working list.
    ''' </summary>
    Private Sub lst_attr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_attr.KeyDown
        Dim i As Integer

        Select Case e.KeyCode
            Case Keys.A
                ' ModifierKeys must equal Control alone, so Ctrl+Shift+A does not select all.
                If Control.ModifierKeys = Keys.Control Then
                    For i = 0 To lst_attr.Items.Count - 1
                        lst_attr.SetSelected(i, True)
                    Next
                    ' Tells lst_attr_KeyPress to swallow the character from this keystroke, so the
                    ' list does not also jump to an item starting with "a".
                    keySuppress = True
                End If

            Case Keys.Delete
                If lst_attr.SelectedItems.Count <= 0 Then Exit Sub
                For i = lst_attr.SelectedItems.Count - 1 To 0 Step -1
                    temp_attrFilterList.Remove(lst_attr.SelectedItems(i))
                Next
                list_attr_set(True)
                ' Selecting the first remaining entry and refocusing lets repeated Delete presses
                ' keep removing entries.
                If lst_attr.Items.Count > 0 Then
                    lst_attr.SelectedItems.Add(lst_attr.Items(0))
                    lst_attr.Select()
                    lst_attr.Focus()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Consumes one KeyPress after a handled Ctrl+A, then clears the flag so later keys pass
    ''' through.
    ''' </summary>
    Private Sub lst_attr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_attr.KeyPress
        If keySuppress Then
            e.Handled = True
            keySuppress = False
        End If
    End Sub

    Private Sub cmb_attr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_attr.Enter
        ' Without a default button, Enter in the combo box reaches cmb_attr_KeyDown instead of
        ' closing the dialog through OK.
        Me.AcceptButton = Nothing
    End Sub

    Private Sub cmb_attr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_attr.Leave
        ' Restores OK as the default button once focus leaves the combo box.
        Me.AcceptButton = Me.btn_ok
    End Sub

    ''' <summary>
    ''' Enter adds the typed name when it is not blank and not already shown in lst_attr; because of
    ''' Option Compare Text the match ignores case.
    ''' </summary>
    Private Sub cmb_attr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_attr.KeyDown
        Dim i As Integer
        Dim found As Boolean

        Select Case e.KeyCode
            Case Keys.Enter
                If cmb_attr.Text.Trim.Length <= 0 Then Exit Sub
                found = False
                For i = 0 To lst_attr.Items.Count - 1
                    If lst_attr.Items(i) = cmb_attr.Text Then
                        found = True
                        Exit For
                    End If
                Next
                If Not found Then
                    ' The name is added untrimmed; lst_attr mirrors the keys, so a name that
                    ' passed the display check is not yet a key.
                    temp_attrFilterList.Add(cmb_attr.Text, 0)
                End If
                cmb_attr.Text = ""
                list_attr_set(True)

        End Select

    End Sub

    Private Sub cmb_attr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_attr.TextChanged
        ' A name of spaces only leaves the add button disabled.
        btn_attr_add.Enabled = cmb_attr.Text.Trim <> ""
    End Sub

#End Region

#Region " Attribute Set Load Dropdown "

    ''' <summary>
    ''' The clicked menu item's Tag holds the path of an attribute set file, whose lines replace the
    ''' working list, sorted and with repeated names kept once.
    ''' </summary>
    Private Sub ctx_loadattr_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ctx_loadattr.ItemClicked
        Dim list() As String = Nothing
        Dim reader As StreamReader
        Dim str_Text As String
        Dim str_temp As String
        Dim i As Integer
        Dim dlg_msg As dlg_msgbox

        'user wants to load from a file...
        str_temp = e.ClickedItem.Tag
        Try
            reader = My.Computer.FileSystem.OpenTextFileReader(str_temp)
            ' Outer spaces and line breaks are trimmed so no empty entry appears at either end
            ' after the split.
            str_Text = reader.ReadToEnd.Trim(" "c, ControlChars.Cr, ControlChars.Lf)
            ' Drops the "~~objectType~~" marker and collapses doubled line breaks; one pass halves
            ' each run, so "cn\r\n\r\nmail" becomes "cn\r\nmail".
            str_Text = Replace(Replace(Replace(str_Text, "~~objectType~~", ""), vbCrLf + vbCrLf, vbCrLf), ControlChars.Lf & ControlChars.Lf, ControlChars.Lf)
            str_Text = str_Text.Trim(" "c, ControlChars.Cr, ControlChars.Lf)
            ' Entries are split on CR LF only.
            list = Split(str_Text, vbCrLf)
            reader.Close()
            Array.Sort(list)
            temp_attrFilterList.Clear()

            For i = 0 To list.Length - 1
                If Not temp_attrFilterList.ContainsKey(list(i)) Then temp_attrFilterList.Add(list(i), 0)
            Next

            ' Passes False so the radio buttons are set again from temp_attrFilterMode as well as
            ' the list.
            list_attr_set(False)
            Exit Sub

        Catch e_io As Exception
            ' Any failure while opening, reading or parsing the file is reported in a dlg_msgbox
            ' with the exception's message.
            dlg_msg = New dlg_msgbox("Attribute Filter Set Error", "Could not read from attribute filter set file" & _
                                    vbCrLf & vbCrLf & "Error message was:", e_io.Message, _
                                    MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentLex, 325, 175, 45)
            dlg_msg.ShowDialog()

        End Try

    End Sub

    ''' <summary>
    ''' Clears lst_attr and refills it from the keys of temp_attrFilterList in the order they are
    ''' enumerated. With listOnly False it also checks the radio matching temp_attrFilterMode, which
    ''' fires the radio handlers; they call back with True, so the recursion stops there.
    ''' </summary>
    Public Sub list_attr_set(ByVal listOnly As Boolean)
        Dim s As String

        lst_attr.Items.Clear()
        For Each s In temp_attrFilterList.Keys
            lst_attr.Items.Add(s)
        Next
        If listOnly Then Exit Sub

        Select Case temp_attrFilterMode
            Case attrFilterModes.Off
                Me.rdb_attr_off.Checked = True
            Case attrFilterModes.Exclude
                Me.rdb_attr_exclude.Checked = True
            Case attrFilterModes.Include
                Me.rdb_attr_include.Checked = True
        End Select
    End Sub


#End Region

#Region " Search Limits "

    Private Sub chk_pagedresults_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_pagedresults.CheckedChanged
        ' Turning paging on starts the size at "0"; turning it off empties the box, which
        ' txt_pagesize_TextChanged accepts without checking.
        If chk_pagedresults.Checked Then
            txt_pagesize.Enabled = True
            txt_pagesize.Text = "0"
        Else
            txt_pagesize.Enabled = False
            txt_pagesize.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Accepts empty text, otherwise converts it to UInteger and resets it to "0" on any conversion
    ''' error, such as "abc", "-5" or a value above 4294967295. The reset fires this handler again,
    ''' and "0" converts, so it stops there.
    ''' </summary>
    Private Sub txt_pagesize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_pagesize.TextChanged
        Dim size As UInteger

        If CType(sender, TextBox).Text = "" Then Exit Sub

        On Error Resume Next
        Err.Clear()
        size = CType(sender, TextBox).Text
        If Err.Number Then
            CType(sender, TextBox).Text = "0"
        End If
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Asks get_ad_pagesize for a page size and, when it returns a nonzero value, turns paging on
    ''' and shows that size; zero leaves both controls unchanged.
    ''' </summary>
    Private Sub btn_adjust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_adjust.Click
        Dim size As Integer

        size = get_ad_pagesize(Me.parentLex, False)
        If size Then
            ' Checking comes first because its handler writes "0" into the box; the next line then
            ' overwrites it with the size.
            chk_pagedresults.Checked = True
            txt_pagesize.Text = size
        End If
    End Sub

#End Region

#Region " Other "

    ''' <summary>
    ''' Edits temp_shortDNAttribs in a select_list_schema_dialog opened at this form's location plus
    ''' the button's offset. On OK the array is rebuilt to the dialog's item count and filled in
    ''' list order; an empty list gives a zero-length array, and Cancel leaves the array as it was.
    ''' </summary>
    Private Sub btn_shortDNs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_shortDNs.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_shortDNAttribs, Me.Location.X + btn_shortDNs.Location.X, _
                    Me.Location.Y + btn_shortDNs.Location.Y, selectListContext.ShortenDNs, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_shortDNAttribs(-1)
            ReDim temp_shortDNAttribs(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_shortDNAttribs(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern as btn_shortDNs_Click for temp_containersOpenLDAP, with the
    ''' ContainerClasses_OpenLDAP context.
    ''' </summary>
    Private Sub btn_cont_openldap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cont_openldap.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_containersOpenLDAP, Me.Location.X + btn_cont_openldap.Location.X, _
                    Me.Location.Y + btn_cont_openldap.Location.Y, selectListContext.ContainerClasses_OpenLDAP, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_containersOpenLDAP(-1)
            ReDim temp_containersOpenLDAP(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_containersOpenLDAP(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_containersADS, with the ContainerClasses_ADS context.
    ''' </summary>
    Private Sub btn_cont_ads_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cont_ads.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_containersADS, Me.Location.X + btn_cont_ads.Location.X, _
                    Me.Location.Y + btn_cont_ads.Location.Y, selectListContext.ContainerClasses_ADS, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_containersADS(-1)
            ReDim temp_containersADS(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_containersADS(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_containersEDir, with the ContainerClasses_EDir context.
    ''' </summary>
    Private Sub btn_cont_edir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cont_edir.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_containersEDir, Me.Location.X + btn_cont_edir.Location.X, _
                    Me.Location.Y + btn_cont_edir.Location.Y, selectListContext.ContainerClasses_EDir, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_containersEDir(-1)
            ReDim temp_containersEDir(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_containersEDir(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_containersE55, which is edited under the ContainerClasses_eDir88
    ''' context.
    ''' </summary>
    Private Sub btn_cont_e55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cont_e55.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_containersE55, Me.Location.X + btn_cont_e55.Location.X, _
                    Me.Location.Y + btn_cont_e55.Location.Y, selectListContext.ContainerClasses_eDir88, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_containersE55(-1)
            ReDim temp_containersE55(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_containersE55(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_containersDirX, with the ContainerClasses_dirX context.
    ''' </summary>
    Private Sub btn_cont_dirx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cont_dirx.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_containersDirX, Me.Location.X + btn_cont_dirx.Location.X, _
                    Me.Location.Y + btn_cont_dirx.Location.Y, selectListContext.ContainerClasses_dirX, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_containersDirX(-1)
            ReDim temp_containersDirX(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_containersDirX(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_containersiPlanet, with the ContainerClasses_iPlanet context.
    ''' </summary>
    Private Sub btn_cont_iplanet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cont_iplanet.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_containersiPlanet, Me.Location.X + btn_cont_iplanet.Location.X, _
                    Me.Location.Y + btn_cont_iplanet.Location.Y, selectListContext.ContainerClasses_iPlanet, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_containersiPlanet(-1)
            ReDim temp_containersiPlanet(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_containersiPlanet(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_containersGeneric, with the ContainerClasses_generic context.
    ''' </summary>
    Private Sub btn_cont_generic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cont_generic.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_containersGeneric, Me.Location.X + btn_cont_generic.Location.X, _
                    Me.Location.Y + btn_cont_generic.Location.Y, selectListContext.ContainerClasses_generic, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_containersGeneric(-1)
            ReDim temp_containersGeneric(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_containersGeneric(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_pseudoContainersOpenLDAP, with the PseudoContainersOpenLDAP context.
    ''' </summary>
    Private Sub btn_pseudo_OpenLDAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pseudo_openldap.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_pseudoContainersOpenLDAP, Me.Location.X + btn_pseudo_openldap.Location.X, _
                    Me.Location.Y + btn_pseudo_openldap.Location.Y, selectListContext.PseudoContainersOpenLDAP, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_pseudoContainersOpenLDAP(-1)
            ReDim temp_pseudoContainersOpenLDAP(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_pseudoContainersOpenLDAP(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_pseudoContainersADS, with the PseudoContainersADS context.
    ''' </summary>
    Private Sub btn_pseudo_ads_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pseudo_ads.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_pseudoContainersADS, Me.Location.X + btn_pseudo_ads.Location.X, _
                    Me.Location.Y + btn_pseudo_ads.Location.Y, selectListContext.PseudoContainersADS, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_pseudoContainersADS(-1)
            ReDim temp_pseudoContainersADS(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_pseudoContainersADS(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_pseudoContainersEDir, with the PseudoContainersEdir context.
    ''' </summary>
    Private Sub btn_pseudo_edir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pseudo_edir.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_pseudoContainersEDir, Me.Location.X + btn_pseudo_edir.Location.X, _
                    Me.Location.Y + btn_pseudo_edir.Location.Y, selectListContext.PseudoContainersEdir, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_pseudoContainersEDir(-1)
            ReDim temp_pseudoContainersEDir(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_pseudoContainersEDir(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_pseudoContainersE55, with the PseudoContainersE55 context.
    ''' </summary>
    Private Sub btn_pseudo_e55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pseudo_e55.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_pseudoContainersE55, Me.Location.X + btn_pseudo_e55.Location.X, _
                    Me.Location.Y + btn_pseudo_e55.Location.Y, selectListContext.PseudoContainersE55, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_pseudoContainersE55(-1)
            ReDim temp_pseudoContainersE55(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_pseudoContainersE55(i) = dlg.lst.Items(i)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_pseudoContainersDirX, with the PseudoContainersDirX context.
    ''' </summary>
    Private Sub btn_pseudo_dirx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pseudo_dirx.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_pseudoContainersDirX, Me.Location.X + btn_pseudo_dirx.Location.X, _
                    Me.Location.Y + btn_pseudo_dirx.Location.Y, selectListContext.PseudoContainersDirX, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_pseudoContainersDirX(-1)
            ReDim temp_pseudoContainersDirX(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_pseudoContainersDirX(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_pseudoContainersiPlanet, with the PseudoContainersiPlanet context.
    ''' </summary>
    Private Sub btn_pseudo_iplanet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pseudo_iplanet.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_pseudoContainersiPlanet, Me.Location.X + btn_pseudo_iplanet.Location.X, _
                    Me.Location.Y + btn_pseudo_iplanet.Location.Y, selectListContext.PseudoContainersiPlanet, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_pseudoContainersiPlanet(-1)
            ReDim temp_pseudoContainersiPlanet(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_pseudoContainersiPlanet(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_pseudoContainersGeneric, with the PseudoContainersGeneric context.
    ''' </summary>
    Private Sub btn_pseudo_Generic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pseudo_generic.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_pseudoContainersGeneric, Me.Location.X + btn_pseudo_generic.Location.X, _
                    Me.Location.Y + btn_pseudo_generic.Location.Y, selectListContext.PseudoContainersGeneric, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_pseudoContainersGeneric(-1)
            ReDim temp_pseudoContainersGeneric(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_pseudoContainersGeneric(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_MSDateTimeAttributes, with the MSDateTimeAttributes context.
    ''' </summary>
    Private Sub btn_msdatetime_attr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_msdatetime_attr.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_MSDateTimeAttributes, Me.Location.X + btn_msdatetime_attr.Location.X, _
                    Me.Location.Y + btn_msdatetime_attr.Location.Y, selectListContext.MSDateTimeAttributes, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_MSDateTimeAttributes(-1)
            ReDim temp_MSDateTimeAttributes(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_MSDateTimeAttributes(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_MSIntervalAttributes, with the MSIntervalAttributes context.
    ''' </summary>
    Private Sub btn_msinterval_attr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_msinterval_attr.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_MSIntervalAttributes, Me.Location.X + btn_msinterval_attr.Location.X, _
                    Me.Location.Y + btn_msinterval_attr.Location.Y, selectListContext.MSIntervalAttributes, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_MSIntervalAttributes(-1)
            ReDim temp_MSIntervalAttributes(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_MSIntervalAttributes(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_BitmapAttributes, with the BitmapAttributes context.
    ''' </summary>
    Private Sub btn_bitmap_attr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_bitmap_attr.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_BitmapAttributes, Me.Location.X + btn_bitmap_attr.Location.X, _
                    Me.Location.Y + btn_bitmap_attr.Location.Y, selectListContext.BitmapAttributes, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_BitmapAttributes(-1)
            ReDim temp_BitmapAttributes(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_BitmapAttributes(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for temp_GUIDAttributes, with the GUIDAttributes context.
    ''' </summary>
    Private Sub btn_attr_GUID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_attr_GUID.Click
        Dim dlg As select_list_schema_dialog
        Dim i As Integer

        dlg = New select_list_schema_dialog(temp_GUIDAttributes, Me.Location.X + btn_attr_GUID.Location.X, _
                    Me.Location.Y + btn_attr_GUID.Location.Y, selectListContext.GUIDAttributes, parentLex)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim temp_GUIDAttributes(-1)
            ReDim temp_GUIDAttributes(dlg.lst.Items.Count - 1)
            For i = 0 To dlg.lst.Items.Count - 1
                temp_GUIDAttributes(i) = dlg.lst.Items(i)
            Next

        End If
    End Sub

#End Region


End Class
