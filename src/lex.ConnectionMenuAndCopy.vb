' Handles the main form's Connection and Edit menu commands: saving the current profile,
' disconnecting, opening the info, attribute and rootDSE views, and exiting after closing every
' other open form. Each time the Edit menu drops down, its items are shown or enabled according to
' which of the tree (trv), object list (lst) or attribute list (att) has focus, what is selected
' there, bit flags in attribute rows' Tag values, and the disconnected, read-only, schema and
' directory-type state. The copy handlers then act on that same att selection. Value copy also
' fills the shared G_clipboard, G_clipboardRaw, G_clipboardAttName and G_clipboardAttType fields
' alongside the Windows clipboard. Option Compare Text makes every string = and <> comparison here
' case-insensitive, and the same-name checks below depend on that.
Option Compare Text
Imports LEX.mod_ldap, System.Xml, System.IO, Microsoft.VisualBasic

Partial Public Class lex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Generic Edit &gt; Copy item, declared WithEvents so handlers can bind to it with a Handles
    ''' clause.
    ''' </summary>
    Friend WithEvents mnu_edit_copy As System.Windows.Forms.ToolStripMenuItem

    Private Sub mnu_con_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_con_save.Click
        ' Opened modeless by setting Visible, so this handler returns at once and the form stays
        ' usable.
        Dim dlgSave As New dlg_profile_save(Me, Nothing, currentProf, False)
        dlgSave.Visible = True
    End Sub

    Private Sub mnu_con_disconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_con_disconnect.Click
        ' After disconnect, the tree reference and the remembered profile and first-object names
        ' are cleared so nothing from the closed session is reused by a later connection.
        disconnect(True)
        ouTree = Nothing
        currentProf = ""
        firstProf = ""
        ldapFirstObj = ""
    End Sub

    Private Sub mnu_con_info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_con_info.Click
        Dim dlgInfo As New dlg_info(Me)
        dlgInfo.Visible = True
    End Sub

    ''' <summary>
    ''' Shared by the main menu and the list context menu. With the tree focused, the selected
    ''' node's Tag and ToolTipText are passed on. Otherwise two or more selected list rows go to
    ''' multi-edit, one row goes to att_window, and no selection does nothing.
    ''' </summary>
    Private Sub mnu_con_attributes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_con_attributes.Click, ctx_lst_attribs.Click
        If trv.Focused Then                         ' attributes of treeview object
            If Not IsNothing(trv.SelectedNode) Then att_window(ldapConInfo, trv.SelectedNode.Tag, trv.SelectedNode.ToolTipText)
        Else
            If lst.SelectedIndices.Count > 1 Then     ' multiple attributes
                start_multi_edit()
            ElseIf lst.SelectedIndices.Count > 0 Then ' attributes of listview object
                att_window(ldapConInfo, lst.Items(lst.SelectedIndices(0)).Tag, lst.Items(lst.SelectedIndices(0)).ToolTipText)
            End If
        End If
    End Sub

    Private Sub mnu_con_rootdse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_con_rootdse.Click, ctx_trv_rootdse.Click, ctx_lst_rootdse.Click
        ' Always queries the server, port and SSL setting of the current connection in
        ' ldapConInfo.
        show_rootDSE(Me, ldapConInfo, ldapConInfo.ldapServer, ldapConInfo.ldapPort, ldapConInfo.ldapSSL)
    End Sub

    Private Sub mnu_con_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_con_exit.Click
        ' close all windows except LEX
        For tmpI As Integer = My.Application.OpenForms.Count - 1 To 0 Step -1
            If TypeOf My.Application.OpenForms.Item(tmpI) Is lex AndAlso _
                CType(My.Application.OpenForms.Item(tmpI), lex).Equals(Me) Then
            Else
                ' A form that fails to close is ignored so the remaining forms still get closed.
                Try
                    My.Application.OpenForms.Item(tmpI).Close()
                Catch ex As Exception
                End Try
            End If
        Next
        ' This form is closed last, after every other form has been handled.
        Close()
    End Sub

    ''' <summary>
    ''' Runs every time the Edit menu opens, so item states always reflect the focus and selection
    ''' at that moment rather than at the last click.
    ''' </summary>
    Private Sub mnu_edit_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit.DropDownOpening
        Dim tmpI As Integer
        Dim attRO As Boolean = False
        Dim attMV As Boolean = False
        Dim multi As String = True
        If att.Focused Then      ' Attributes listview has the focus
            If att.SelectedItems.Count = 1 Then ' 1 attribute selected
                mnu_edit_copy_attname.Visible = True
                ' tmpI is still 0 here, so this tests the single selected row. Bit 128 in its Tag
                ' hides the copy-value item.
                If (att.SelectedItems(tmpI).Tag And 128) <> 0 Then
                    mnu_edit_copy_attvalue.Visible = False
                Else
                    mnu_edit_copy_attvalue.Visible = True
                End If

            ElseIf att.SelectedItems.Count > 1 Then ' more than one attribute selected
                ' Several rows keep both copy items only if they all carry the same attribute
                ' name. For example, rows "member", "Member", "member" pass under Option Compare
                ' Text, while "cn", "sn" hides both items.
                mnu_edit_copy_attname.Visible = True
                mnu_edit_copy_attvalue.Visible = True
                ' first compare attributes names. if different => mnu_edit_copy_attvalue is false
                Dim firstAtt As String = att.SelectedItems(0).Text
                For tmpI = 1 To att.SelectedItems.Count - 1
                    If att.SelectedItems(tmpI).Text <> firstAtt Then
                        mnu_edit_copy_attvalue.Visible = False
                        mnu_edit_copy_attname.Visible = False
                        Exit For
                    End If
                Next
            Else ' no attribute seleceted
                mnu_edit_copy_attname.Visible = False
                mnu_edit_copy_attvalue.Visible = False
            End If
        Else ' Attributes listview is NOT focused
            mnu_edit_copy_attname.Visible = False
            mnu_edit_copy_attvalue.Visible = False
        End If

        ' paste
        mnu_edit_paste.Visible = (clipBoardisLexed() AndAlso ((trv.Focused AndAlso Not IsNothing(trv.SelectedNode)) OrElse (lst.SelectedIndices.Count > 0)))
        ' seper
        mnu_edit_sep1.Visible = (mnu_edit_copy_attname.Visible And mnu_edit_copy_attvalue.Visible And mnu_edit_paste.Visible)

        ' search
        mnu_edit_search.Enabled = (disconnected = False AndAlso (trv.Focused OrElse (lst.Focused AndAlso lst.SelectedIndices.Count = 1 AndAlso containerClasses.ContainsKey(lst.Items(lst.SelectedIndices(0)).ToolTipText))))
        ' undelete
        mnu_edit_undelete.Enabled = (lst.Focused AndAlso lst.SelectedIndices.Count > 0 AndAlso dirType = 2 AndAlso IsNothing(trv.SelectedNode) = False AndAlso trv.SelectedNode.Text.ToLower = "deleted objects")
        ' changepassword
        mnu_edit_password.Enabled = (disconnected = False AndAlso lst.Focused AndAlso lst.SelectedIndices.Count = 1 AndAlso _
            (lst.Items(lst.SelectedIndices(0)).ToolTipText.ToLower = "user" OrElse _
            lst.Items(lst.SelectedIndices(0)).ToolTipText.ToLower = "inetorgperson" OrElse _
            lst.Items(lst.SelectedIndices(0)).ToolTipText.ToLower = "computer" OrElse _
            lst.Items(lst.SelectedIndices(0)).ToolTipText.ToLower = "posixaccount"))

        ' permissions
        mnu_edit_perm.Enabled = (disconnected = False AndAlso gotSchema AndAlso dirType = 2 AndAlso (trv.Focused OrElse (lst.Focused AndAlso lst.SelectedIndices.Count = 1)))

        ' set disabled as default
        mnu_edit_create.Enabled = False
        ' Resetting first means items enabled on a previous opening cannot stay enabled. If none
        ' of trv, lst or att has focus, all of these remain disabled.
        mnu_edit_delete.Enabled = False
        mnu_edit_move.Enabled = False
        mnu_edit_rename.Enabled = False
        mnu_edit_addattribute.Enabled = False
        mnu_edit_addmember.Enabled = False
        mnu_edit_removeatt.Enabled = False
        mnu_edit_empty_value.Enabled = False
        mnu_edit_quick.Enabled = False
        mnu_edit_edit.Enabled = False

        ' tree - create, move, rename
        If trv.Focused Then
            ' In the tree, create, delete, move and rename all need a selected node and LEX not
            ' being read-only.
            mnu_edit_create.Enabled = (Not IsNothing(trv.SelectedNode) AndAlso Not G_readonlyLEX)
            mnu_edit_delete.Enabled = (Not IsNothing(trv.SelectedNode) AndAlso Not G_readonlyLEX)
            mnu_edit_move.Enabled = (Not IsNothing(trv.SelectedNode) AndAlso Not G_readonlyLEX)
            mnu_edit_rename.Enabled = (Not IsNothing(trv.SelectedNode) AndAlso Not G_readonlyLEX)
        End If


        ' listview - create, move, rename
        If lst.Focused Then
            ' In the list, create needs no selection, delete and move need at least one row, and
            ' rename needs exactly one.
            mnu_edit_create.Enabled = Not G_readonlyLEX
            mnu_edit_delete.Enabled = (lst.SelectedIndices.Count > 0 AndAlso Not G_readonlyLEX)
            mnu_edit_move.Enabled = (lst.SelectedIndices.Count > 0 AndAlso Not G_readonlyLEX)
            mnu_edit_rename.Enabled = ((lst.SelectedIndices.Count = 1) AndAlso Not G_readonlyLEX)
        End If

        If att.Focused Then ' Attributes listview has the focus
            ' check all if there is only one not mandatory to hide remove att and allow empty
            For tmpI = 0 To att.SelectedItems.Count - 1
                ' attRO becomes True as soon as any selected row has neither bit 256 nor bit 1024
                ' set (1280 = 256 + 1024). Tags 256 and 0 give True on the second row; if every
                ' row has one of those bits, remove-attribute stays disabled.
                If (att.SelectedItems(tmpI).Tag And 1280) = 0 Then
                    attRO = True
                    Exit For
                End If
            Next

            ' add attribute
            mnu_edit_addattribute.Enabled = Not G_readonlyLEX

            ' add member
            mnu_edit_addmember.Enabled = (Not G_readonlyLEX AndAlso att.SelectedItems.Count = 1 AndAlso (att.SelectedItems.Item(0).Tag And 512) = 0 AndAlso _
                    (gotSchema = False OrElse isSingle(schIdx, att.SelectedItems.Item(0).Text) = False))

            ' remove att
            mnu_edit_removeatt.Enabled = (att.SelectedItems.Count <> 0 AndAlso attRO AndAlso Not G_readonlyLEX)
            ' emptyvalue
            mnu_edit_empty_value.Enabled = (att.SelectedItems.Count <> 0 AndAlso Not G_readonlyLEX)
            ' quickedit
            mnu_edit_quick.Enabled = (att.SelectedItems.Count = 1 AndAlso Not G_readonlyLEX)
            ' edit
            mnu_edit_edit.Enabled = (att.SelectedItems.Count = 1 AndAlso Not G_readonlyLEX)
        End If
    End Sub

   
    ''' <summary>
    ''' The clipboard is cleared before the type checks, so a control with nothing to copy leaves it
    ''' empty. Text is set only when non-empty because Clipboard.SetText rejects an empty string.
    ''' </summary>
    Private Sub mnu_edit_copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim con As Control = Me.ActiveControl
        ' Clear the contents of the Clipboard.
        Clipboard.Clear()
        If TypeOf con Is TextBox Then
            'Textbox
            If CType(con, System.Windows.Forms.TextBox).SelectedText <> "" Then Clipboard.SetText(CType(con, System.Windows.Forms.TextBox).SelectedText)
        ElseIf TypeOf con Is ComboBox Then
            'Combobox read only
            If con.Text <> "" Then Clipboard.SetText(con.Text)
        ElseIf TypeOf con Is System.Windows.Forms.PictureBox Then
            'picturebox
            Clipboard.SetData(DataFormats.Bitmap, CType(con, System.Windows.Forms.PictureBox).Image)
        ElseIf TypeOf Me.ActiveControl Is System.Windows.Forms.ListBox Then
            If con.Text <> "" Then Clipboard.SetText(con.Text)
        End If
    End Sub

    ''' <summary>
    ''' Copies one name only when a single row is selected or all selected rows share a name.
    ''' Otherwise the clipboard is left untouched, since Clear runs only on the copy path.
    ''' </summary>
    Private Sub mnu_edit_copy_attname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_copy_attname.Click, ctx_att_cpy_name.Click
        Dim tmpI As Integer
        Dim oneAttName As Boolean = False
        If att.SelectedItems.Count = 1 Then
            oneAttName = True
        ElseIf att.SelectedItems.Count > 1 Then
            oneAttName = True
            Dim firstAtt As String = att.SelectedItems(0).Text
            For tmpI = 1 To att.SelectedItems.Count - 1
                If att.SelectedItems(tmpI).Text <> firstAtt Then
                    oneAttName = False
                    Exit For
                End If
            Next
        End If
        If oneAttName = True Then
            Clipboard.Clear()
            Clipboard.SetText(att.SelectedItems(0).Text)
        End If
    End Sub

    Private Sub mnu_edit_copy_attvalue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_copy_attvalue.Click, ctx_att_copy_value.Click
        Dim tmpI As Integer   ' MUST BE Integer
        Dim firstIdx As Integer
        Dim tmpS As String = ""
        ' 1. check number of selected att. and we still have one attribute name
        If att.SelectedItems.Count = 1 Then
            ' tmpI is 0 here, so the single row is tested. Any of bits 128, 256, 512 or 1024 (1920
            ' in total) ends the handler without changing either clipboard.
            If (att.SelectedItems(tmpI).Tag And 1920) <> 0 Then
                Exit Sub ' if ro => do not copy
            End If
        ElseIf att.SelectedItems.Count > 1 Then
            ' small check if one attribute name
            Dim firstAtt As String = att.SelectedItems(0).Text
            ' Starts at 0 so the first row's flags are checked too. One differing name or flagged
            ' row aborts the whole copy with a message.
            For tmpI = 0 To att.SelectedItems.Count - 1
                If att.SelectedItems(tmpI).Text <> firstAtt OrElse (att.SelectedItems(tmpI).Tag And 1920) <> 0 Then
                    Dim dlgMsgBox As New dlg_msgbox("LEX Clipboard", _
                                                    "You can only copy values from ONE attribute into the clipboard.", _
                                                    "", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, False, False, Me, 325, 115, 45)
                    dlgMsgBox.ShowDialog()
                    Exit Sub
                End If
            Next
            ' check if one of them is a multivalue header
            For tmpI = 0 To att.SelectedItems.Count - 1
                ' A bit-32 row cannot be mixed into a multi-row selection, because on its own it
                ' pulls in the rows that follow it.
                If (att.SelectedItems(tmpI).Tag And 32) <> 0 Then
                    Dim dlgMsgBox As New dlg_msgbox("LEX Clipboard", _
                                                    "You can only mark the header line of a multivalue OR several data lines, not both.", _
                                                    "", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, False, False, Me, 325, 115, 45)
                    dlgMsgBox.ShowDialog()
                    Exit Sub
                End If
            Next
        End If

        ' COPY VALUE
        Dim item As ListViewItem
        tmpS = ""
        ' Indexing item 0 relies on at least one attribute row being selected. The name is
        ' recorded before the branches, so every path shares it.
        G_clipboardAttName = att.SelectedItems(0).Text

        If att.SelectedItems.Count > 1 Then
            ' ReDim to -1 leaves empty arrays so the loop can grow them one slot at a time.
            ReDim G_clipboard(-1)
            ReDim G_clipboardRaw(-1)
            G_clipboardAttType = att.SelectedItems(0).SubItems(CLM_SIZE).Tag(0)
            ' this means if we want to copy more than 1 attributes with the same name
            ' there values must all be copied as value only and the clipboardAttname will be the same for each..
            For tmpI = 0 To att.SelectedItems.Count - 1
                item = att.SelectedItems(tmpI)

                ReDim Preserve G_clipboard(UBound(G_clipboard) + 1)
                ReDim Preserve G_clipboardRaw(UBound(G_clipboardRaw) + 1)
                ' Each formatted value in G_clipboard is paired at the same index with its raw
                ' SubItems(1).Tag in G_clipboardRaw.
                G_clipboard(UBound(G_clipboard)) = value_string(Me, item.Text, item.SubItems(1).Tag, item.Tag, item.SubItems(CLM_SIZE).Tag(0), outFriendlyNames, outNovDNs, True)
                G_clipboardRaw(UBound(G_clipboardRaw)) = item.SubItems(1).Tag

                ' Values are joined with CRLF: rows a, b, c give "a" & vbCrLf & "b" & vbCrLf &
                ' "c".
                tmpS = tmpS & IIf(tmpI = 0, "", vbCrLf) & G_clipboard(UBound(G_clipboard))
            Next
        Else
            item = att.SelectedItems(0)
            ' A bit-32 row holds no value of its own. Its values are the rows directly after it
            ' that carry the same name.
            If (item.Tag And 32) <> 0 Then
                ReDim G_clipboard(-1)
                ReDim G_clipboardRaw(-1)
                ' multi line = simply copy all
                firstIdx = item.Index + 1
                tmpI = firstIdx
                ' Scanning stops at the list end or the first row with another name. A bit-32 row
                ' at index 4, same-named rows 5 and 6 and a different row 7 copy rows 5 and 6 and
                ' leave tmpI at 7.
                Do While tmpI < item.ListView.Items.Count AndAlso item.ListView.Items(tmpI).Text = G_clipboardAttName
                    item = item.ListView.Items(tmpI)
                    ' Reassigned on every pass, so the type left behind is that of the last copied
                    ' row.
                    G_clipboardAttType = item.SubItems(CLM_SIZE).Tag(0)
                    ReDim Preserve G_clipboard(UBound(G_clipboard) + 1)
                    ReDim Preserve G_clipboardRaw(UBound(G_clipboardRaw) + 1)
                    G_clipboard(UBound(G_clipboard)) = value_string(Me, item.Text, item.SubItems(1).Tag, item.Tag, item.SubItems(CLM_SIZE).Tag(0), outFriendlyNames, outNovDNs, True)
                    G_clipboardRaw(UBound(G_clipboardRaw)) = item.SubItems(1).Tag
                    tmpS = tmpS & IIf(tmpI = firstIdx, "", vbCrLf) & G_clipboard(UBound(G_clipboard))
                    tmpI += 1
                Loop
            ElseIf (item.Tag And 16) = 0 Then
                ReDim G_clipboard(0)
                ReDim G_clipboardRaw(0)
                ' single line copy value without name
                ' + single line has no value
                If IsNothing(item.SubItems(CLM_SIZE).Tag) Then
                    ' A row without a size Tag copies as type 0 with empty strings, so the Windows
                    ' clipboard ends up cleared but not filled.
                    G_clipboardAttType = 0
                    G_clipboard(0) = ""
                    G_clipboardRaw(0) = ""

                    tmpS = ""
                Else
                    G_clipboardAttType = item.SubItems(CLM_SIZE).Tag(0)
                    G_clipboard(0) = value_string(Me, item.Text, item.SubItems(1).Tag, item.Tag, item.SubItems(CLM_SIZE).Tag(0), outFriendlyNames, outNovDNs, True)
                    G_clipboardRaw(0) = item.SubItems(1).Tag
                    tmpS = G_clipboard(0)
                End If
            Else
                ' With bit 16 set, SubItems(1).Tag is an array, and both clipboard arrays are
                ' sized to its element count.
                ReDim G_clipboard(UBound(item.SubItems(1).Tag))
                ReDim G_clipboardRaw(UBound(item.SubItems(1).Tag))
                G_clipboardAttType = item.SubItems(CLM_SIZE).Tag(0)
                ' single line copy value without name
                For tmpI = 0 To UBound(item.SubItems(1).Tag)
                    ' Each element is formatted on its own, while the row's Tag and the first
                    ' size-Tag entry are shared by all of them.
                    G_clipboard(tmpI) = value_string(Me, item.Text, item.SubItems(1).Tag(tmpI), item.Tag, item.SubItems(CLM_SIZE).Tag(0), outFriendlyNames, outNovDNs, True)
                    G_clipboardRaw(tmpI) = item.SubItems(1).Tag(tmpI)
                    tmpS = tmpS & IIf(tmpI = 0, "", vbCrLf) & G_clipboard(tmpI)
                Next
            End If
        End If
        ' The Windows clipboard is always cleared, even when tmpS is empty, while the G_clipboard
        ' arrays keep what was just stored.
        Clipboard.Clear()

        If Not IsNothing(tmpS) AndAlso tmpS.Length > 0 Then
            Clipboard.SetText(tmpS)
        End If
    End Sub

End Class
