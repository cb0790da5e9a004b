''' <summary>
''' Lets the user choose where deleted directory objects selected in the parent lex list are brought
''' back, then restores them and shows the outcome. On load it asks ad_recycle_bin_active which mode
''' applies and rewrites the labels for restoring or reanimating. While open it disables the parent
''' and registers itself as the parent's childDlg, and it undoes both when it closes. The OK handler
''' calls undelete_ad_obj once per selected entry, fills a mod_undelete_result list with one row per
''' result, reloads the affected tree nodes and closes with DialogResult.OK.
''' </summary>
Public Class dlg_undelete_prepare

    Public parentLex As lex
    ''' <summary>
    ''' Held in a field so the delegate stays alive for as long as the native text box can still
    ''' call it.
    ''' </summary>
    Private wordBreak_CallBack As New mod_helper.delegate_wordbreak_callback(AddressOf mod_helper.editDN_wordbreaker)
    ''' <summary>
    ''' Set by a dialog opened from this one; the Activated handler forwards focus to it.
    ''' </summary>
    Public childDlg As Form = Nothing
    ''' <summary>
    ''' Picks the "Restored" or "Reanimated" wording in the result rows.
    ''' </summary>
    Private adRecycleBin As Boolean = False

    Public Sub New(ByVal parentLexVar As lex)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        'Initiate default values
        Me.parentLex = parentLexVar

        'Show in the center of the parent lex
        Me.Location = New Point(CInt(Me.parentLex.Location.X + (Me.parentLex.Width / 2) - (Me.Width / 2)), CInt(Me.parentLex.Location.Y + (Me.parentLex.Height / 2) - (Me.Height / 2)))

    End Sub

    Private Sub dlg_undelete_prepare_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim deletedObjectsLifetime As Integer = 0
        Dim tombstoneLifetime As Integer = 0

        'Check if the recycle bin is activated
        Select Case (ad_recycle_bin_active(Me.parentLex, tombstoneLifetime, deletedObjectsLifetime))
            Case -1
                Me.Close()
            Case 0
                Me.lbl1.Text = "AD Recycle Bin is NOT activated in this environment. Objects  which are deleted can be reanimated, but you will loose some important attributes (for example the references to other objects like group memberships)."
                Me.lbl2.Text = "Current tombstone lifetime: " & IIf(tombstoneLifetime >= 0, tombstoneLifetime & " days", "Value not found in directory")
                Me.rdb_orig.Text = "Reanimate the objects in their original container."
                Me.rdb_dedicated_ou.Text = "Reanimate the objects in this container:"
                Me.adRecycleBin = False
            Case 1
                Me.lbl1.Text = "AD Recycle Bin is activated in this environment. Objects  which are deleted (but NOT recycled) can be recovered with full referential integrity."
                Me.lbl2.Text = "Current deleted objects lifetime: " & IIf(deletedObjectsLifetime >= 0, deletedObjectsLifetime & " days", "Value not found in directory") & Chr(13) & Chr(10) & "Current tombstone lifetime: " & IIf(tombstoneLifetime >= 0, tombstoneLifetime & " days", "Value not found in directory")
                Me.rdb_orig.Text = "Recover the objects in their original container."
                Me.rdb_dedicated_ou.Text = "Restore the objects in this container:"
                Me.adRecycleBin = True
        End Select

        'Set parent windows status to disabled
        Me.parentLex.Enabled = False
        ' Disabling the parent and registering as its child makes the parent act as if this were a
        ' modal window.
        Me.parentLex.childDlg = Me

    End Sub

    Private Sub dlg_msgbox_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        'Enable word-breaking for txt_container-Field
        SendMessage(Me.txt_container.Handle, 209, 0, IntPtr.Zero)
        SendMessage(Me.txt_container.Handle, 208, 0, wordBreak_CallBack)

        'Force re-triggering the WordBreaker on insert()
        Me.txt_container.Text = Me.txt_container.Text

    End Sub

    Private Sub dlg_undelete_prepare_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        ' When this dialog is disabled behind its own child, activating it brings the child
        ' forward instead. Toggling TopMost raises the child without leaving it always on top.
        If Not (Me.Enabled) AndAlso Not (IsNothing(Me.childDlg)) Then
            Me.TopMost = False
            Me.childDlg.TopMost = True
            Me.childDlg.TopMost = False
            Me.childDlg.Focus()
        End If
    End Sub

    Private Sub dlg_undelete_prepare_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        'Set parent windows status to enabled
        Me.parentLex.childDlg = Nothing
        Me.parentLex.Enabled = True

    End Sub

    Private Sub dlg_undelete_prepare_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode
            Case Keys.F1
                Call online_help(Me, 103020500)
        End Select
    End Sub

    Private Sub txt_container_Key(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_container.KeyDown

        Select Case e.KeyCode
            Case Keys.A
                ' The modifier must be exactly Ctrl, so Ctrl+Shift+A does not select all.
                If Control.ModifierKeys = Keys.Control Then txt_container.SelectAll()
        End Select

    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click

        Dim i As Integer
        Dim lvit As ListViewItem
        Dim w As Integer
        Dim k As Integer
        Dim errMsg As String()
        Dim objectClass As String()
        Dim lvit_errCode As String
        Dim distinguishedName As String = ""
        Dim container As String()
        Dim tn_parentNode As TreeNode = Nothing
        ' Tracks, for each selected DN, whether it still needs its own undelete call. It is
        ' cleared when a DN shows up as a success in any call's results.
        Dim distinguishedNameKeep As New Hashtable
        ' Used only as the set of selected DNs to iterate. Hashtable.Add throws if two selected
        ' items share the same Tag.
        Dim distinguishedName_success As Hashtable
        Dim objDNs As String()
        Dim newRdns As String()

        Dim res_msg As New mod_undelete_result(Me)
        Dim k1 As Integer = 0

        ' Widest first-column text seen so far, including the indent allowance.
        Dim lbl_observer_max As Integer = 0
        Dim lbl_observer_origWidth As Integer = 0

        'Collect all selected entries
        distinguishedName_success = New Hashtable
        For Each i In Me.parentLex.lst.SelectedIndices
            distinguishedName_success.Add(parentLex.lst.Items(i).Tag, 0)
            distinguishedNameKeep.Add(parentLex.lst.Items(i).Tag, True)
        Next i

        'Recover all selected entries
        For Each distinguishedName In distinguishedName_success.Keys
            ' Skips DNs that an earlier call already reported as restored.
            If distinguishedNameKeep.Item(distinguishedName) Then

                'Reset treelevel
                k1 = 0

                'Recover the object
                objDNs = {distinguishedName}
                newRdns = {""}
                ' An empty container is passed when the user chose the original location.
                container = {CStr(IIf(Me.rdb_dedicated_ou.Checked = True, Me.txt_container.Text, ""))}

                objectClass = {""}
                errMsg = {""}
                undelete_ad_obj(Me.parentLex.ldapCon, Me.parentLex.ldapConInfo.ldapControls, objDNs, newRdns, container, objectClass, errMsg)

                'Show result
                For k = objDNs.Length - 1 To 0 Step -1
                    If errMsg(k).Length = 0 Then
                        If get_node(container(k), Me.parentLex.ouTree, tn_parentNode) Then
                            Call reload_node(Me.parentLex, tn_parentNode, False, False, False)
                        End If

                        lvit = New ListViewItem(get_rdn_pure(newRdns(k)), classIcon(objectClass(k), Me.parentLex))
                        lvit.IndentCount = k1
                        ' A successful row is tagged with its new DN (new RDN plus container). A
                        ' failed row keeps the old DN.
                        lvit.Tag = (newRdns(k)) & "," & (container(k))
                        lvit.SubItems.Add("x")
                        lvit_errCode = IIf(Me.adRecycleBin, "Restored ", "Reanimated ") & "here: " & container(k)
                        lvit.SubItems.Add(lvit_errCode)
                        res_msg.lst.Items.Add(lvit)
                        res_msg.clipText &= "Success;" & newRdns(k) & "," & container(k) & vbNewLine

                        If distinguishedNameKeep.ContainsKey(objDNs(k)) Then distinguishedNameKeep(objDNs(k)) = False
                    Else
                        lvit = New ListViewItem(get_rdn_pure(newRdns(k)), classIcon(objectClass(k), Me.parentLex))
                        lvit.ForeColor = lexv.C_defaultChangedColor
                        lvit.Tag = (objDNs(k))
                        lvit.IndentCount = k1
                        lvit.SubItems.Add("")
                        lvit_errCode = errMsg(k)
                        lvit.SubItems.Add(lvit_errCode)
                        res_msg.lst.Items.Add(lvit)
                        res_msg.clipText &= "Error;" & newRdns(k) & "," & container(k) & ";" & errMsg(k) & vbNewLine
                    End If

                    'Increment TreeLevel for next entries
                    k1 += 1

                    'Calculate width for column 0
                    With res_msg
                        .lbl_dummy.Text = get_rdn_pure(newRdns(k))
                        ' k1 has already been increased here, so the first row adds 20 pixels. For
                        ' example, text that is 120 pixels wide in the first row gives w=140.
                        w = .lbl_dummy.PreferredWidth + 20 * k1
                        If w > lbl_observer_max Then
                            lbl_observer_max = w
                        End If

                        'Calculate width for column 2
                        .lbl_dummy.Text = lvit_errCode
                        If .lbl_dummy.PreferredWidth > lbl_observer_origWidth Then lbl_observer_origWidth = .lbl_dummy.PreferredWidth
                    End With

                Next
            End If
        Next distinguishedName

        'Set width of column 0 and 2
        res_msg.lst.Columns(0).Width = lbl_observer_max
        ' Both columns are sized to the widest text measured with the hidden lbl_dummy label.
        res_msg.lst.Columns(2).Width = lbl_observer_origWidth

        'Hide this dialog and bring LEX to the front
        Me.Visible = False
        ' Briefly making a window TopMost and processing messages brings it to the front without
        ' keeping it on top.
        Me.parentLex.TopMost = True
        My.Application.DoEvents()
        Me.parentLex.TopMost = False

        res_msg.Visible = True
        res_msg.TopMost = True
        My.Application.DoEvents()
        res_msg.TopMost = False

        'Update treeview children if parentnode is subnode of one of the selected entries
        If get_node(get_container(distinguishedName), Me.parentLex.ouTree, tn_parentNode) Then
            Call reload_node(Me.parentLex, tn_parentNode, False, False, False)
        End If

        ' Refreshes the parent list so that restored objects no longer appear among the deleted
        ' entries.
        Call Me.parentLex.show_new_lst()

        'return result and close form
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click

        'return result and close form
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub btn_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browse.Click

        Dim selectDlg As dlg_tree_browse
        ' Browses a clone of the tree so the browse dialog cannot change the parent's tree view.
        Dim tvn_clone As TreeNode = CType(Me.parentLex.ouTree.Clone(), TreeNode)

        selectDlg = New dlg_tree_browse(Me, Me.parentLex.img_lst, tvn_clone, "Choose restore destination container", False, "")

        If selectDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The selected node's Tag is taken as the container DN.
            Me.txt_container.Text = CStr(selectDlg.trv.SelectedNode.Tag)
        End If
        selectDlg.Dispose()

    End Sub

    Private Sub something_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_container.TextChanged, rdb_orig.CheckedChanged, rdb_dedicated_ou.CheckedChanged

        ' OK is enabled when the original location is chosen, or when a target container has been
        ' typed. AcceptButton follows the same rule, so Enter does nothing while OK is disabled.
        If Me.rdb_orig.Checked Then

            'Deactivate the selection of the target container
            Me.txt_dummy.Visible = True
            Me.btn_browse.Enabled = False
            Me.txt_container.Enabled = False
            Me.btn_ok.Enabled = True
            Me.AcceptButton = Me.btn_ok

        Else

            'Activate the selection of the target container
            Me.txt_dummy.Visible = False
            Me.btn_browse.Enabled = True
            Me.txt_container.Enabled = True

            'Check if everything is filled in and is valid
            If Me.txt_container.Text.Length <> 0 Then
                Me.btn_ok.Enabled = True
                Me.AcceptButton = Me.btn_ok
            Else
                Me.btn_ok.Enabled = False
                Me.AcceptButton = Nothing
            End If
        End If

    End Sub

End Class
