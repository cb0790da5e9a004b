Option Compare Text
Option Explicit On

Imports System.Security
Imports System.Security.Principal
Imports System.Runtime.InteropServices
Imports LEX.mod_helper

Public Class dlg_editbox_ace

    Private parentLex As lex
    Private parentDlg As dlg_editbox

    Private permACE As Boolean
    Private inheritedItem As Boolean
    Private scopeGUIDString As String
    Private propGUIDString As String
    Private itemIdx As Integer
    Private createItem As Boolean
    Private newRightsMask As Integer
    Private newType As String
    Private newScopeGUID As Guid = New Guid()
    Private newScopeString As String = ""
    Private newPropGUID As Guid = New Guid()
    Private newPropString As String = ""
    Private newInhFlags As Integer = 0
    Private newPropFlags As Integer = 0
    Private newTrusteeSID As SecurityIdentifier = Nothing

    Private newTrusteeDN As String
    Private singleResolved   As Boolean = False
    Private singleOld   As String
    Private singleDN    As String

    Private oldMousePos As Integer = -1
    Private hCharHeight As Integer

    'Callback-Funktion für die Trennung der Wörter in RichTextBox
    Private wordBreak_CallBack As delegate_wordbreak_callback = New delegate_wordbreak_callback(AddressOf editDN_wordbreaker)

    Private othersAreChanging As Boolean = False        'wenn Eigenschaft einer Checkbox im Code geändert wird

    Private chks() As CheckBox

    Public Sub New(parentLexVar      As lex _
                  ,parentDlgVar      As dlg_editbox _
                  ,permACEVar        As Boolean _
                  ,inheritedItemVar  As Boolean _
                  ,itemIdxVar        As Integer _
                  ,createItemVar     As Boolean _
                  ,typeString        As String _
                  ,trusteeVar        As String _
                  ,maskVar           As Integer _
                  ,scopeGUIDVar      As String _
                  ,propGUIDVar       As String _
                  ,inhFlagsVar       As Integer _
                  ,propFlagsVar      As Integer)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        parentLex = parentLexVar
        parentDlg = parentDlgVar

        Dim iDx                 As Integer
        Dim singleName         As String = ""

        '###########################################################################################
        ' Displaying permissions
        '###########################################################################################

        '----------------------------------------
        'Serialize variables
        permACE = permACEVar
        inheritedItem = inheritedItemVar
        itemIdx = itemIdxVar
        createItem = createItemVar
        scopeGUIDString = scopeGUIDVar
        'kept by OK when no propagation below fits them
        newInhFlags = inhFlagsVar
        newPropFlags = propFlagsVar
        If propGUIDVar <> "" Then newPropGUID = New Guid(propGUIDVar)
        othersAreChanging = True

        txt_mask.Text = maskVar                             'set numeric text field with value of mask
        btn_friendly.BorderStyle = IIf(G_editFriendlyNames _
                                       , Border3DStyle.Sunken _
                                       , Border3DStyle.Flat)
        btn_resolve_dns.BorderStyle = IIf(G_editResolveDNs _
                                       , Border3DStyle.Sunken _
                                       , Border3DStyle.Adjust)
        hCharHeight = get_char_height

        'Serialize controls
        If inheritedItem Then                               'don't enable the OK button if the shown item is inherited
            btn_ok.Visible = False
            Me.AcceptButton = Nothing
        End If
        If permACE Then
            pnl_audit.Visible = False
        Else
            pnl_perm.Visible = False
        End If

        'check permission type (grant/deny/audit/failure)
        If typeString = "" Then
            'if this is a new ACE, apply default settings
            If permACE Then
                rdb_grant.Checked = True
            Else
                rdb_success.Checked = True
            End If
            'apply default propagation
            rdb_prop_all.Checked = True
        Else
            Select Case typeString
                Case "Grant"
                    rdb_grant.Checked = True
                Case "Deny"
                    rdb_deny.Checked = True
                Case "Success"
                    rdb_success.Checked = True
                Case "Failure"
                    rdb_failure.Checked = True
                Case "Success+Failure"
                    rdb_sucfail.Checked = True
            End Select

            'check permission trustee
            othersAreChanging = True
            singleResolved = True
            singleDN = trusteeVar
            If get_ad_dn_by_sid(parentLex _
                                       , trusteeVar _
                                       , singleName _
                                       ) AndAlso is_wellknown_sid(singleName, parentLex.schIdx) _
                Then
                txt_trustee.Text = format_wellknown_sid(singleName)
            Else
                txt_trustee.Text = IIf(G_editFriendlyNames _
                                       , get_rdn_pure(trusteeVar) _
                                       , trusteeVar)
            End If
            singleOld = txt_trustee.Text
            othersAreChanging = False

        End If

        'display access mask
        txt_mask.Text = maskVar
        txt_hex.Text = Hex(maskVar)

        'check propagation mode
        If propGUIDVar <> "" Then
            If inhFlagsVar Then
                If (propFlagsVar And 1) = 0 Then
                    rdb_prop_childsonly.Checked = True
                    cmb_prop.Enabled = True
                    cmb_prop.Text = get_ad_class_attr_by_guid(parentLex, propGUIDVar, True)
                Else
                    rdb_prop_directonly.Checked = True
                    cmb_prop.Enabled = True
                    cmb_prop.Text = get_ad_class_attr_by_guid(parentLex, propGUIDVar, True)
                End If
            End If
        Else
            Select Case propFlagsVar
                Case 0
                    Select Case inhFlagsVar
                        Case 0
                            rdb_prop_obj.Checked = True
                        Case 1
                            rdb_prop_all.Checked = True
                    End Select
                Case 1
                    Select Case inhFlagsVar
                        Case 1 _
                           , 2
                            rdb_prop_alldirect.Checked = True
                    End Select
                Case 2
                    Select Case inhFlagsVar
                        Case 1
                            rdb_prop_childsonly.Checked = True
                    End Select
                Case 3
                    Select Case inhFlagsVar
                        Case 1
                            rdb_prop_directonly.Checked = True
                    End Select
            End Select
        End If

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        othersAreChanging = False

        '----------------------------------------
        'Define CheckBoxes Tag and Array
        chks = New CheckBox() {chk_all _
                               , chk_createchild _
                               , chk_ctrlaccess _
                               , chk_del _
                               , chk_deletechild _
                               , chk_deltree _
                               , chk_exec _
                               , chk_list _
                               , chk_listobj _
                               , chk_owner _
                               , chk_read _
                               , chk_readctrl _
                               , chk_readprop _
                               , chk_validated _
                               , chk_write _
                               , chk_writedac _
                               , chk_writeprop _
                               }
        chk_all.Tag = &H10000000
        chk_createchild.Tag = &H1
        chk_ctrlaccess.Tag = &H100
        chk_del.Tag = &H10000
        chk_deletechild.Tag = &H2
        chk_deltree.Tag = &H40
        chk_exec.Tag = &H20000000
        chk_list.Tag = &H4
        chk_listobj.Tag = &H80
        chk_owner.Tag = &H80000
        chk_read.Tag = &H80000000
        chk_readctrl.Tag = &H20000
        chk_readprop.Tag = &H10
        chk_validated.Tag = &H8
        chk_write.Tag = &H40000000
        chk_writedac.Tag = &H40000
        chk_writeprop.Tag = &H20

        ' ----------------------------------------
        ' Check the rights chekboxes
        For iDx = 0 To UBound(chks)
            chks(iDx).Checked = (maskVar And chks(iDx).Tag) <> 0
        Next

        '---------------------------------------
        'Set dialog location
        Me.Location = New Point(parentDlg.Location.X + (parentDlg.Width / 2) - (Me.Width / 2) _
                               , parentDlg.Location.Y + (parentDlg.Height / 2) - (Me.Height / 2))

        'disable parent window
        parentDlg.Enabled = False
        parentDlg.childDlg = Me

        AddHandler btn_ok.Click, AddressOf btn_ok_Click

    End Sub

    Private Sub dlg_editbox_ace_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        'Register the word break call-back function of the trustee edit box
        SendMessage(txt_trustee.Handle, 209, 0, IntPtr.Zero)
        SendMessage(txt_trustee.Handle, 208, 0, wordBreak_CallBack)

        othersAreChanging = True
        txt_trustee.Text = txt_trustee.Text
        If is_formatted_wellknown_sid(txt_trustee.Text) Then
            txt_trustee.SelectAll()
            txt_trustee.SelectionFont = C_font_lucida
            txt_trustee.Select(1, txt_trustee.Text.Length - 2)
            txt_trustee.SelectionFont = C_font_lucida_underline
        Else
            If txt_trustee.Text.Length > 0 Then
                txt_trustee.SelectAll()
                txt_trustee.SelectionFont = C_font_lucida_underline
            End If
        End If
        txt_trustee.Select(0, 0)

        othersAreChanging = False

        If parentLex.gotSchema Then

            Dim schOK As Boolean = False
            Dim schKey As String

            ' populate range of child classes
            For Each schKey In CType(G_schema(parentLex.schIdx)(5), Hashtable).Keys
                schOK = True
                cmb_child.Items.Add(schKey)
                Me.cmb_child.AutoCompleteCustomSource.Add(schKey)
            Next
            cmb_child.Sorted = True
            cmb_child.Sorted = False
            If schOK Then cmb_child.Items.Insert(0, "")
            My.Application.DoEvents()
            If Me.Visible = False Then Exit Sub

            ' populate range of attributes
            schOK = False
            For Each schKey In CType(G_schema(parentLex.schIdx)(6), Hashtable).Keys
                schOK = True
                cmb_att.Items.Add(schKey)
                Me.cmb_att.AutoCompleteCustomSource.Add(schKey)
            Next
            cmb_att.Sorted = True
            cmb_att.Sorted = False
            If schOK Then cmb_validated.Items.Insert(0, "")

            ' populate range of property sets
            Try
                For Each schKey In CType(G_schema(parentLex.schIdx)(12)(7), Hashtable).Keys
                    If G_schema(parentLex.schIdx)(12)(7)(schKey)(1) = 48 Then
                        schOK = True
                        cmb_att.Items.Insert(0, schKey)
                        Me.cmb_att.AutoCompleteCustomSource.Add(schKey)
                    End If
                Next
            Catch ex As Exception
            End Try
            If schOK Then cmb_att.Items.Insert(0, "")
            My.Application.DoEvents()
            If Me.Visible = False Then Exit Sub

            ' populate range of validated writes
            Try
                schOK = False
                For Each schKey In CType(G_schema(parentLex.schIdx)(12)(7), Hashtable).Keys
                    schOK = True
                    If G_schema(parentLex.schIdx)(12)(7)(schKey)(1) = 8 Then
                        cmb_validated.Items.Insert(0, schKey)
                        Me.cmb_validated.AutoCompleteCustomSource.Add(schKey)
                    End If
                Next
            Catch ex As Exception
            End Try
            cmb_validated.Sorted = True
            cmb_validated.Sorted = False
            If schOK Then cmb_validated.Items.Insert(0, "")
            My.Application.DoEvents()
            If Me.Visible = False Then Exit Sub

            ' populate range of control access
            Try
                schOK = False
                For Each schKey In CType(G_schema(parentLex.schIdx)(12)(7), Hashtable).Keys
                    If G_schema(parentLex.schIdx)(12)(7)(schKey)(1) = 256 Then
                        schOK = True
                        cmb_ctrlaccess.Items.Insert(0, schKey)
                        Me.cmb_ctrlaccess.AutoCompleteCustomSource.Add(schKey)
                    End If
                Next
            Catch ex As Exception
            End Try
            cmb_ctrlaccess.Sorted = True
            cmb_ctrlaccess.Sorted = False
            If schOK Then cmb_ctrlaccess.Items.Insert(0, "")
            My.Application.DoEvents()
            If Me.Visible = False Then Exit Sub

            ' populate range of child class properties - used to inherit only in case specific prop is not set
            schOK = False
            For Each schKey In CType(G_schema(parentLex.schIdx)(5), Hashtable).Keys
                schOK = True
                Me.cmb_prop.Items.Add(schKey)
                Me.cmb_prop.AutoCompleteCustomSource.Add(schKey)
            Next

            Me.cmb_prop.Sorted = True
            Me.cmb_prop.Sorted = False
            If schOK Then cmb_prop.Items.Insert(0, "")

            My.Application.DoEvents()
            If Me.Visible = False Then Exit Sub

        End If

        cmb_child.Items.Insert(0, "All object classes")
        Me.cmb_child.AutoCompleteCustomSource.Add("All object classes")

        cmb_att.Items.Insert(0, "All properties")
        Me.cmb_att.AutoCompleteCustomSource.Add("All properties")

        cmb_validated.Items.Insert(0, "All validated rights")
        Me.cmb_validated.AutoCompleteCustomSource.Add("All validated rights")

        cmb_ctrlaccess.Items.Insert(0, "All extended rights")
        Me.cmb_ctrlaccess.AutoCompleteCustomSource.Add("All extended rights")

        Me.cmb_prop.Items.Insert(0, "All object classes")
        Me.cmb_prop.AutoCompleteCustomSource.Add("All object classes")

    End Sub

    Private Sub dlg_editbox_ace_FormClosed(ByVal sender As Object _
                                           , ByVal e As System.Windows.Forms.FormClosedEventArgs _
                                           ) Handles Me.FormClosed

        'Activate parent window
        parentDlg.Enabled = True
        parentDlg.childDlg = Nothing
        parentDlg.Focus()

    End Sub

    Private Sub dlg_editbox_ace_KeyDown(sender As Object _
                                        , e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                online_help(Me, 107070211)
        End Select
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object _
                                 , ByVal e As System.EventArgs) _
                                 Handles btn_cancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object _
                             , ByVal e As System.EventArgs)

        '   Abstract: Hands the entry as set in this dialog to the parent editor,
        '             which puts it into its permission or auditing list.
        '             The dialog stays open if the trustee or a scope cannot be
        '             resolved.

        Dim sid() As Byte = Nothing
        Dim errMsg As String = ""
        Dim guidString As String
        Dim chk As CheckBox
        Dim cmb As ComboBox

        Try
            'trustee: DN or wellknown name (looked up), or SID string
            newTrusteeDN = IIf(singleResolved, singleDN, txt_trustee.Text)
            If newTrusteeDN Like "S-1-*" Then
                newTrusteeSID = New SecurityIdentifier(newTrusteeDN)
            ElseIf get_ad_sid_by_dn(parentLex, newTrusteeDN, sid, errMsg) Then
                newTrusteeSID = New SecurityIdentifier(sid, 0)
            Else
                Throw New Exception("No SID found for trustee " & newTrusteeDN & ". " & errMsg)
            End If

            If permACE Then
                newType = IIf(rdb_deny.Checked, "Deny", "Grant")
            Else
                newType = IIf(rdb_sucfail.Checked, "Success+Failure", IIf(rdb_failure.Checked, "Failure", "Success"))
            End If

            newRightsMask = 0
            For Each chk In chks
                If chk.Checked Then newRightsMask = newRightsMask Or chk.Tag
            Next

            'InheritanceFlags / PropagationFlags, read back as in New
            If rdb_prop_obj.Checked Then newInhFlags = 0 : newPropFlags = 0
            If rdb_prop_all.Checked Then newInhFlags = 1 : newPropFlags = 0
            If rdb_prop_alldirect.Checked Then newInhFlags = 1 : newPropFlags = 1
            If rdb_prop_childsonly.Checked Then newInhFlags = 1 : newPropFlags = 2
            If rdb_prop_directonly.Checked Then newInhFlags = 1 : newPropFlags = 3
            If rdb_prop_obj.Checked OrElse rdb_prop_all.Checked OrElse rdb_prop_alldirect.Checked OrElse cmb_prop.Enabled Then newPropGUID = Guid.Empty

            'object type from the active scope box, inherited object type from cmb_prop;
            'item 0 of each box is its "All ..." entry
            newScopeGUID = Guid.Empty
            For Each cmb In New ComboBox() {cmb_att, cmb_child, cmb_ctrlaccess, cmb_validated, cmb_prop}
                If cmb.Enabled AndAlso cmb.Text <> "" AndAlso cmb.Text <> cmb.Items(0) Then
                    If Not IsNothing(G_schema(parentLex.schIdx)(12)(7)) AndAlso G_schema(parentLex.schIdx)(12)(7).ContainsKey(cmb.Text) Then
                        guidString = G_schema(parentLex.schIdx)(12)(7)(cmb.Text)(0)
                    ElseIf is_GUID_string(cmb.Text) Then
                        guidString = cmb.Text
                    Else
                        guidString = get_ad_guid_by_class_attr(parentLex, cmb.Text, Not cmb.Equals(cmb_att))
                    End If
                    If guidString = "" Then Throw New Exception("Unknown scope " & cmb.Text & ".")
                    If cmb.Equals(cmb_prop) Then newPropGUID = New Guid(guidString) Else newScopeGUID = New Guid(guidString)
                End If
            Next

        Catch ex As Exception
            Call New dlg_msgbox("Permission Entry", "The entry cannot be taken over.", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 325, 175, 45).ShowDialog()
            Exit Sub
        End Try

        parentDlg.set_ace(permACE, itemIdx, createItem, newType, newTrusteeSID, newRightsMask, newScopeGUID, newPropGUID, newInhFlags, newPropFlags)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btn_read_Click(sender As System.Object, e As System.EventArgs) Handles btn_read.Click

        chk_readprop.Checked = True
        cmb_att.Text = "All properties"

        chk_writeprop.Checked = False

        chk_list.Checked = True
        chk_listobj.Checked = True

        chk_createchild.Checked = False
        chk_deletechild.Checked = False
        chk_deltree.Checked = False
        chk_del.Checked = False

        chk_ctrlaccess.Checked = False
        chk_readctrl.Checked = True

        chk_writedac.Checked = False
        chk_owner.Checked = False
        chk_validated.Checked = False

        chk_read.Checked = False
        chk_write.Checked = False
        chk_exec.Checked = False
        chk_all.Checked = False

        othersAreChanging = True
        cmb_child.Text = ""
        cmb_ctrlaccess.Text = ""
        cmb_validated.Text = ""
        othersAreChanging = False

    End Sub

    Private Sub btn_write_Click(sender As System.Object, e As System.EventArgs) Handles btn_write.Click

        chk_readprop.Checked = True
        chk_writeprop.Checked = True
        cmb_att.Text = "All properties"

        chk_list.Checked = True
        chk_listobj.Checked = True

        chk_createchild.Checked = False
        chk_deletechild.Checked = False
        chk_deltree.Checked = False
        chk_del.Checked = False

        chk_ctrlaccess.Checked = False
        chk_readctrl.Checked = True

        chk_writedac.Checked = False
        chk_owner.Checked = False
        chk_validated.Checked = True
        cmb_validated.Text = "All validated rights"

        chk_read.Checked = False
        chk_write.Checked = False
        chk_exec.Checked = False
        chk_all.Checked = False

        othersAreChanging = True
        cmb_child.Text = ""
        cmb_ctrlaccess.Text = ""
        othersAreChanging = False

    End Sub

    Private Sub btn_full_Click(sender As System.Object, e As System.EventArgs) Handles btn_full.Click

        chk_readprop.Checked = True
        chk_writeprop.Checked = True
        cmb_att.Text = "All properties"
        chk_list.Checked = True
        chk_listobj.Checked = True
        chk_createchild.Checked = True
        chk_deletechild.Checked = True
        cmb_child.Text = "All object classes"
        chk_deltree.Checked = True
        chk_del.Checked = True
        chk_ctrlaccess.Checked = True
        cmb_ctrlaccess.Text = "All extended rights"
        chk_readctrl.Checked = True
        chk_writedac.Checked = True
        chk_owner.Checked = True
        chk_validated.Checked = True
        cmb_validated.Text = "All validated rights"
        chk_read.Checked = False
        chk_write.Checked = False
        chk_exec.Checked = False
        chk_all.Checked = False

    End Sub

    Private Sub btn_browse_Click(ByVal sender As System.Object _
                                 , ByVal e As System.EventArgs _
                                 ) Handles btn_browse.Click

        Dim frm             As lex
        Dim formattedSID    As String          'the trustee  DN
        Dim wellknownName   As String = Nothing ' name of a wellknown SID
        Dim res             As System.Windows.Forms.DialogResult

        Me.Cursor = Cursors.WaitCursor
        frm = New lex(parentLex, False, True, Me, Nothing)
        frm.specialHeaderBase.Text = "Select the permission trustee"
        frm.lst.MultiSelect = False
        frm.ouTree = CType(parentLex.ouTree.Clone, TreeNode)
        If frm.explore(parentLex.ldapConInfo, "(objectClass=*)", parentLex.ldapLinkedAttrHandling) Then
            res = frm.ShowDialog()
            If res = System.Windows.Forms.DialogResult.OK Then
                formattedSID = frm.selectedObjectDN(0)
                othersAreChanging = True
                singleResolved = True
                singleDN = frm.selectedObjectDN(0)
                ' if a wellknown SID has been selected, convert and display its name
                If get_ad_dn_by_sid(parentLex _
                                           , formattedSID _
                                           , wellknownName _
                                           ) _
                   AndAlso _
                   is_wellknown_sid(wellknownName, parentLex.schIdx) _
                   Then
                    singleDN = wellknownName
                    txt_trustee.Text = format_wellknown_sid(wellknownName)
                    txt_trustee.SelectAll()
                    txt_trustee.SelectionFont = C_font_lucida
                    txt_trustee.Select(1, txt_trustee.Text.Length - 2)
                    txt_trustee.SelectionFont = C_font_lucida_underline
                    btn_friendly.Enabled = False
                Else    'if a regular object has been selected, display DN
                    txt_trustee.Text = IIf(G_editFriendlyNames _
                                           , get_rdn_pure(formattedSID) _
                                           , formattedSID)
                    txt_trustee.SelectAll()
                    txt_trustee.SelectionFont = C_font_lucida_underline
                    btn_friendly.Enabled = True
                End If
                singleOld = txt_trustee.Text
                othersAreChanging = False
            End If
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btn_resolve_dns_Click(sender As System.Object, e As System.EventArgs) Handles btn_resolve_dns.Click

        G_editResolveDNs = Not G_editResolveDNs
        btn_resolve_dns.BorderStyle = IIf(G_editResolveDNs _
                                       , Border3DStyle.Sunken _
                                       , Border3DStyle.Flat)
        If G_editResolveDNs Then timer_resolve_singledn_Tick(Nothing, Nothing)

    End Sub

    Private Sub btn_friendly_Click(sender As System.Object, e As System.EventArgs) Handles btn_friendly.Click

        'invert settings
        '-------------------------------------------------------
        Dim sortedList As New SortedList

        G_editFriendlyNames = Not G_editFriendlyNames
        btn_friendly.BorderStyle = IIf(G_editFriendlyNames _
                                       , Border3DStyle.Sunken _
                                       , Border3DStyle.Flat)

        'change format of DN entry
        '------------------------------------
        othersAreChanging = True
        If Not is_formatted_wellknown_sid(txt_trustee.Text) Then
            txt_trustee.Text = IIf(G_editFriendlyNames _
                                   , get_rdn_pure(singleDN) _
                                   , singleDN)
            txt_trustee.SelectAll()
            txt_trustee.SelectionFont = C_font_lucida_underline
        End If
        btn_ok.Select()
        othersAreChanging = False

    End Sub

    Private Sub chk_CheckedChanged(ByVal sender As Object _
                                   , ByVal e As System.EventArgs _
                                   ) Handles chk_all.CheckedChanged _
                                           , chk_createchild.CheckedChanged _
                                           , chk_ctrlaccess.CheckedChanged _
                                           , chk_del.CheckedChanged _
                                           , chk_deletechild.CheckedChanged _
                                           , chk_deltree.CheckedChanged _
                                           , chk_exec.CheckedChanged _
                                           , chk_list.CheckedChanged _
                                           , chk_listobj.CheckedChanged _
                                           , chk_owner.CheckedChanged _
                                           , chk_read.CheckedChanged _
                                           , chk_readctrl.CheckedChanged _
                                           , chk_readprop.CheckedChanged _
                                           , chk_validated.CheckedChanged _
                                           , chk_write.CheckedChanged _
                                           , chk_writedac.CheckedChanged _
                                           , chk_writeprop.CheckedChanged

        '   Abstract: Process a change of the checked property of a rights
        '             checkbox.
        '             Use this sub also to update the text box with the numeric
        '             access mask.
        '   Parameter: the affected checkbock
        '   Returns: none

        If othersAreChanging Then Exit Sub
        Dim wasChanging = othersAreChanging

        Dim mask As Long = txt_mask.Text
        Dim key As String = ""
        Dim keyFound As Boolean

        'check the checked state of the chekbox and then set or delete the
        'checkbox's bit in the access mask
        '----------------------------------------------------------------------
        If sender.checked Then
            mask = mask Or sender.Tag
        Else
            mask = mask And Not sender.Tag
        End If

        othersAreChanging = True
        txt_mask.Tag = mask
        If mask < 0 Then mask = -mask

        'update the numeric and  textual access mask representations
        '-----------------------------------------------------------
        txt_mask.Text = mask
        txt_hex.Text = Hex(mask)

        'automatically update the activation of the scope combo boxes and
        'their content
        '-----------------------------------------------------------------------
        If sender.Equals(chk_readprop) _
           OrElse _
           sender.Equals(chk_writeprop) Then
            ' if any attribute check box is enabled, enable the attribute scope combo box and if empty, set to "all valid att"
            If sender.checked Then
                ' enable for the first time?
                If cmb_att.Enabled = False Then
                    ' major scope GUID supplied from left pane?
                    If scopeGUIDString = "" Then
                        ' no: assume attribute wildcard
                        cmb_att.Text = "All properties"
                    Else
                        ' extended rights known from the schema?
                        If Not IsNothing(G_schema(parentLex.schIdx)(12)(7)) Then
                            keyFound = False

                            ' if the selected object is a property set, select it by its name
                            For Each key In G_schema(parentLex.schIdx)(12)(7).Keys
                                If StrComp(scopeGUIDString, G_schema(parentLex.schIdx)(12)(7)(key)(0), vbTextCompare) = 0 Then
                                    If G_schema(parentLex.schIdx)(12)(7)(key)(1) = 48 Then
                                        keyFound = True
                                        Exit For
                                    End If
                                End If
                            Next
                        End If

                        If keyFound Then
                            'attribute scope GUID identifies a property set
                            cmb_att.Text = key
                        Else
                            ' ... and the object name if it's a normal attribute
                            cmb_att.Text = get_ad_class_attr_by_guid(parentLex _
                                                                     , scopeGUIDString _
                                                                     , True _
                                                                     )
                        End If
                    End If
                    cmb_att.Enabled = True
                End If
            ElseIf Not chk_readprop.Checked _
                   AndAlso _
                   Not chk_writeprop.Checked _
                   Then
                cmb_att.Text = ""
                cmb_att.Enabled = False
            End If
            check_scope_cmbs(cmb_att)
        ElseIf sender.Equals(chk_createchild) _
               OrElse _
               sender.Equals(chk_deletechild) _
               Then
            ' if any childmod check box is enabled, enable the childmod scope combo box and if empty, set to "all object classes"
            If sender.checked Then
                ' enable for the first time?
                If cmb_child.Enabled = False Then
                    ' major scope GUID supplied from left pane?
                    If scopeGUIDString = "" Then
                        ' no: assume "all child objects" wildcard
                        cmb_child.Text = "All object classes"
                    Else
                        ' ...set the content of the childmod scop combo box to the GUID selected in the left pane.
                        cmb_child.Text = get_ad_class_attr_by_guid(parentLex _
                                                                   , scopeGUIDString _
                                                                   , True _
                                                                   )
                    End If
                    cmb_child.Enabled = True
                End If
            ElseIf Not chk_createchild.Checked _
                   AndAlso _
                   Not chk_deletechild.Checked _
                   Then
                cmb_child.Text = ""
                cmb_child.Enabled = False
            End If
            check_scope_cmbs(cmb_child)
        ElseIf sender.Equals(chk_ctrlaccess) Then
            ' if the extended rights check box is enabled, enable the control access scope combo box and if empty, set to "all ext rights"
            If sender.checked Then
                ' major scop GUID supplied from left pane?
                If scopeGUIDString = "" Then
                    ' no: assume extended rights wildcard
                    cmb_ctrlaccess.Text = "All extended rights"
                Else
                    ' extended rights known from the schema?
                    If Not IsNothing(G_schema(parentLex.schIdx)(12)(7)) Then
                        keyFound = False

                        ' scan through all extended rights GUIDs to check whether the
                        ' scope GUID belongs to an extended control access right
                        For Each key In G_schema(parentLex.schIdx)(12)(7).Keys
                            If StrComp(scopeGUIDString, G_schema(parentLex.schIdx)(12)(7)(key)(0), vbTextCompare) = 0 Then
                                If G_schema(parentLex.schIdx)(12)(7)(key)(1) = 256 Then
                                    keyFound = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    ' if the selected object turned out to be an extended right, set the object name of this right, else just put the GUID since there is no name
                    cmb_ctrlaccess.Text = IIf(keyFound, key, scopeGUIDString)
                End If
                cmb_ctrlaccess.Enabled = True
            Else
                cmb_ctrlaccess.Text = ""
                cmb_ctrlaccess.Enabled = False
            End If
            check_scope_cmbs(cmb_ctrlaccess)
        ElseIf sender.Equals(chk_validated) _
               Then
            ' if the validated write check box is enabled, enable the validated write scope combo box and if empty, set to "all val rights"
            If sender.checked Then
                ' major scop GUID supplied from left pane?
                If scopeGUIDString = "" Then
                    ' no: assume all validated rights wildcard
                    cmb_validated.Text = "All validated rights"
                Else
                    ' extended rights known from the schema?
                    If Not IsNothing(G_schema(parentLex.schIdx)(12)(7)) Then
                        keyFound = False

                        ' scan through all extended rights GUIDs to check whether the
                        ' scope GUID belongs to a validated write
                        For Each key In G_schema(parentLex.schIdx)(12)(7).Keys
                            If StrComp(scopeGUIDString, G_schema(parentLex.schIdx)(12)(7)(key)(0), vbTextCompare) = 0 Then
                                If G_schema(parentLex.schIdx)(12)(7)(key)(1) = 8 Then
                                    keyFound = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    ' if the selected object turned out to be a validated write, set the object name of this right, else just put the GUID since there is no name
                    cmb_validated.Text = IIf(keyFound, key, scopeGUIDString)
                End If
                cmb_validated.Enabled = True
            Else
                cmb_validated.Text = ""
                cmb_validated.Enabled = False
            End If
        End If
        othersAreChanging = wasChanging
        scopeGUIDString = ""

    End Sub

    Private Sub cmb_TextChanged(sender As Object _
                                , e As EventArgs _
                                ) Handles cmb_att.TextChanged, _
                                          cmb_child.TextChanged, _
                                          cmb_ctrlaccess.TextChanged, _
                                          cmb_prop.TextChanged, _
                                          cmb_validated.TextChanged

        If othersAreChanging Then Exit Sub

        Dim keepStatus As Object = othersAreChanging
        othersAreChanging = True

        If sender.Text = "" OrElse _
            sender.AutoCompleteCustomSource.Contains(sender.Text) Then
            sender.BackColor = Nothing
        Else
            sender.BackColor = C_defaultColorFalseFilter
        End If

        check_scope_cmbs(sender)

        othersAreChanging = keepStatus

    End Sub

    Private Sub cmb_prop_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmb_prop.SelectedIndexChanged _
                                                                                          , cmb_validated.SelectedIndexChanged _
                                                                                          , cmb_att.SelectedIndexChanged _
                                                                                          , cmb_child.SelectedIndexChanged _
                                                                                          , cmb_ctrlaccess.SelectedIndexChanged

        If othersAreChanging Then Exit Sub

        Dim keepStatus As Object = othersAreChanging
        othersAreChanging = True

        sender.Text = sender.SelectedItem

        If sender.SelectedItem = "" Then sender.Text = sender.AutoCompleteCustomSource(0)

        If Not sender.Equals(cmb_prop) Then
            check_scope_cmbs(sender)
        End If

        othersAreChanging = keepStatus

    End Sub

    Private Sub cmb_child_DropDown(sender As Object, e As System.EventArgs) Handles cmb_prop.DropDown _
                                                                                    , cmb_validated.DropDown _
                                                                                    , cmb_att.DropDown _
                                                                                    , cmb_child.DropDown _
                                                                                    , cmb_ctrlaccess.DropDown

        sender.BackColor = Nothing

    End Sub

    Private Sub rdb_prop_CheckedChanged(sender As Object, e As EventArgs) _
        Handles rdb_prop_directonly.CheckedChanged, _
                rdb_prop_childsonly.CheckedChanged, _
                rdb_prop_alldirect.CheckedChanged, _
                rdb_prop_all.CheckedChanged, _
                rdb_prop_obj.CheckedChanged

        If sender.Equals(rdb_prop_childsonly) OrElse _
            sender.Equals(rdb_prop_directonly) Then

            Dim keepStatus As Object = othersAreChanging
            othersAreChanging = True

            If sender.Checked Then
                cmb_prop.Enabled = True
                If propGUIDString = "" Then propGUIDString = "All object classes"
                cmb_prop.Text = propGUIDString
            Else
                propGUIDString = cmb_prop.Text
                cmb_prop.Enabled = False
                cmb_prop.Text = ""
            End If

            othersAreChanging = keepStatus

        End If

    End Sub

    Private Sub txt_KeyPress(ByVal sender As Object _
                             , ByVal e As System.Windows.Forms.KeyPressEventArgs _
                             ) Handles txt_mask.KeyPress _
                                     , txt_hex.KeyPress

        If Not Char.IsControl(e.KeyChar) Then e.Handled = True

    End Sub

    Private Sub txt_trustee_TextChanged(sender As Object, e As EventArgs) Handles txt_trustee.TextChanged

        Dim keepStart As Object
        Dim keepLen As Object

        If othersAreChanging Then Exit Sub

        ' if single old <> new, clear the resolved formatting
        If singleResolved AndAlso _
            singleOld <> txt_trustee.Text Then
            keepStart = txt_trustee.SelectionStart
            keepLen = txt_trustee.SelectionLength
            singleResolved = False
            txt_trustee.Select(0, txt_trustee.Text.Length)
            txt_trustee.SelectionFont = C_font_lucida
            txt_trustee.Select(keepStart, keepLen)
        End If
        singleOld = txt_trustee.Text

        If G_editResolveDNs Then
            If txt_trustee.Text.Length > 1 Then
                timer_resolve_singledn.Stop()
                timer_resolve_singledn.Enabled = False
                timer_resolve_singledn.Enabled = True
                timer_resolve_singledn.Start()
            End If
        Else
            btn_friendly.Enabled = False
        End If

    End Sub

    Private Sub txt_trustee_Enter(sender As Object, e As EventArgs) Handles txt_trustee.Enter

        If Not singleResolved Then Exit Sub
        txt_trustee.Select(0, txt_trustee.Text.Length)


    End Sub

    Private Sub txt_trustee_MouseClick(sender As Object, e As MouseEventArgs) Handles txt_trustee.MouseClick

        If txt_trustee.Text.Length = 0 Then Exit Sub
        If Not singleResolved Then Exit Sub
        txt_trustee.Select(0, txt_trustee.Text.Length)

    End Sub

    Private Sub txt_trustee_MouseMove(sender As Object, e As MouseEventArgs) Handles txt_trustee.MouseMove

        Dim mp As Point
        Dim ci As Integer

        If Not singleResolved Then Exit Sub
        If Not G_editFriendlyNames Then Exit Sub
        If txt_trustee.Text.Length = 0 Then Exit Sub

        mp = txt_trustee.GetPositionFromCharIndex(txt_trustee.TextLength - 1)
        If e.Location.Y > mp.Y + hCharHeight Then
            tt_editDN.SetToolTip(txt_trustee, "")
            Exit Sub
        End If

        ci = txt_trustee.GetCharIndexFromPosition(e.Location)
        If oldMousePos = ci Then Exit Sub
        oldMousePos = ci

        If ci = txt_trustee.TextLength - 1 Then
            tt_editDN.SetToolTip(txt_trustee, "")
        Else
            tt_editDN.SetToolTip(txt_trustee, unescape_dn(singleDN))
        End If
        tt_editDN.Active = True

    End Sub

    Private Sub timer_resolve_singledn_Tick(sender As Object, e As EventArgs) Handles timer_resolve_singledn.Tick

        Dim resolveName As String
        Dim s() As String = {}

        timer_resolve_singledn.Stop()
        timer_resolve_singledn.Enabled = False

        othersAreChanging = True
        Me.Cursor = Cursors.WaitCursor
        txt_trustee.Cursor = Cursors.WaitCursor
        My.Application.DoEvents()

        resolveName = resolve_DN(parentLex _
                                 , parentLex.ldapConInfo.ldapBase _
                                 , parentLex.dirType _
                                 , parentLex.ldapConInfo.ldapPageSize _
                                 , True _
                                 , False _
                                 , txt_trustee.Text _
                                 , Me _
                                 , s _
                                 )

        If resolveName <> "" Then
            singleResolved = True
            txt_trustee.Text = IIf(G_editFriendlyNames _
                                   , get_rdn_pure(resolveName) _
                                   , resolveName)
            ' if a wellknown SID has been selected, convert and display its name
            If is_formatted_wellknown_sid(resolveName) Then
                Dim sid() As Byte = Nothing
                Dim trusteeDN As String = Nothing

                ' if a wellknown SID has been selected, convert and display its name
                get_ad_sid_by_dn(parentLex _
                                    , unformat_wellknown_sid(resolveName) _
                                    , sid _
                                    , trusteeDN _
                                    )
                singleDN = New Security.Principal.SecurityIdentifier(sid, 0).Value
                txt_trustee.SelectAll()
                txt_trustee.SelectionFont = C_font_lucida
                txt_trustee.Select(1, txt_trustee.Text.Length - 2)
                txt_trustee.SelectionFont = C_font_lucida_underline
            Else    'if a regular object has been selected, display DN
                singleDN = resolveName
                txt_trustee.SelectAll()
                txt_trustee.SelectionFont = C_font_lucida_underline
                btn_friendly.Enabled = True
            End If
            singleOld = txt_trustee.Text
            btn_ok.Select()
        Else
            btn_friendly.Enabled = False
            Beep()
        End If
        othersAreChanging = False
        Me.Cursor = Cursors.Default
        txt_trustee.Cursor = Cursors.IBeam

    End Sub

    Private Sub check_scope_cmbs(ByVal activeScopeCmb As ComboBox)

        ' Abstract: enables or disables check boxes, empties or disables combo
        '           boxes according to the entries in the combo boxes and eventual
        '           major scope restrictions.
        ' Parameter: the combo box which has been changed and activated a
        '            recalculation of the combo box states
        ' Returns: none

        '-----------------------------------------
        ' Logic:
        ' If a value is selected for a subordinated scope,
        ' the major scopes checkboxes must be activated and the prefilled with
        ' the same values if they are empty. If the major scope is empty, the
        ' check box is unchecked and disabled and the subordinate scope is
        ' emptied and disabled.
        '
        ' smaller scope --> major scope
        ' ------------------------------
        ' att --> child, ctrlaccess, propsetarr
        ' child --> read att, write att, ctrlaccess, propsetarr
        ' ctrlaccess --> child, read att, write att, validated
        ' validated --> child, read att, write att, ctrlaccess
        '-----------------------------------------

        Dim keepOthersAreChanging = othersAreChanging
        othersAreChanging = True

        If activeScopeCmb.Equals(cmb_att) Then
            ' if empty or match child -> disable checkbox and empty if nesessary
            If cmb_att.Text = "" OrElse _
                cmb_att.Items.Count = 0 OrElse _
                cmb_att.Items(0) = cmb_att.Text Then
                chk_createchild.Enabled = True
                chk_deletechild.Enabled = True
                chk_ctrlaccess.Enabled = True
                chk_validated.Enabled = True
            Else
                chk_createchild.Checked = False
                chk_createchild.Enabled = False
                chk_deletechild.Checked = False
                chk_deletechild.Enabled = False
                cmb_child.Text = ""
                cmb_child.Enabled = False
                chk_ctrlaccess.Checked = False
                chk_ctrlaccess.Enabled = False
                cmb_ctrlaccess.Text = ""
                cmb_ctrlaccess.Enabled = False
                chk_validated.Checked = False
                chk_validated.Enabled = False
                cmb_validated.Text = ""
                cmb_validated.Enabled = False
            End If
        ElseIf activeScopeCmb.Equals(cmb_child) Then
            ' if empty or match child -> disable checkbox and empty if nesessary
            If cmb_child.Text = "" OrElse _
                cmb_child.Items.Count = 0 OrElse _
                cmb_child.Items(0) = cmb_child.Text Then
                chk_readprop.Enabled = True
                chk_writeprop.Enabled = True
                chk_ctrlaccess.Enabled = True
                chk_validated.Enabled = True
            Else
                chk_readprop.Checked = False
                chk_readprop.Enabled = False
                chk_writeprop.Checked = False
                chk_writeprop.Enabled = False
                cmb_att.Text = ""
                cmb_att.Enabled = False
                chk_ctrlaccess.Checked = False
                chk_ctrlaccess.Enabled = False
                cmb_ctrlaccess.Text = ""
                cmb_ctrlaccess.Enabled = False
                chk_validated.Enabled = False
                chk_validated.Checked = False
                cmb_validated.Text = ""
                cmb_validated.Enabled = False
            End If
        ElseIf activeScopeCmb.Equals(cmb_ctrlaccess) Then
            ' if empty or match child -> disable checkbox and empty if nesessary
            If cmb_ctrlaccess.Text = "" OrElse _
                cmb_ctrlaccess.Items.Count = 0 OrElse _
                cmb_ctrlaccess.Items(0) = cmb_ctrlaccess.Text Then
                chk_readprop.Enabled = True
                chk_writeprop.Enabled = True
                chk_createchild.Enabled = True
                chk_deletechild.Enabled = True
                chk_validated.Enabled = True
            Else
                chk_readprop.Checked = False
                chk_readprop.Enabled = False
                chk_writeprop.Checked = False
                chk_writeprop.Enabled = False
                cmb_att.Text = ""
                cmb_att.Enabled = False
                chk_createchild.Checked = False
                chk_createchild.Enabled = False
                chk_deletechild.Checked = False
                chk_deletechild.Enabled = False
                cmb_child.Text = ""
                cmb_child.Enabled = False
                chk_validated.Checked = False
                chk_validated.Enabled = False
                cmb_validated.Text = ""
                cmb_validated.Enabled = False
            End If
        ElseIf activeScopeCmb.Equals(cmb_validated) Then
            ' if empty or match child -> disable checkbox and empty if nesessary
            If cmb_validated.Text = "" OrElse _
                cmb_validated.Items.Count = 0 OrElse _
                cmb_validated.Items(0) = cmb_validated.Text Then
                chk_readprop.Enabled = True
                chk_writeprop.Enabled = True
                chk_createchild.Enabled = True
                chk_deletechild.Enabled = True
                chk_ctrlaccess.Enabled = True
            Else
                chk_readprop.Checked = False
                chk_readprop.Enabled = False
                chk_writeprop.Checked = False
                chk_writeprop.Enabled = False
                cmb_att.Text = ""
                cmb_att.Enabled = False
                chk_createchild.Checked = False
                chk_createchild.Enabled = False
                chk_deletechild.Checked = False
                chk_deletechild.Enabled = False
                cmb_child.Text = ""
                cmb_child.Enabled = False
                chk_ctrlaccess.Checked = False
                chk_ctrlaccess.Enabled = False
                cmb_ctrlaccess.Text = ""
                cmb_ctrlaccess.Enabled = False
            End If
        End If

        othersAreChanging = keepOthersAreChanging

    End Sub

    Private Function get_char_height() As Integer

        txt_trustee.Text = "X" & vbNewLine & "X"
        get_char_height = txt_trustee.GetPositionFromCharIndex(2).Y - _
                          txt_trustee.GetPositionFromCharIndex(0).Y
        txt_trustee.Text = ""

    End Function

End Class
