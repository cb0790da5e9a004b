' Event handlers for the filter-edit dialog. On Shown it fills the attribute and object-class
' combos from the cached schema. It remembers the window size and keeps focus moving between the
' parent and any child dialog. It filters keystrokes in the numeric and hex boxes. The OK, global
' and factory buttons normalize the filter text and hand it to whichever parent opened the dialog.
' Option Compare Text makes every string comparison here case-insensitive, including the attrName
' and hex-letter tests.
Option Compare Text

Partial Public Class dlg_filterfac_edit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the combos only when the parent is connected and has schema data; otherwise they stay
    ''' empty and the user types freely.
    ''' </summary>
    Private Sub dlg_filterfactory_edit_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim str1 As String

        If insertMode = False Then
            If parentLex.disconnected = False AndAlso parentLex.gotSchema = True Then
                ' In edit mode the attribute combo gets every attribute key, but attrName itself
                ' is left out of Items and only added later by cmb_DropDown or cmb_KeyDown,
                ' guarded by attrNameAdded.
                For Each str1 In G_schema(parentLex.schIdx)(6).Keys
                    ' Lets the form process pending messages while a possibly long key list is
                    ' added.
                    My.Application.DoEvents()
                    Me.cmb.AutoCompleteCustomSource.Add(str1)
                    If str1 <> attrName Then Me.cmb.Items.Add(str1)
                Next
                Me.cmb.Sorted = True
            End If
        End If

        If parentLex.disconnected = False AndAlso parentLex.gotSchema = True Then
            ' Object-class names come from a different schema slot, which is cast to Hashtable
            ' before its keys are read.
            For Each str1 In CType(G_schema(parentLex.schIdx)(5), Hashtable).Keys
                Me.cmb_objclass.Items.Add(str1)
                Me.cmb_objclass.AutoCompleteCustomSource.Add(str1)
            Next
            Me.cmb_objclass.Sorted = True
        End If
    End Sub

    Private Sub dlg_filterfac_edit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Re-enables the parent and clears its childDlg so the parent's Activated handler stops
        ' redirecting focus to this closed dialog.
        parentControl.Enabled = True
        parentControl.childDlg = Nothing

        'if there is a focus change because the user pressed a button, then bring the parent to the front
        'with focus.  Otherwise, leave the parent control behind the control that got focus.
        If focusChange = True Then
            ' Setting TopMost on and then off raises the parent above other windows without
            ' leaving it pinned on top.
            parentControl.TopMost = True
            parentControl.Focus()
            parentControl.TopMost = False
        End If
    End Sub

    Private Sub dlg_filterfac_edit_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        ' Skips the events raised while the form is first laid out so they do not overwrite the
        ' stored size.
        If firstTime = True Then Exit Sub

        ' Width and height are saved only in Normal state, so maximizing or minimizing never
        ' replaces the remembered restore size.
        If Me.WindowState = FormWindowState.Normal Then
            G_editMax = False
            G_editWidth = Me.Width
            G_editHeight = Me.Height
        ElseIf Me.WindowState = FormWindowState.Maximized Then
            G_editMax = True
        Else
            G_editMax = False
        End If
    End Sub

    Private Sub dlg_filterfac_edit_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' An enabled form has no open child, so there is nothing to redirect.
        If Me.Enabled = True Then Exit Sub

        If IsNothing(Me.childDlg) = False Then
            ' While a child dialog is open this form is disabled; activating it instead raises and
            ' focuses the child.
            Me.childDlg.TopMost = True
            Me.childDlg.TopMost = False
            Me.childDlg.Focus()
        End If
    End Sub

    Private Sub dlg_filterfac_edit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                ' F1 opens the help topic for this dialog.
                online_help(Me, 109040000)
        End Select
    End Sub

    Private Sub cmb_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb.DropDown

        If insertMode = False Then
            ' Adds the edited attribute back to the list the first time the list opens, so it can
            ' be selected again.
            If attrNameAdded = False Then
                Me.cmb.Items.Add(attrName)
                attrNameAdded = True
            End If
        End If
    End Sub

    Private Sub cmb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb.SelectedIndexChanged
        ' Re-runs the Load handler with Nothing arguments so the dialog is rebuilt for the newly
        ' chosen attribute.
        dlg_filterfac_edit_Load(Nothing, Nothing)
    End Sub

    Private Sub cmb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb.KeyDown

        ' Unlike cmb_DropDown, this adds attrName in both insert and edit mode.
        If attrNameAdded = False Then
            Me.cmb.Items.Add(attrName)
            attrNameAdded = True
        End If

        If e.KeyCode = Keys.Enter Then
            dlg_filterfac_edit_Load(Nothing, Nothing)
        End If
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click, btn_global.Click, btn_factory.Click

        Dim relativeOpStr As String
        Dim lex1 As lex
        Dim lex2 As dlg_filterfac
        Dim filterStr, relFilterStr As String

        ' Wraps the filter in parentheses, e.g. "!cn=a" becomes "(!cn=a)", then "(!(cn=a)", then
        ' "(!(cn=a))", so a NOT always wraps a parenthesized term.
        If Strings.Left(Me.txt_filter.Text, 1) <> "(" Then Me.txt_filter.Text = "(" & Me.txt_filter.Text
        If Strings.Right(Me.txt_filter.Text, 1) <> ")" Then Me.txt_filter.Text = Me.txt_filter.Text & ")"
        If Strings.Left(Me.txt_filter.Text, 2) = "(!" Then
            If Strings.Mid(Me.txt_filter.Text, 3, 1) <> "(" Then
                Me.txt_filter.Text = "(!(" & Strings.Mid(Me.txt_filter.Text, 3)
            End If
            If Strings.Right(Me.txt_filter.Text, 2) <> "))" Then Me.txt_filter.Text = Me.txt_filter.Text & ")"
        End If
        ' Two parallel strings are kept: the literal filter and a relative one built from the
        ' operator parts and relativeDateTime. Without a relative date both are identical.
        If Me.relativeDateTime.Length > 0 Then
            relativeOpStr = "(" & opStrStart & attrName & opStr & relativeDateTime & ")" & opStrEnd
        Else
            relativeOpStr = Me.txt_filter.Text
        End If

        'You are in insert filter mode (you want to insert the filter into the factory)
        If insertMode = True Then

            ' Replace is forced when the factory filter is still empty, so the first term is never
            ' wrapped in an operator.
            If Me.chk_replace.Checked = True Or G_ldapFactoryFilter = "" Then
                G_ldapFactoryFilter = Me.txt_filter.Text
                G_ldapFactoryFilterRelative = relativeOpStr
            ElseIf Me.rdb_and.Checked = True Then
                ' Merges into an existing top-level AND, e.g. "(&(a=1)(b=2))" plus "(c=3)" gives
                ' "(&(c=3)(a=1)(b=2))". The relative string is cut at the same position, which
                ' assumes it shares the same outer operator.
                If Strings.Left(G_ldapFactoryFilter, 2) = "(&" AndAlso Strings.Len(G_ldapFactoryFilter) > 2 Then
                    G_ldapFactoryFilter = "(&" & Me.txt_filter.Text & Strings.Mid(G_ldapFactoryFilter, 3)
                    G_ldapFactoryFilterRelative = "(&" & relativeOpStr & Strings.Mid(G_ldapFactoryFilterRelative, 3)
                Else
                    ' Otherwise wraps both terms, e.g. "(x=1)" plus "(c=3)" gives "(&(c=3)(x=1))".
                    G_ldapFactoryFilter = "(&" & Me.txt_filter.Text & G_ldapFactoryFilter & ")"
                    G_ldapFactoryFilterRelative = "(&" & relativeOpStr & G_ldapFactoryFilterRelative & ")"
                End If
            Else
                ' This branch runs whenever rdb_and is unchecked and applies the same
                ' merge-or-wrap rule with OR.
                If Strings.Left(G_ldapFactoryFilter, 2) = "(|" AndAlso Strings.Len(G_ldapFactoryFilter) > 2 Then
                    G_ldapFactoryFilter = "(|" & Me.txt_filter.Text & Strings.Mid(G_ldapFactoryFilter, 3)
                    G_ldapFactoryFilterRelative = "(|" & relativeOpStr & Strings.Mid(G_ldapFactoryFilterRelative, 3)
                Else
                    G_ldapFactoryFilter = "(|" & Me.txt_filter.Text & G_ldapFactoryFilter & ")"
                    G_ldapFactoryFilterRelative = "(|" & relativeOpStr & G_ldapFactoryFilterRelative & ")"
                End If
            End If
            ' Flags the global factory filter as changed for code that reads it later.
            G_ldapFactoryFilterChanged = True

            'If the sender button was btn_global, start a new explore using the global global filter
            If sender.Equals(Me.btn_global) Then
                ' Global starts a new explore with the combined filter, reusing the parent's
                ' connection info and linked-attribute setting.
                lex1 = New lex(parentLex.nextParent, True, False, Nothing, Nothing)
                lex1.explore(Me.parentLex.ldapConInfo, G_ldapFactoryFilter, Me.parentLex.ldapLinkedAttrHandling)
                'clear focusChange because explore is already moving it to the front
                Me.focusChange = False

                'If the sender button was btn_factory, reopen the filter factory
            ElseIf sender.Equals(Me.btn_factory) Then
                ' Factory reopens the filter factory with this dialog as its parent control.
                lex2 = New dlg_filterfac(Me.parentLex, Me, True)
                lex2.Visible = True

                'clear focusChange because reopening the factory is already moving it to the front
                Me.focusChange = False
            End If

            'You want to replace the attribute to filter with a new attribute from the factory
        ElseIf TypeOf parentControl Is dlg_filterfac Then
            ' When opened from the filter factory, the literal text goes to its text box and the
            ' relative form to its realtiveFilter field.
            CType(parentControl, dlg_filterfac).txt_filter.Text = txt_filter.Text

            My.Application.DoEvents()
            CType(parentControl, dlg_filterfac).realtiveFilter = relativeOpStr

            'You want to replace the attribute to filter with a new attribute from options
        ElseIf TypeOf parentControl Is dlg_options Then
            ' The options dialog receives the filter the same way, through its txt_filter_br box.
            CType(parentControl, dlg_options).txt_filter_br.Text = Me.txt_filter.Text

            My.Application.DoEvents()
            CType(parentControl, dlg_options).realtiveFilter = relativeOpStr

        Else
            'this is the case when called from construct
            If Strings.Left(Me.txt_filter.Text, 2) = "(!" Then
                ' Strips the leading "(!" and the final ")", e.g. "(!(cn=a))" (length 9) becomes
                ' Mid from 3 for 6 characters, "(cn=a)".
                filterStr = Strings.Mid(Me.txt_filter.Text, 3, Strings.Len(Me.txt_filter.Text) - 3)
                relFilterStr = Strings.Mid(relativeOpStr, 3, Strings.Len(relativeOpStr) - 3)
            Else
                filterStr = Me.txt_filter.Text
                relFilterStr = relativeOpStr
            End If

            CType(parentControl, dlg_filterfac_construct).cmb.Text = Me.cmb.Text
            ' The tree node shows the literal filter, and its Tag carries the relative one.
            CType(parentControl, dlg_filterfac_construct).trv.SelectedNode.Text = filterStr
            CType(parentControl, dlg_filterfac_construct).trv.SelectedNode.Tag = relFilterStr

            If Strings.Left(Me.txt_filter.Text, 2) = "(!" Then
                ' For a negated filter, the construct dialog's btn_parent_Click is called and the
                ' node then selected is labeled NOT.
                CType(parentControl, dlg_filterfac_construct).btn_parent_Click(Nothing, Nothing)
                CType(parentControl, dlg_filterfac_construct).trv.SelectedNode.Text = "NOT"
            End If
        End If

        Me.Close()
    End Sub

    Private Sub chk_replace_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_replace.CheckedChanged
        ' Replacing makes AND/OR meaningless, so both choices are disabled and cleared; unchecking
        ' restores AND as the default.
        Me.rdb_and.Enabled = Not Me.chk_replace.Checked
        Me.rdb_or.Enabled = Not Me.chk_replace.Checked

        If Me.chk_replace.Checked = True Then
            Me.rdb_and.Checked = False
            Me.rdb_or.Checked = False
        Else
            Me.rdb_and.Checked = True
            Me.rdb_or.Checked = False
        End If
    End Sub

    Private Sub txt_filter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_filter.KeyDown
        ' Enter in the filter box acts like the OK button.
        If e.KeyCode = Keys.Enter Then
            Me.btn_Click(Me.btn_ok, Nothing)
        End If
    End Sub

    Private Sub txt_edit_dec_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_editint_dec.KeyPress, txt_editLong_dec.KeyPress

        ' Blocks any character typed in front of an existing leading minus (caret at 0, nothing
        ' selected), so "-" can't be followed by a second sign or a digit placed before it.
        If CType(sender, TextBox).SelectionStart = 0 And CType(sender, TextBox).SelectionLength = 0 And Strings.Left(CType(sender, TextBox).Text, 1) = "-" Then
            e.Handled = True
        ElseIf Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> Chr(Keys.Back) AndAlso Not (CType(sender, TextBox).SelectionStart = 0 And e.KeyChar = "-") Then
            e.Handled = True
        End If

    End Sub

    Private Sub txt_edit_uint_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_novtypedname_interval.KeyPress, txt_novtypedname_level.KeyPress, txt_editnovbacklink_remote.KeyPress, txt_novtimestamp_eventid.KeyPress, txt_msinterval_secs.KeyPress, txt_msinterval_mins.KeyPress, txt_msinterval_hours.KeyPress, txt_msinterval_days.KeyPress, txt_novtimestamp_repnum.KeyPress

        ' Unsigned fields accept only digits and control keys.
        If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> Chr(Keys.Back) Then
            e.Handled = True
        End If

    End Sub

    Private Sub txt_edit_hex_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_editint_hex.KeyPress, txt_editLong_hex.KeyPress, txt_editLong_low.KeyPress, txt_editLong_high.KeyPress, txt_msdnwith_with.KeyPress

        ' In mode 11 this box accepts no typing at all. Later checks only ever set Handled to
        ' True, so an earlier block is never undone.
        If sender.Equals(Me.txt_msdnwith_with) AndAlso Me.mode = 11 Then e.Handled = True

        ' The high and low halves are capped at 8 hex characters, with backspace still allowed.
        If (sender.Equals(Me.txt_editLong_high) Or sender.Equals(Me.txt_editLong_low)) AndAlso CType(sender, TextBox).Text.Length = 8 AndAlso e.KeyChar <> Chr(Keys.Back) Then e.Handled = True

        ' Accepts hex digits in either case, plus control keys; everything else is swallowed.
        If e.KeyChar <> "a" AndAlso e.KeyChar <> "b" AndAlso e.KeyChar <> "c" AndAlso e.KeyChar <> "d" AndAlso _
            e.KeyChar <> "e" AndAlso e.KeyChar <> "f" AndAlso e.KeyChar <> "A" AndAlso e.KeyChar <> "B" AndAlso _
            e.KeyChar <> "C" AndAlso e.KeyChar <> "D" AndAlso e.KeyChar <> "E" AndAlso e.KeyChar <> "F" AndAlso _
            Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> Chr(Keys.Back) Then
            e.Handled = True
        End If
    End Sub

End Class
