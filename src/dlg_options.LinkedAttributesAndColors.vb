' Handles part of an options dialog: choosing binary attributes through a list dialog, turning the
' linked-attribute panels for seven directory kinds on and off, editing those linked attributes in
' a child dialog, resetting the warning checkboxes, and picking or resetting display colors. Each
' child dialog's result is copied into a form-level temp_ array only when it returns OK, so a
' cancel leaves the arrays untouched. The seven linked lists share one scheme. Unchecking moves
' their items into each list's Tag, and checking moves them back, so the two states must
' alternate. Option Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text

Partial Public Class dlg_options
    Inherits System.Windows.Forms.Form

#Region "Fields"
#End Region



#Region "Option Controls"

#Region "Attribut Editor"

    ''' <summary>
    ''' Opens the selection dialog seeded with the current temp_BinaryOptionAttributes and placed at
    ''' the form's location plus the button's location. On OK the array is rebuilt from the dialog's
    ''' list items in their displayed order. Any other result leaves the array as it was.
    ''' </summary>
    Private Sub btn_binary_attr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_binary_attr.Click

        Dim l_int_searchCOndition As Integer
        Dim dialog_binary_attribute As New select_list_schema_dialog(temp_BinaryOptionAttributes, Me.Location.X + btn_binary_attr.Location.X, Me.Location.Y + btn_binary_attr.Location.Y, 45, parentLex)

        If dialog_binary_attribute.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ReDim temp_BinaryOptionAttributes(-1)
            ' ReDim without Preserve yields a fresh array of Nothing entries. Its upper bound is
            ' count - 1, so 3 items give indices 0 to 2, and 0 items give an empty array that the
            ' loop below never enters.
            ReDim temp_BinaryOptionAttributes(dialog_binary_attribute.lst.Items.Count - 1)
            For l_int_searchCOndition = 0 To dialog_binary_attribute.lst.Items.Count - 1
                ' Each list item must convert to String, or CType throws InvalidCastException
                ' partway through and leaves the array partly filled.
                temp_BinaryOptionAttributes(l_int_searchCOndition) = CType(dialog_binary_attribute.lst.Items(l_int_searchCOndition), String)
            Next
        End If

    End Sub

#End Region

#Region "Configure Linked Attributes"


    ''' <summary>
    ''' Enabling restores the buttons and lists and resets the labels' ForeColor to Color.Empty, so
    ''' they inherit the container's color again. It then re-adds the items parked in each list's
    ''' Tag. Disabling grays the labels, copies each list's items into a new Collection in its Tag
    ''' and empties the list, so the items survive while hidden.
    ''' </summary>
    Private Sub chk_linked_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_linked.CheckedChanged

        If chk_linked.Checked = True Then
            Me.btn_linked_OpenLDAP.Enabled = True
            Me.btn_linked_ADS.Enabled = True
            Me.btn_linked_eDir.Enabled = True
            Me.btn_linked_iPlanet.Enabled = True
            Me.btn_linked_DirX.Enabled = True
            Me.btn_linked_E55.Enabled = True
            Me.btn_linked_generic.Enabled = True

            Me.lst_linked_OpenLDAP.Enabled = True
            Me.lst_linked_ADS.Enabled = True
            Me.lst_linked_eDir.Enabled = True
            Me.lst_linked_iPlanet.Enabled = True
            Me.lst_linked_DirX.Enabled = True
            Me.lst_linked_E55.Enabled = True
            Me.lst_linked_generic.Enabled = True

            Me.lbl_linkedCount_OpenLDAP.ForeColor = Nothing
            Me.lbl_linked_3.ForeColor = Nothing
            Me.lbl_linkedCount_ADS.ForeColor = Nothing
            Me.lbl_linked_4.ForeColor = Nothing
            Me.lbl_linkedCount_EDir.ForeColor = Nothing
            Me.lbl_linked_5.ForeColor = Nothing
            Me.lbl_linkedCount_iPlanet.ForeColor = Nothing
            Me.lbl_linked_6.ForeColor = Nothing
            Me.lbl_linkedCount_DirX.ForeColor = Nothing
            Me.lbl_linked_7.ForeColor = Nothing
            Me.lbl_linkedCount_E55.ForeColor = Nothing
            Me.lbl_linked_8.ForeColor = Nothing
            Me.lbl_linkedCount_Generic.ForeColor = Nothing
            Me.lbl_linked_9.ForeColor = Nothing

            ' Tag stays Nothing until the first uncheck, so checking before that restores nothing.
            ' Tag is not cleared after restoring and items are appended to the list's current
            ' contents, so a correct round trip relies on an uncheck in between, which replaces
            ' Tag.
            If IsNothing(Me.lst_linked_OpenLDAP.Tag) = False Then
                Dim [each] As Object
                ' Tag is typed Object, so this loop is late-bound and needs Tag to hold something
                ' enumerable. The disabled branch always stores a VB Collection there.
                For Each [each] In Me.lst_linked_OpenLDAP.Tag
                    lst_linked_OpenLDAP.Items.Add([each])
                Next
            End If
            If IsNothing(Me.lst_linked_ADS.Tag) = False Then
                Dim [each] As Object
                For Each [each] In Me.lst_linked_ADS.Tag
                    lst_linked_ADS.Items.Add([each])
                Next
            End If
            If IsNothing(Me.lst_linked_eDir.Tag) = False Then
                Dim [each] As Object
                For Each [each] In Me.lst_linked_eDir.Tag
                    lst_linked_eDir.Items.Add([each])
                Next
            End If
            If IsNothing(Me.lst_linked_iPlanet.Tag) = False Then
                Dim [each] As Object
                For Each [each] In Me.lst_linked_iPlanet.Tag
                    lst_linked_iPlanet.Items.Add([each])
                Next
            End If
            If IsNothing(Me.lst_linked_DirX.Tag) = False Then
                Dim [each] As Object
                For Each [each] In Me.lst_linked_DirX.Tag
                    lst_linked_DirX.Items.Add([each])
                Next
            End If
            If IsNothing(Me.lst_linked_E55.Tag) = False Then
                Dim [each] As Object
                For Each [each] In Me.lst_linked_E55.Tag
                    lst_linked_E55.Items.Add([each])
                Next
            End If
            If IsNothing(Me.lst_linked_generic.Tag) = False Then
                Dim [each] As Object
                For Each [each] In Me.lst_linked_generic.Tag
                    lst_linked_generic.Items.Add([each])
                Next
            End If

        Else
            Me.btn_linked_OpenLDAP.Enabled = False
            Me.btn_linked_ADS.Enabled = False
            Me.btn_linked_eDir.Enabled = False
            Me.btn_linked_iPlanet.Enabled = False
            Me.btn_linked_DirX.Enabled = False
            Me.btn_linked_E55.Enabled = False
            Me.btn_linked_generic.Enabled = False

            Me.lst_linked_OpenLDAP.Enabled = False
            Me.lst_linked_ADS.Enabled = False
            Me.lst_linked_eDir.Enabled = False
            Me.lst_linked_iPlanet.Enabled = False
            Me.lst_linked_DirX.Enabled = False
            Me.lst_linked_E55.Enabled = False
            Me.lst_linked_generic.Enabled = False


            Me.lbl_linkedCount_OpenLDAP.ForeColor = SystemColors.GrayText
            Me.lbl_linked_3.ForeColor = SystemColors.GrayText
            Me.lbl_linkedCount_ADS.ForeColor = SystemColors.GrayText
            Me.lbl_linked_4.ForeColor = SystemColors.GrayText
            Me.lbl_linkedCount_EDir.ForeColor = SystemColors.GrayText
            Me.lbl_linked_5.ForeColor = SystemColors.GrayText
            Me.lbl_linkedCount_iPlanet.ForeColor = SystemColors.GrayText
            Me.lbl_linked_6.ForeColor = SystemColors.GrayText
            Me.lbl_linkedCount_DirX.ForeColor = SystemColors.GrayText
            Me.lbl_linked_7.ForeColor = SystemColors.GrayText
            Me.lbl_linkedCount_E55.ForeColor = SystemColors.GrayText
            Me.lbl_linked_8.ForeColor = SystemColors.GrayText
            Me.lbl_linkedCount_Generic.ForeColor = SystemColors.GrayText
            Me.lbl_linked_9.ForeColor = SystemColors.GrayText

            ' A new Collection replaces any earlier saved set, so only the items currently shown
            ' are kept. Brackets are needed because Each is a keyword.
            Me.lst_linked_OpenLDAP.Tag = New Collection

            Dim [each] As Object
            For Each [each] In Me.lst_linked_OpenLDAP.Items
                lst_linked_OpenLDAP.Tag.Add([each])
            Next
            ' Clearing has to come after the copy, because the loop reads the Items being saved.
            Me.lst_linked_OpenLDAP.Items.Clear()
            Me.lst_linked_ADS.Tag = New Collection

            For Each [each] In Me.lst_linked_ADS.Items
                lst_linked_ADS.Tag.Add([each])
            Next
            Me.lst_linked_ADS.Items.Clear()
            Me.lst_linked_eDir.Tag = New Collection

            For Each [each] In Me.lst_linked_eDir.Items
                lst_linked_eDir.Tag.Add([each])
            Next
            Me.lst_linked_eDir.Items.Clear()
            Me.lst_linked_iPlanet.Tag = New Collection

            For Each [each] In Me.lst_linked_iPlanet.Items
                lst_linked_iPlanet.Tag.Add([each])
            Next
            Me.lst_linked_iPlanet.Items.Clear()
            Me.lst_linked_DirX.Tag = New Collection

            For Each [each] In Me.lst_linked_DirX.Items
                lst_linked_DirX.Tag.Add([each])
            Next
            Me.lst_linked_DirX.Items.Clear()
            Me.lst_linked_E55.Tag = New Collection

            For Each [each] In Me.lst_linked_E55.Items
                lst_linked_E55.Tag.Add([each])
            Next
            Me.lst_linked_E55.Items.Clear()
            Me.lst_linked_generic.Tag = New Collection

            For Each [each] In Me.lst_linked_generic.Items
                lst_linked_generic.Tag.Add([each])
            Next
            Me.lst_linked_generic.Items.Clear()
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all seven edit buttons. The button's Tag is an id from 1 to 7 that is
    ''' passed to dlg_linked_attribs together with parentLex and this form. The id chooses which
    ''' temp_linkedAttribs array receives the result.
    ''' </summary>
    Private Sub btn_linked_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_linked_generic.Click, btn_linked_DirX.Click, btn_linked_E55.Click, btn_linked_iPlanet.Click, btn_linked_eDir.Click, btn_linked_ADS.Click, btn_linked_OpenLDAP.Click

        Dim l_lex_dlg_search_attribs As dlg_linked_attribs
        Dim l_int_loopvar As Integer
        Dim l_arr_strAttribParts() As String

        l_lex_dlg_search_attribs = New dlg_linked_attribs(sender.Tag, parentLex, Me)

        If l_lex_dlg_search_attribs.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' The mapping runs 1 OpenLDAP, 2 ADS, 3 eDir, 4 E55, 5 DirX, 6 iPlanet, 7 Generic,
            ' which is not the order in which the lists are rebuilt below. A Tag outside 1 to 7
            ' stores nothing, but the lists are still rebuilt. Clone gives the form its own array,
            ' separate from the dialog's linkedAttrs.
            Select Case sender.Tag
                Case 1
                    temp_linkedAttribsOpenLDAP = CType(l_lex_dlg_search_attribs.linkedAttrs.Clone(), String())
                Case 2
                    temp_linkedAttribsADS = CType(l_lex_dlg_search_attribs.linkedAttrs.Clone(), String())
                Case 3
                    temp_linkedAttribsEDir = CType(l_lex_dlg_search_attribs.linkedAttrs.Clone(), String())
                Case 4
                    temp_linkedAttribsE55 = CType(l_lex_dlg_search_attribs.linkedAttrs.Clone(), String())
                Case 5
                    temp_linkedAttribsDirX = CType(l_lex_dlg_search_attribs.linkedAttrs.Clone(), String())
                Case 6
                    temp_linkedAttribsiPlanet = CType(l_lex_dlg_search_attribs.linkedAttrs.Clone(), String())
                Case 7
                    temp_linkedAttribsGeneric = CType(l_lex_dlg_search_attribs.linkedAttrs.Clone(), String())
            End Select

            ' All seven lists are cleared and refilled from their arrays, not just the edited one,
            ' so every list matches its array after any edit. Each of the seven arrays must
            ' already be non-Nothing, because reading Length on Nothing throws
            ' NullReferenceException.
            Me.lst_linked_OpenLDAP.Items.Clear()
            Me.lst_linked_ADS.Items.Clear()
            Me.lst_linked_eDir.Items.Clear()
            Me.lst_linked_iPlanet.Items.Clear()
            Me.lst_linked_DirX.Items.Clear()
            Me.lst_linked_E55.Items.Clear()
            Me.lst_linked_generic.Items.Clear()

            For l_int_loopvar = 0 To temp_linkedAttribsOpenLDAP.Length - 1
                ' Each entry must hold at least three ';'-separated parts, or indexing part 2
                ' throws IndexOutOfRangeException. The display puts part 2 between parts 0 and 1,
                ' so "a;b;c" shows as "acb". Any parts beyond the third are ignored.
                l_arr_strAttribParts = Split(temp_linkedAttribsOpenLDAP(l_int_loopvar), ";")
                lst_linked_OpenLDAP.Items.Add(l_arr_strAttribParts(0) & l_arr_strAttribParts(2) & l_arr_strAttribParts(1))
            Next
            For l_int_loopvar = 0 To temp_linkedAttribsADS.Length - 1
                l_arr_strAttribParts = Split(temp_linkedAttribsADS(l_int_loopvar), ";")
                lst_linked_ADS.Items.Add(l_arr_strAttribParts(0) & l_arr_strAttribParts(2) & l_arr_strAttribParts(1))
            Next
            For l_int_loopvar = 0 To temp_linkedAttribsEDir.Length - 1
                l_arr_strAttribParts = Split(temp_linkedAttribsEDir(l_int_loopvar), ";")
                lst_linked_eDir.Items.Add(l_arr_strAttribParts(0) & l_arr_strAttribParts(2) & l_arr_strAttribParts(1))
            Next
            For l_int_loopvar = 0 To temp_linkedAttribsiPlanet.Length - 1
                l_arr_strAttribParts = Split(temp_linkedAttribsiPlanet(l_int_loopvar), ";")
                lst_linked_iPlanet.Items.Add(l_arr_strAttribParts(0) & l_arr_strAttribParts(2) & l_arr_strAttribParts(1))
            Next
            For l_int_loopvar = 0 To temp_linkedAttribsDirX.Length - 1
                l_arr_strAttribParts = Split(temp_linkedAttribsDirX(l_int_loopvar), ";")
                lst_linked_DirX.Items.Add(l_arr_strAttribParts(0) & l_arr_strAttribParts(2) & l_arr_strAttribParts(1))
            Next
            For l_int_loopvar = 0 To temp_linkedAttribsE55.Length - 1
                l_arr_strAttribParts = Split(temp_linkedAttribsE55(l_int_loopvar), ";")
                lst_linked_E55.Items.Add(l_arr_strAttribParts(0) & l_arr_strAttribParts(2) & l_arr_strAttribParts(1))
            Next
            For l_int_loopvar = 0 To temp_linkedAttribsGeneric.Length - 1
                l_arr_strAttribParts = Split(temp_linkedAttribsGeneric(l_int_loopvar), ";")
                lst_linked_generic.Items.Add(l_arr_strAttribParts(0) & l_arr_strAttribParts(2) & l_arr_strAttribParts(1))
            Next

        End If

    End Sub
