' Pastes clipboard values into the selected attribute of the dialog and handles keyboard input for
' the in-place edit text box. The paste takes either the lexed values in G_clipboardRaw or the
' plain clipboard text. If the attribute already holds values, it asks whether to merge or replace
' them. It then passes each new value to update_attributes and upgrade_rdn and refreshes the view
' by calling timer_objectclass_Tick. In the edit box, Enter commits and Escape cancels through
' close_inplace_edit; both set keySuppress, which the next KeyPress consumes, and leaving the box
' also commits.
Option Compare Text

Imports System.DirectoryServices.Protocols

Partial Public Class dlg_attributes

    Private Sub pasteAttribute()

        Dim attName As String = G_clipboardAttName
        Dim multiDlg As New dlg_msgbox_multiedit(Me)
        Dim multi As DialogResult

        Dim sreq As SearchRequest = Nothing
        Dim sres As SearchResponse = Nothing

        Dim preExist(-1) As Object
        Dim sglVal As Object = Nothing

        Dim idx As Integer
        Dim hasDups As Boolean = False
        Dim strAvals(-1) As String
        Dim binAvals(-1)() As Byte
        Dim oNewVals As Hashtable
        Dim AttExist As Boolean

        'In Attributeliste durch Ctrl+V nur ein Wert einfügen, welcher im Clipboard...

        If Not clipBoardisLexed() Then
            If My.Computer.Clipboard.GetText.Length = 0 Then
                Exit Sub
            End If
        Else
            If G_clipboardRaw.Length = 0 Then
                Exit Sub
            End If

        End If

        If Me.att.SelectedItems.Count <> 1 Then Return

        ' The selected item's name replaces the value taken from G_clipboardAttName, so the paste
        ' always targets the single selected attribute.
        attName = att.SelectedItems(0).Text

        'Behandlung der zu kopierenden Werte

        If attributes.Contains(attName) Then

            ' When the schema entry for this attribute has a true second element, the dialog is
            ' skipped and the paste merges.
            If gotSchema AndAlso G_schema(schIdx)(6).Contains(attName) AndAlso G_schema(schIdx)(6)(attName)(1) Then

                AttExist = True
            Else
                AttExist = False
            End If

            If AttExist Then
                multi = DialogResult.OK
            Else

                multiDlg.lbl.Text = "The attribute you want to paste already contains a value. For single valued attributes, the old values will be overwritten by the new ones. " & vbNewLine & vbNewLine & _
                   "Please configure the write behaviour for multivalued attributes:"
                multiDlg.rdb_merge.Checked = G_clipboardMerge
                multiDlg.rdb_replace.Checked = Not G_clipboardMerge

                multi = multiDlg.ShowDialog

                ' Stores the choice as the default radio state for the next paste: OK means merge,
                ' and any other result that is not Cancel means replace.
                G_clipboardMerge = multi = Windows.Forms.DialogResult.OK
            End If
        Else
            multi = DialogResult.OK
        End If

        If multi = DialogResult.Cancel Then
            Exit Sub
        End If

        att.Cursor = Cursors.AppStarting
        Me.Cursor = Cursors.AppStarting
        Me.Update()


        'Hinzufügen der Werte in eine Hashtable

        oNewVals = New Hashtable(ciComparer)

        If clipBoardisLexed() Then

            sglVal = G_clipboardRaw(0)

            ' If the first lexed value is empty, no key is added, so the value loop below runs
            ' from 0 to -1 and writes nothing.
            If sglVal.Length > 0 Then

                ' The type of the first value decides whether all values are copied as strings or
                ' as byte arrays.
                If TypeOf sglVal Is String Then

                    ReDim strAvals(UBound(G_clipboardRaw))

                    For idx = 0 To UBound(strAvals)
                        strAvals(idx) = G_clipboardRaw(idx)
                    Next
                    oNewVals.Add(attName, strAvals)
                Else

                    ReDim binAvals(UBound(G_clipboardRaw))

                    For idx = 0 To UBound(binAvals)
                        binAvals(idx) = G_clipboardRaw(idx)
                    Next
                    oNewVals.Add(attName, binAvals)
                End If
            End If
        Else
            ReDim strAvals(0)
            strAvals(0) = My.Computer.Clipboard.GetText
            oNewVals.Add(attName, strAvals)
        End If


        'Werteprüfung

        If multi <> DialogResult.OK Then
            'Ersetzen
            If attributes.Contains(attName) Then
                attributes.Remove(attName)
            End If
        Else
            'Merge
            If attributes.Contains(attName) Then
                preExist = CType(attributes(attName), Object())
            End If

        End If

        ' Values already in preExist are skipped, so merging the same clipboard twice adds
        ' nothing. In replace mode preExist stays empty and every value is written.
        For idx = 0 To If(oNewVals.Contains(attName), oNewVals(attName).Length, 0) - 1
            sglVal = oNewVals(attName)(idx)

            If Not array_contains(preExist, sglVal) Then

                update_attributes(attName, Nothing, oNewVals(attName)(idx))
                If TypeOf oNewVals(attName)(idx) Is String Then
                    upgrade_rdn(attName, oNewVals(attName)(idx))
                End If
            End If
        Next

        Me.focusAtt = att.SelectedItems(0).Text
        ' Calls the tick handler directly so the list is rebuilt at once, with focusAtt bringing
        ' the pasted attribute back into focus.
        Me.timer_objectclass_Tick(Nothing, Nothing)

        att.Cursor = Cursors.Default
        Me.Cursor = Cursors.Default
        Me.Update()

    End Sub

    Private Sub txt_edit_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_edit.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                close_inplace_edit(Me, True)
                ' Flags the KeyPress that follows, so the Enter or Escape character is swallowed
                ' instead of reaching the text box.
                keySuppress = True
            Case Keys.Escape
                close_inplace_edit(Me, False)
                keySuppress = True
        End Select
    End Sub
    Private Sub txt_edit_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_edit.KeyPress
        If keySuppress Then
            e.Handled = True
            keySuppress = False
        End If

        If inPlaceNumeric Then

            ' With the caret at position 0, no selection and a leading minus, every key press is
            ' discarded.
            If CType(sender, TextBox).SelectionStart = 0 And CType(sender, TextBox).SelectionLength = 0 And Strings.Left(CType(sender, TextBox).Text, 1) = "-" Then
                '-- Cursor at start and minus is first char -> any key will delete it
                e.Handled = True
            Else
                If Not (Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) OrElse e.KeyChar = ControlChars.Back) Then

                    ' A minus is allowed only at the start; for example, typing "-" with the caret
                    ' at 0 in "42" gives "-42".
                    If Not (CType(sender, TextBox).SelectionStart = 0 And e.KeyChar = "-") Then

                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub txt_edit_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txt_edit.Leave

        ' Losing focus while still editing commits the value, the same as pressing Enter.
        If inPlaceEdit Then
            close_inplace_edit(Me, True)
        End If
    End Sub

End Class