#End Region

#Region "Warning Dialogs"
    ''' <summary>
    ''' Sets all ten warning and notice checkboxes back to checked. A CheckedChanged handler on any
    ''' of them fires only for boxes that were unchecked.
    ''' </summary>
    Private Sub btn_dlg_reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_dlg_reset.Click
        Me.chk_dlg_objdelete_warn.Checked = True
        Me.chk_dlg_subtreedelete_warn.Checked = True
        Me.chk_dlg_attrremove_warn.Checked = True
        Me.chk_dlg_passclear_warn.Checked = True
        Me.chk_dlg_attrsetempty_warn.Checked = True
        Me.chk_dlg_ascii_warn.Checked = True
        Me.chk_dlg_ro_inform.Checked = True
        Me.chk_dlg_ro_indicate.Checked = True
        Me.chk_dlg_asksubtreeclone.Checked = True
        Me.chk_dlg_filters_warn.Checked = True
    End Sub
#End Region

#Region "Colors"

    ''' <summary>
    ''' One handler serves all six color buttons through the shared dlg_colors. That dialog opens on
    ''' whatever color it last returned, not on the target label's color. On anything but OK it
    ''' exits unchanged. Otherwise sender.Equals picks the label by reference, and the chosen color
    ''' is kept as that label's ForeColor.
    ''' </summary>
    Private Sub btn_color_changed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_color_must.Click, btn_color_txt.Click, btn_color_same.Click, btn_color_novalue.Click, btn_color_diff.Click, btn_color_changed.Click
        If Me.dlg_colors.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        If sender.Equals(Me.btn_color_changed) Then
            Me.lbl_color_changed.ForeColor = Me.dlg_colors.Color
        ElseIf sender.Equals(Me.btn_color_novalue) Then
            Me.lbl_color_novalue.ForeColor = Me.dlg_colors.Color
        ElseIf sender.Equals(Me.btn_color_diff) Then
            Me.lbl_color_diff.ForeColor = Me.dlg_colors.Color
        ElseIf sender.Equals(Me.btn_color_same) Then
            Me.lbl_color_same.ForeColor = Me.dlg_colors.Color
        ElseIf sender.Equals(Me.btn_color_txt) Then
            Me.lbl_color_text.ForeColor = Me.dlg_colors.Color
        ElseIf sender.Equals(Me.btn_color_must) Then
            Me.lbl_color_must.ForeColor = Me.dlg_colors.Color
        End If
    End Sub

    ''' <summary>
    ''' Restores all six labels to the lexv defaults. The button-to-constant pairing is not
    ''' one-to-one by name: novalue takes C_defaultNoFilledColor and must takes
    ''' C_defaultColorNewObj. The color dialog's remembered color is not reset.
    ''' </summary>
    Private Sub btn_color_reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_color_reset.Click
        Me.lbl_color_changed.ForeColor = lexv.C_defaultChangedColor
        Me.lbl_color_novalue.ForeColor = lexv.C_defaultNoFilledColor
        Me.lbl_color_diff.ForeColor = lexv.C_defaultCmpColorDiff
        Me.lbl_color_same.ForeColor = lexv.C_defaultCmpColorSame
        Me.lbl_color_text.ForeColor = lexv.C_defaultAttTextColor
        Me.lbl_color_must.ForeColor = lexv.C_defaultColorNewObj
    End Sub

#End Region

#End Region

End Class
