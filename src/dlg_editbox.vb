Option Compare Text

Imports System.DirectoryServices.Protocols
Imports System.Security.Principal
Imports System.Security.AccessControl

''' <summary>
''' The attribute value editor. It edits one value of one object (item set), adds a new attribute
''' (item Nothing), works on the list of dlg_attributes instead of the directory when that dialog
''' opened it (object creation, added classes, "multi" for several objects at once), and serves
''' the Tools converters ("converter_int", "converter_hex", "converter_guid", "converter_sid").
''' The editor follows the value's type code (SubItems(clmSize).Tag(0)): text, TRUE/FALSE,
''' integer as decimal/hex/binary, hex and text for bytes, GUID, SID, the time syntaxes, DN (with
''' Browse) and the security descriptor as ACL lists (dlg_editbox_ace edits one entry).
''' </summary>
Public Class dlg_editbox

    Public childDlg As Form

    Private parentLex As lex
    Private parentAtt As lexatt
    Private parentDlg As dlg_attributes
    ''' <summary>
    ''' The window that opened this one: parentDlg, parentAtt or parentLex. Late bound, because all
    ''' three have Enabled and childDlg.
    ''' </summary>
    Private parentControl As Object
    Private ldapCon As LdapConnection
    Private ldapConInfo As LdapConnectionInfo
    Private objDN As String
    Private item As ListViewItem
    Private objClass As String
    Private CLM_SIZE As Integer
    Private eraseValue As Boolean       ' multi-object edit: the value is removed from every object
    Private daclRead As Boolean         ' the DACL of the security descriptor could be read
    Private saclRead As Boolean         ' the SACL of the security descriptor could be read

    Private attrName As String = ""
    Private lexType As Integer = -1
    Private oldValue As Object = Nothing
    ''' <summary>
    ''' True for a new attribute or a new value line: every line of the text (for DNs also every
    ''' part between semicolons) is a value of its own.
    ''' </summary>
    Private addValues As Boolean
    Private editor As String = ""       ' text, bool, int, binary, guid, sid, time, acl
    Private enc As System.Text.Encoding = Nothing
    Private timeSuffix As String = ""   ' "#replica#event" of an eDirectory timestamp
    Private helpId As Integer = C_help_attribute_editors
    Private written As Boolean = False
    Private othersAreChanging As Boolean = False

    Private ownerSID As SecurityIdentifier = Nothing
    Private groupSID As SecurityIdentifier = Nothing
    Private permCheck As Byte(), auditCheck As Byte(), ownerCheck As String
    Private permInheritedCheck As Boolean, auditInheritedCheck As Boolean

    Public Sub New(ByVal parentLexVar As lex, _
                   ByVal parentAttVar As lexatt, _
                   ByVal parentDlgVar As dlg_attributes, _
                   ByVal objDNVar As String, _
                   ByVal itemVar As ListViewItem, _
                   ByVal objClassVar As String, _
                   ByVal clmSizeVar As Integer, _
                   ByVal eraseValueVar As Boolean, _
                   ByVal daclReadVar As Boolean, _
                   ByVal saclReadVar As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        parentLex = parentLexVar
        parentAtt = parentAttVar
        parentDlg = parentDlgVar
        objDN = objDNVar
        item = itemVar
        objClass = objClassVar
        CLM_SIZE = clmSizeVar
        eraseValue = eraseValueVar
        daclRead = daclReadVar
        saclRead = saclReadVar

        If Not IsNothing(parentDlg) Then
            parentControl = parentDlg
        ElseIf Not IsNothing(parentAtt) Then
            parentControl = parentAtt
        Else
            parentControl = parentLex
        End If
        If IsNothing(parentAtt) Then
            ldapCon = parentLex.ldapCon
            ldapConInfo = parentLex.ldapConInfo
        Else
            ldapCon = parentAtt.ldapCon
            ldapConInfo = parentAtt.ldapConInfo
        End If
        Icon = parentLex.Icon

        Dim widths() As Integer = {60, 65, 220, 130, 40, 40, 40, 40, 45, 45, 50, 220}
        Dim names() As String = {"Type", "Inherited", "Trustee", "Object", "Full", "Read", "Write", "List", "Create", "Delete", "Special", "Applies to"}
        For i As Integer = 0 To names.Length - 1
            lst_perm.Columns.Add(names(i), widths(i))
            lst_audit.Columns.Add(names(i), widths(i))
        Next

        If objDN.StartsWith("converter_") Then
            lbl_dn.Visible = False
            pnl_att.Visible = False
            btn_ok.Visible = False
            AcceptButton = Nothing
            btn_cancel.Text = "Close"
            Select Case objDN
                Case "converter_int"
                    show_editor(2, Nothing)
                    Text = "Integer Converter"
                    helpId = C_help_tools_tools_converter_numeric
                Case "converter_hex"
                    show_editor(6, Nothing)
                    Text = "Hex Converter"
                    helpId = C_help_tools_tools_converter_hex
                Case "converter_guid"
                    show_editor(23, Nothing)
                    Text = "GUID Converter"
                    helpId = C_help_tools_tools_converter_guid
                Case "converter_sid"
                    show_editor(18, Nothing)
                    Text = "SID Converter"
                    helpId = C_help_tools_tools_converter_sid
            End Select
            Exit Sub
        End If

        lbl_dn.Text = IIf(objDN = "multi", "All selected objects", objDN)
        If IsNothing(item) Then
            Text = "Add new attribute"
            addValues = True
            fill_attribute_names()
            show_editor(4, Nothing)
        Else
            attrName = get_items_attributename(parentAtt, item)
            othersAreChanging = True
            cmb_att.Text = attrName
            othersAreChanging = False
            cmb_att.Enabled = False
            Try
                lbl_syntax.Text = syntax_Name(item.SubItems(CLM_SIZE).Tag(1))
            Catch ex As Exception
            End Try
            ' Empty rows (128), the compare view's missing rows (256) and new value lines (512)
            ' have no value yet.
            If (item.Tag And (128 Or 256 Or 512)) = 0 Then oldValue = item.SubItems(1).Tag
            addValues = (item.Tag And 512) <> 0 AndAlso Not eraseValue
            Text = IIf(eraseValue, "Remove value from all objects", "Edit attribute value")
            show_editor(get_items_lextype(parentAtt, item, CLM_SIZE), oldValue)
        End If

        If G_readonlyLEX Then
            ' ReadOnly mode: the value is only shown.
            txt_value.ReadOnly = True : txt_1.ReadOnly = True : txt_2.ReadOnly = True : txt_3.ReadOnly = True
            cmb_att.Enabled = False : cmb_bool.Enabled = False : pnl_time.Enabled = False : pnl_bits.Enabled = False
            chk_perm_inherit.Enabled = False : chk_audit_inherit.Enabled = False
            btn_ace_add.Enabled = False : btn_ace_remove.Enabled = False : btn_browse.Enabled = False
            btn_ok.Visible = False
            AcceptButton = Nothing
            btn_cancel.Text = "Close"
        End If

    End Sub

    Private Sub dlg_editbox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Location = New Point(CInt(parentControl.Location.X + parentControl.Width / 2 - Width / 2), CInt(parentControl.Location.Y + parentControl.Height / 2 - Height / 2))
        If Location.Y < 0 Then Location = New Point(Location.X, 0)
        ' The opening window stays disabled until this one is closed.
        parentControl.Enabled = False
        parentControl.childDlg = Me
    End Sub

    Private Sub dlg_editbox_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If cmb_att.Enabled AndAlso pnl_att.Visible Then
            cmb_att.Select()
        ElseIf txt_value.Visible Then
            txt_value.Select()
            txt_value.SelectAll()
        ElseIf tbl_conv.Visible Then
            txt_1.Select()
        End If
    End Sub

    Private Sub dlg_editbox_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' A new value line that got no value is taken out of the list again.
        If Not written AndAlso Not IsNothing(item) AndAlso Not IsNothing(item.ListView) Then
            If (item.Tag And 512) <> 0 Then cleanLines(item.ListView, item.Text)
        End If
        parentControl.Enabled = True
        parentControl.childDlg = Nothing
        parentControl.Focus()
    End Sub

    Private Sub dlg_editbox_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Not Me.Enabled AndAlso Not IsNothing(childDlg) Then
            childDlg.TopMost = True
            childDlg.TopMost = False
            childDlg.Focus()
        End If
    End Sub

    Private Sub dlg_editbox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                online_help(Me, helpId)
        End Select
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

#Region "Editors"

    ''' <summary>
    ''' Offers the attributes the object's classes allow; in dlg_attributes, where the object does
    ''' not exist yet or stands for several objects, every attribute of the schema.
    ''' </summary>
    Private Sub fill_attribute_names()
        Dim names() As String = New String() {}
        Dim classes() As String = Nothing
        Dim musts As Hashtable = Nothing
        Dim ops As Hashtable = Nothing
        Dim classString As String = ""

        If Not parentLex.gotSchema Then Exit Sub
        If IsNothing(parentDlg) Then
            get_classes_fromObj(objDN, objClass, parentLex.schIdx, ldapCon, True, Me, classes)
            get_attributes_fromClass(classes, parentLex.schIdx, True, ldapConInfo, names, musts, ops, classString)
        Else
            ReDim names(G_schema(parentLex.schIdx)(6).Count - 1)
            G_schema(parentLex.schIdx)(6).Keys.CopyTo(names, 0)
        End If
        cmb_att.Items.AddRange(names)
    End Sub

    Private Sub cmb_att_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_att.TextChanged
        Dim syntax As String = "???"

        If othersAreChanging OrElse Not IsNothing(item) Then Exit Sub
        attrName = cmb_att.Text.Trim
        If parentLex.gotSchema AndAlso G_schema(parentLex.schIdx)(6).ContainsKey(attrName) Then
            syntax = G_schema(parentLex.schIdx)(6)(attrName)(0)
            lbl_syntax.Text = syntax_Name(syntax)
        Else
            lbl_syntax.Text = ""
        End If
        addValues = Not (parentLex.gotSchema AndAlso isSingle(parentLex.schIdx, attrName))
        txt_value.AcceptsReturn = addValues
        Dim newType As Integer = lex_type(parentLex.dirType, attrName, syntax)
        If newType <> lexType Then show_editor(newType, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the editor for type code newType and puts value into it. A value that arrived as
    ''' bytes is edited as bytes whatever its syntax says.
    ''' </summary>
    Private Sub show_editor(ByVal newType As Integer, ByVal value As Object)
        Dim s As String = ""

        lexType = newType
        editor = ""
        othersAreChanging = True
        ' Bytes that happen to be valid UTF-8 arrive from the directory as text.
        If TypeOf value Is String AndAlso Array.IndexOf(New Integer() {6, 18, 19, 21, 22, 23}, lexType) >= 0 Then
            value = System.Text.Encoding.UTF8.GetBytes(CStr(value))
        End If
        If lexType = 19 AndAlso parentLex.dirType = 2 AndAlso TypeOf value Is Byte() Then
            If show_acl(value) Then editor = "acl"
        End If
        If editor = "" Then
            Select Case lexType
                Case 1 : editor = "bool"
                Case 2, 3, 9 : editor = "int"
                Case 18 : editor = "sid"
                Case 23 : editor = "guid"
                Case 6, 19, 21, 22 : editor = "binary"
                Case 7, 8, 17
                    If Not TypeOf value Is Byte() AndAlso show_time(value) Then editor = "time"
            End Select
            If TypeOf value Is Byte() AndAlso editor <> "sid" AndAlso editor <> "guid" Then editor = "binary"
            If editor = "" Then editor = "text"
        End If

        txt_value.Visible = (editor = "text")
        cmb_bool.Visible = (editor = "bool")
        tbl_conv.Visible = (editor = "int" OrElse editor = "binary" OrElse editor = "guid" OrElse editor = "sid")
        pnl_time.Visible = (editor = "time")
        pnl_acl.Visible = (editor = "acl")
        btn_browse.Visible = (editor = "text" AndAlso lexType = 5)
        ' Bits can be added to or removed from every object only in the multi-object edit.
        pnl_bits.Visible = (editor = "int" AndAlso lexType <> 9 AndAlso Not eraseValue AndAlso Not IsNothing(parentDlg) AndAlso parentDlg.multiEdit)

        Select Case editor
            Case "text"
                txt_value.Text = IIf(IsNothing(value), "", value)
                ' New values are typed one per line, so Enter starts a line instead of confirming.
                txt_value.AcceptsReturn = addValues
                Select Case lexType
                    Case 5 : helpId = C_help_editor_dn
                    Case 20 : helpId = C_help_editor_password
                    Case Else : helpId = C_help_editor_string
                End Select
            Case "bool"
                cmb_bool.SelectedIndex = cmb_bool.Items.IndexOf(UCase(IIf(IsNothing(value), "", value)))
                helpId = C_help_editor_boolean
            Case "int"
                set_rows("Decimal", "Hex", "Binary")
                txt_1.Text = IIf(IsNothing(value), "", value)
                convert_rows(txt_1)
                helpId = IIf(lexType = 2, C_help_editor_integer, C_help_editor_ms_largeinteger)
            Case "binary"
                set_rows("Hex", "Text", "")
                If IsNothing(value) Then value = New Byte() {}
                txt_1.Text = octet_to_hexstr_blank(value)
                txt_2.Text = octet_to_string(value, enc)
                helpId = IIf(lexType = 22, C_help_editor_bitmap, C_help_editor_binary)
            Case "guid"
                set_rows("GUID", "Hex", "")
                If Not IsNothing(value) Then
                    guidoctet_to_guidstring(value, s)
                    txt_1.Text = s
                    txt_2.Text = octet_to_hexstr_blank(value)
                End If
                helpId = C_help_editor_guid
            Case "sid"
                set_rows("SID", "Hex", "")
                If Not IsNothing(value) Then
                    sidoctet_to_sidstring(value, s)
                    txt_1.Text = s
                    txt_2.Text = octet_to_hexstr_blank(value)
                End If
                helpId = C_help_editor_ms_sid
            Case "time"
                Select Case lexType
                    Case 8 : helpId = C_help_editor_ms_timestamp
                    Case 17 : helpId = C_help_editor_novell_timestamp
                    Case Else : helpId = C_help_editor_time
                End Select
        End Select
        othersAreChanging = False
    End Sub

    Private Sub set_rows(ByVal label1 As String, ByVal label2 As String, ByVal label3 As String)
        lbl_1.Text = label1 : lbl_2.Text = label2 : lbl_3.Text = label3
        txt_1.Text = "" : txt_2.Text = "" : txt_3.Text = ""
        lbl_3.Visible = (label3 <> "") : txt_3.Visible = (label3 <> "")
        txt_1.Multiline = (editor <> "int") : txt_2.Multiline = (editor <> "int") : txt_3.Multiline = (editor <> "int")
        For i As Integer = 0 To 2
            If editor = "int" Then
                tbl_conv.RowStyles(i) = New RowStyle(SizeType.Absolute, 26)
            ElseIf i = 2 Then
                tbl_conv.RowStyles(i) = New RowStyle(SizeType.Absolute, 0)
            Else
                tbl_conv.RowStyles(i) = New RowStyle(SizeType.Percent, 50)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts a time value into the pickers: 7 GeneralizedTime/UTCTime, 8 100 ns ticks since 1601,
    ''' 17 eDirectory "seconds#replica#event". A new value starts at now; False when the value
    ''' cannot be read as a date.
    ''' </summary>
    Private Function show_time(ByVal value As Object) As Boolean
        Dim dt As Date = Now
        Dim parts() As String

        timeSuffix = ""
        Try
            If Not IsNothing(value) Then
                Select Case lexType
                    Case 7
                        If Not timestring_to_datetime(CStr(value), dt, True, parentLex) Then Return False
                    Case 8
                        If Not isLong(value) OrElse Not intervalticks_to_datetime(CLng(value), dt, IIf(G_convertToLocalTime, G_timeBias, 0)) Then Return False
                    Case 17
                        parts = Split(CStr(value), "#")
                        If UBound(parts) <> 2 OrElse Not epoch_to_datetime(CUInt(parts(0)), dt) Then Return False
                        timeSuffix = "#" & parts(1) & "#" & parts(2)
                End Select
            ElseIf lexType = 17 Then
                timeSuffix = "#0#0"
            End If
            If dt <= DateTimePicker.MinimumDateTime OrElse dt >= DateTimePicker.MaximumDateTime Then Return False
            dtp_date.Value = New Date(dt.Year, dt.Month, dt.Day)
            dtp_time.Value = dt
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Keeps the rows of the converter table in step: decimal, hex and binary of a number, or the
    ''' binary (hex) and the text form of bytes, a GUID or a SID.
    ''' </summary>
    Private Sub convert_rows(ByVal source As TextBox)
        Dim bytes() As Byte = Nothing
        Dim s As String = ""
        Dim number As Long
        Dim hexText As String
        Dim keepChanging As Boolean = othersAreChanging

        othersAreChanging = True
        Try
            Select Case editor
                Case "int"
                    If source.Text = "" OrElse source.Text = "-" Then Throw New FormatException()
                    If source Is txt_1 Then
                        number = CLng(txt_1.Text)
                    ElseIf source Is txt_2 Then
                        ' Eight hex digits are a 32 bit value, so FFFFFFFE is -2 as in the list.
                        number = If(txt_2.Text.Length = 8, Convert.ToInt32(txt_2.Text, 16), Convert.ToInt64(txt_2.Text, 16))
                    Else
                        number = If(txt_3.Text.Length = 32, Convert.ToInt32(txt_3.Text, 2), CLng(binary_to_ulong(txt_3.Text)))
                    End If
                    hexText = If(number >= Integer.MinValue AndAlso number <= Integer.MaxValue, Hex(CInt(number)), Hex(number))
                    If Not source Is txt_1 Then txt_1.Text = CStr(number)
                    If Not source Is txt_2 Then txt_2.Text = hexText
                    If Not source Is txt_3 Then txt_3.Text = If(number >= 0, ulong_to_binary(CULng(number)), _
                                                              If(number >= Integer.MinValue, Convert.ToString(CInt(number), 2), Convert.ToString(number, 2)))
                Case "binary"
                    If source Is txt_1 Then
                        txt_2.Text = octet_to_string(hexstr_to_octet(txt_1.Text.Replace(" ", "")), enc)
                    Else
                        txt_1.Text = octet_to_hexstr_blank(string_to_octet(txt_2.Text, enc))
                    End If
                Case "guid"
                    If source Is txt_1 Then
                        txt_2.Text = IIf(guidstring_to_guidoctet(txt_1.Text.Trim, bytes), octet_to_hexstr_blank(bytes), "")
                    Else
                        txt_1.Text = IIf(guidoctet_to_guidstring(hexstr_to_octet(txt_2.Text.Replace(" ", "")), s), s, "")
                    End If
                Case "sid"
                    If source Is txt_1 Then
                        txt_2.Text = IIf(sidstring_to_sidoctet(txt_1.Text.Trim, bytes), octet_to_hexstr_blank(bytes), "")
                    Else
                        txt_1.Text = IIf(sidoctet_to_sidstring(hexstr_to_octet(txt_2.Text.Replace(" ", "")), s), s, "")
                    End If
            End Select
        Catch ex As Exception
            ' Text that is no number or no hex: the other rows stay empty until it is one.
            If Not source Is txt_1 Then txt_1.Text = ""
            If Not source Is txt_2 Then txt_2.Text = ""
            If Not source Is txt_3 Then txt_3.Text = ""
        End Try
        othersAreChanging = keepChanging
    End Sub

    Private Sub txt_conv_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_1.TextChanged, txt_2.TextChanged, txt_3.TextChanged
        If othersAreChanging Then Exit Sub
        convert_rows(sender)
    End Sub

    Private Sub txt_conv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_1.KeyPress, txt_2.KeyPress, txt_3.KeyPress
        Dim allowed As String = ""

        If Char.IsControl(e.KeyChar) Then Exit Sub
        If editor = "int" Then
            If sender Is txt_1 Then
                allowed = IIf(txt_1.SelectionStart = 0, "-0123456789", "0123456789")
            ElseIf sender Is txt_2 Then
                allowed = "0123456789abcdefABCDEF"
            Else
                allowed = "01"
            End If
        ElseIf (sender Is txt_1 AndAlso editor = "binary") OrElse (sender Is txt_2 AndAlso editor <> "binary") Then
            allowed = "0123456789abcdefABCDEF "
        End If
        If allowed <> "" AndAlso allowed.IndexOf(e.KeyChar) < 0 Then e.Handled = True
    End Sub

    Private Sub btn_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browse.Click
        Dim frm As lex

        Me.Cursor = Cursors.WaitCursor
        frm = New lex(parentLex, False, True, Me, Nothing)
        frm.specialHeaderBase.Text = "Select the object"
        frm.lst.MultiSelect = addValues
        frm.ouTree = CType(parentLex.ouTree.Clone, TreeNode)
        If frm.explore(parentLex.ldapConInfo, "(objectClass=*)", parentLex.ldapLinkedAttrHandling) Then
            If frm.ShowDialog() = DialogResult.OK AndAlso frm.selectedObjectDN.Length > 0 Then
                If addValues AndAlso txt_value.Text.Trim <> "" Then
                    txt_value.Text = txt_value.Text.TrimEnd & vbCrLf & Join(frm.selectedObjectDN, vbCrLf)
                ElseIf addValues Then
                    txt_value.Text = Join(frm.selectedObjectDN, vbCrLf)
                Else
                    txt_value.Text = frm.selectedObjectDN(0)
                End If
            End If
        End If
        frm.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The values in the editor, ready to write: String, or Byte() for bytes, GUIDs and SIDs.
    ''' Nothing, after a message, when the text cannot be turned into the value.
    ''' </summary>
    Private Function editor_values() As Object()
        Dim bytes() As Byte = Nothing
        Dim dt As Date
        Dim lines() As String
        Dim values As New ArrayList

        Select Case editor
            Case "bool"
                Return New Object() {cmb_bool.Text}
            Case "int"
                Return New Object() {txt_1.Text.Trim}
            Case "binary"
                Try
                    bytes = hexstr_to_octet(txt_1.Text.Replace(" ", "").Replace(vbCrLf, ""))
                Catch ex As Exception
                    bytes = Nothing
                End Try
                If Not IsNothing(bytes) AndAlso (bytes.Length > 0 OrElse txt_1.Text.Trim = "") Then Return New Object() {bytes}
                value_error("The hex digits do not make up a binary value.")
                Return Nothing
            Case "guid"
                If guidstring_to_guidoctet(txt_1.Text.Trim, bytes) Then Return New Object() {bytes}
                value_error("The value is no GUID.")
                Return Nothing
            Case "sid"
                If sidstring_to_sidoctet(txt_1.Text.Trim, bytes) Then Return New Object() {bytes}
                value_error("The value is no SID.")
                Return Nothing
            Case "time"
                dt = New Date(dtp_date.Value.Year, dtp_date.Value.Month, dtp_date.Value.Day, dtp_time.Value.Hour, dtp_time.Value.Minute, dtp_time.Value.Second)
                Select Case lexType
                    Case 8
                        ' The list shows these ticks less G_timeBias, so it is added back here.
                        If G_convertToLocalTime Then dt = dt.AddMinutes(G_timeBias)
                        Return New Object() {datetime_to_intervalticks(dt)}
                    Case 17
                        Return New Object() {CStr(datetime_to_epoch(dt)) & timeSuffix}
                    Case Else
                        Return New Object() {datetime_to_timestring(dt, parentLex.timeStringSyntax)}
                End Select
            Case Else
                If Not addValues Then Return New Object() {txt_value.Text}
                lines = Split(Replace(txt_value.Text, vbCr, ""), vbLf)
                If lexType = 5 Then lines = Split(Join(lines, ";"), ";")
                For Each s As String In lines
                    If lexType = 5 Then s = s.Trim
                    If s <> "" Then values.Add(s)
                Next
                ' Nothing typed is written as one empty value, which the directory then accepts
                ' or refuses.
                If values.Count = 0 Then values.Add("")
                Return values.ToArray
        End Select
    End Function

    Private Sub value_error(ByVal message As String)
        Dim dlg As New dlg_msgbox("Value Error", message, "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, Me, 325, 140, 45)
        dlg.ShowDialog()
    End Sub

#End Region

#Region "Write"

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Dim values() As Object
        Dim strValues() As String
        Dim result As DialogResult
        Dim linkedSame As Boolean = True
        Dim ok As Boolean

        ' Checked at click time because the setting can change while the dialog is open.
        If G_readonlyLEX Then
            Dim d As New dlg_msgbox("Write Error", "Could not complete operation, because LEX was configured for ReadOnly mode in the meantime." + ControlChars.NewLine + ControlChars.NewLine + _
                                    "If you want to disable the ReadOnly mode, go to the menu option 'Tools - Options - General' and change the setting.", _
                                    "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, Me, 345, 150, 60)
            d.ShowDialog()
            Exit Sub
        End If
        If attrName = "" Then
            Beep()
            cmb_att.Select()
            Exit Sub
        End If
        If editor = "acl" Then
            write_acl()
            Exit Sub
        End If
        values = editor_values()
        If IsNothing(values) Then Exit Sub

        If Not IsNothing(parentDlg) Then
            ' dlg_attributes writes its list itself when it is confirmed.
            update_dialog(values)
            written = True
            Me.Close()
            Exit Sub
        End If

        ' An unchanged value, or nothing typed into a new value line, is not written.
        If values.Length = 1 AndAlso (Not values_different(oldValue, values(0)) OrElse _
           (IsNothing(oldValue) AndAlso Not IsNothing(item) AndAlso TypeOf values(0) Is String AndAlso CStr(values(0)) = "")) Then
            Me.Close()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        If values.Length = 1 Then
            ok = write_attribute(ldapCon, objDN, attrName, ldapConInfo.ldapControls, parentLex.dirType, parentLex.ldapLinkedAttrHandling, linkedSame, _
                                 oldValue, values(0), Me, True, False, result)
        Else
            ReDim strValues(values.Length - 1)
            Array.Copy(values, strValues, values.Length)
            ok = write_multivalue_attribute(ldapCon, objDN, attrName, ldapConInfo.ldapControls, parentLex.dirType, parentLex.ldapLinkedAttrHandling, linkedSame, _
                                            strValues, Me)
        End If
        Me.Cursor = Cursors.Default
        ' On failure the write function has shown why, and the dialog stays open.
        If Not ok Then Exit Sub
        written = True
        reload_parents()
        Me.Close()
    End Sub

    Private Sub reload_parents()
        If Not IsNothing(parentAtt) Then
            reload_att(parentAtt)
            If parentAtt.objDN = parentLex.attObj Then reload_lex(parentLex)
        ElseIf parentLex.attObj = objDN Then
            reload_lex(parentLex)
        End If
    End Sub

    ''' <summary>
    ''' Puts the values into dlg_attributes: into its attribute table and its list, as its own
    ''' in-place editor does (close_inplace_edit), or as a mark on the row in the multi-object edit.
    ''' </summary>
    Private Sub update_dialog(ByVal values() As Object)
        Dim i As Integer

        If IsNothing(item) Then
            For i = 0 To values.Length - 1
                parentDlg.update_attributes(attrName, Nothing, values(i))
            Next
            parentDlg.focusAtt = attrName
            parentDlg.timer_objectclass_Tick(Nothing, Nothing)
        ElseIf eraseValue Then
            ' 32768: this value is removed from every object (dlg_attributes.btn_ok_Click).
            item.Tag = 32768
            item.SubItems(1).Text = If(TypeOf values(0) Is String, CStr(values(0)), txt_1.Text)
            item.SubItems(1).Tag = values(0)
            item.SubItems(CLM_SIZE).Text = CStr(0)
            item.Font = C_font_system_bold
            item.ForeColor = G_changedColor
        ElseIf pnl_bits.Visible AndAlso Not rdb_bits_set.Checked Then
            ' 8192 adds the bits of the mask to every object, 16384 removes them.
            updateLines(parentLex, parentDlg.att, attrName, item.SubItems(1).Tag, values(0), IIf(rdb_bits_add.Checked, 8192, 16384), _
                        parentDlg.outFriendlyNames, parentDlg.outHex, parentDlg.outNovDNs, CLM_SIZE, True, False)
        Else
            Dim shown As Boolean = updateLines(parentLex, parentDlg.att, attrName, item.SubItems(1).Tag, values(0), 0, _
                                               parentDlg.outFriendlyNames, parentDlg.outHex, parentDlg.outNovDNs, CLM_SIZE, True, parentDlg.mustAttributes.ContainsKey(attrName))
            parentDlg.update_attributes(attrName, oldValue, values(0))
            For i = 1 To values.Length - 1
                parentDlg.update_attributes(attrName, Nothing, values(i))
            Next
            If TypeOf values(0) Is String Then parentDlg.upgrade_rdn(attrName, values(0))
            If Not shown OrElse values.Length > 1 OrElse LCase(attrName) = "objectclass" Then
                parentDlg.focusAtt = attrName
                parentDlg.timer_objectclass_Tick(Nothing, Nothing)
            End If
        End If
        parentDlg.att_SelectedIndexChanged(Nothing, Nothing)
    End Sub

#End Region

#Region "Security descriptor"

    ''' <summary>
    ''' Fills the permission and auditing lists from a security descriptor; False when the bytes
    ''' are none.
    ''' </summary>
    Private Function show_acl(ByVal value As Byte()) As Boolean
        Dim owner As String = ""
        Dim group As String = ""
        Dim perm() As Object = Nothing
        Dim audit() As Object = Nothing
        Dim permInherited As Boolean
        Dim auditInherited As Boolean

        If Not securitydescriptor_to_winform(parentLex, value, owner, ownerSID, group, groupSID, perm, permInherited, audit, auditInherited) Then Return False

        For Each ace As Object() In perm
            lst_perm.Items.Add(ace_item(ace))
        Next
        For Each ace As Object() In audit
            lst_audit.Items.Add(ace_item(ace))
        Next
        chk_perm_inherit.Checked = permInherited
        chk_audit_inherit.Checked = auditInherited
        lbl_owner.Text = "Owner: " & trustee_name(owner) & "     Group: " & trustee_name(group)
        ' What could not be read cannot be edited.
        lst_perm.Enabled = daclRead : chk_perm_inherit.Enabled = daclRead
        lst_audit.Enabled = saclRead : chk_audit_inherit.Enabled = saclRead
        If Not daclRead AndAlso saclRead Then tab_acl.SelectedTab = tab_audit
        btn_ok.Enabled = daclRead OrElse saclRead
        winform_to_checkdata(lst_perm.Items, chk_perm_inherit, lst_audit.Items, chk_audit_inherit, ownerSID, groupSID, permCheck, permInheritedCheck, auditCheck, auditInheritedCheck, ownerCheck)
        Size = New Size(760, 460)
        Return True
    End Function

    Private Function trustee_name(ByVal sid As String) As String
        Dim dn As String = ""
        If sid = "" Then Return ""
        If get_ad_dn_by_sid(parentLex, sid, dn) Then
            Return IIf(is_wellknown_sid(dn, parentLex.schIdx), format_wellknown_sid(dn), dn)
        End If
        Return sid
    End Function

    ''' <summary>
    ''' One list row from the 18 slots of ace_to_data, laid out as get_ad_inherited_aces lays out
    ''' its rows and as winform_to_securitydescriptor reads them back.
    ''' </summary>
    Private Function ace_item(ByVal ace As Object()) As ListViewItem
        Dim row As New ListViewItem(CStr(ace(0)))
        Dim i As Integer

        row.SubItems.Add(IIf(CBool(ace(1)), "x", ""))
        ' An error row shows its message where the trustee would be, so the write skips it.
        row.SubItems.Add(IIf(CStr(ace(0)) = "!!!", CStr(ace(3)), trustee_name(CStr(ace(2)))))
        row.SubItems.Add(CStr(ace(3)))
        For i = 4 To 10
            row.SubItems.Add(IIf(CBool(ace(i)), "x", ""))
        Next
        row.SubItems.Add(CStr(ace(11)))
        If CBool(ace(1)) Then row.ForeColor = G_noFilledColor
        row.Tag = IIf(CStr(ace(0)) = "!!!", 0, ace(12))
        row.SubItems(1).Tag = False
        row.SubItems(2).Tag = ace(13)
        row.SubItems(3).Tag = ace(14)
        row.SubItems(11).Tag = New Object() {ace(16), ace(17), ace(15)}
        Return row
    End Function

    Private Function ace_list() As ListView
        Return IIf(tab_acl.SelectedTab Is tab_audit, lst_audit, lst_perm)
    End Function

    Private Sub btn_ace_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ace_add.Click
        Dim lst As ListView = ace_list()
        If Not lst.Enabled Then Exit Sub
        Dim dlg As New dlg_editbox_ace(parentLex, Me, lst Is lst_perm, False, -1, True, "", "", 0, "", "", 0, 0)
        dlg.Show()
    End Sub

    Private Sub btn_ace_edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ace_edit.Click, lst_perm.DoubleClick, lst_audit.DoubleClick
        Dim lst As ListView = ace_list()
        Dim row As ListViewItem
        Dim trustee As String

        If lst.SelectedItems.Count <> 1 Then Exit Sub
        row = lst.SelectedItems(0)
        If row.Text = "!!!" OrElse IsNothing(row.SubItems(2).Tag) Then Beep() : Exit Sub
        ' A trustee shown as DN is handed on as DN, anything else as its SID.
        trustee = IIf(InStr(row.SubItems(2).Text, "=") > 0, row.SubItems(2).Text, CType(row.SubItems(2).Tag, SecurityIdentifier).Value)
        Dim dlg As New dlg_editbox_ace(parentLex, Me, lst Is lst_perm, row.SubItems(1).Text = "x" OrElse G_readonlyLEX, row.Index, False, row.Text, trustee, _
                                       CInt(row.Tag), guid_text(row.SubItems(3).Tag), guid_text(row.SubItems(11).Tag(2)), _
                                       CInt(row.SubItems(11).Tag(0)), CInt(row.SubItems(11).Tag(1)))
        dlg.Show()
    End Sub

    Private Function guid_text(ByVal g As Object) As String
        If IsNothing(g) OrElse CType(g, Guid) = Guid.Empty Then Return ""
        Return g.ToString
    End Function

    Private Sub btn_ace_remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ace_remove.Click
        Dim lst As ListView = ace_list()
        If Not lst.Enabled Then Exit Sub
        For Each row As ListViewItem In New ArrayList(lst.SelectedItems)
            ' Inherited entries belong to the parent; they go with the inheritance switch only.
            If row.SubItems(1).Text = "x" Then Beep() Else row.Remove()
        Next
    End Sub

    ''' <summary>
    ''' Takes an entry back from dlg_editbox_ace: replaces row itemIdx of the permission
    ''' (permACE True) or auditing list, or adds a row when createItem is set. typeString is
    ''' "Grant", "Deny", "Success", "Failure" or "Success+Failure"; inhFlags and propFlags are the
    ''' InheritanceFlags and PropagationFlags values; Guid.Empty means no object or inherited object
    ''' type.
    ''' </summary>
    Public Sub set_ace(ByVal permACE As Boolean, ByVal itemIdx As Integer, ByVal createItem As Boolean, _
                       ByVal typeString As String, ByVal trusteeSID As SecurityIdentifier, ByVal mask As Integer, _
                       ByVal scopeGUID As Guid, ByVal propGUID As Guid, ByVal inhFlags As Integer, ByVal propFlags As Integer)
        Dim lst As ListView = IIf(permACE, lst_perm, lst_audit)
        Dim flags As AceFlags = AceFlags.None
        Dim qualifier As AceQualifier
        Dim objectFlags As ObjectAceFlags = ObjectAceFlags.None
        Dim ace As GenericAce

        If (inhFlags And InheritanceFlags.ContainerInherit) <> 0 Then flags = flags Or AceFlags.ContainerInherit
        If (inhFlags And InheritanceFlags.ObjectInherit) <> 0 Then flags = flags Or AceFlags.ObjectInherit
        If (propFlags And PropagationFlags.NoPropagateInherit) <> 0 Then flags = flags Or AceFlags.NoPropagateInherit
        If (propFlags And PropagationFlags.InheritOnly) <> 0 Then flags = flags Or AceFlags.InheritOnly
        Select Case typeString
            Case "Grant" : qualifier = AceQualifier.AccessAllowed
            Case "Deny" : qualifier = AceQualifier.AccessDenied
            Case Else
                qualifier = AceQualifier.SystemAudit
                If typeString <> "Failure" Then flags = flags Or AceFlags.SuccessfulAccess
                If typeString <> "Success" Then flags = flags Or AceFlags.FailedAccess
        End Select
        If scopeGUID <> Guid.Empty Then objectFlags = objectFlags Or ObjectAceFlags.ObjectAceTypePresent
        If propGUID <> Guid.Empty Then objectFlags = objectFlags Or ObjectAceFlags.InheritedObjectAceTypePresent
        If objectFlags = ObjectAceFlags.None Then
            ace = New CommonAce(flags, qualifier, mask, trusteeSID, False, Nothing)
        Else
            ace = New ObjectAce(flags, qualifier, mask, trusteeSID, objectFlags, scopeGUID, propGUID, False, Nothing)
        End If

        If createItem OrElse itemIdx < 0 OrElse itemIdx >= lst.Items.Count Then
            lst.Items.Add(ace_item(ace_to_data(parentLex, ace)))
        Else
            lst.Items.RemoveAt(itemIdx)
            lst.Items.Insert(itemIdx, ace_item(ace_to_data(parentLex, ace)))
        End If
    End Sub

    Private Sub chk_inherit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_perm_inherit.CheckedChanged, chk_audit_inherit.CheckedChanged
        Dim lst As ListView = IIf(sender Is chk_perm_inherit, lst_perm, lst_audit)
        Dim rows() As ListViewItem = Nothing
        Dim errMsg As String = ""
        Dim i As Integer

        If othersAreChanging Then Exit Sub
        If sender.Checked Then
            ' Inheritance on again: the entries the parent hands down are shown.
            If get_ad_inherited_aces(parentLex, objDN, attrName, lst Is lst_perm, False, oldValue, Me, rows, errMsg) Then
                lst.Items.AddRange(rows)
            Else
                Dim dlg As New dlg_msgbox("LEX Error", "Could not read the inherited entries." & vbCrLf & vbCrLf & "Error message was:", errMsg, _
                                          MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 380, 190, 65)
                dlg.ShowDialog()
                othersAreChanging = True : sender.Checked = False : othersAreChanging = False
            End If
        Else
            ' Yes copies the inherited entries as explicit ones, No removes them.
            Dim dlg As New dlg_msgbox_acl(Me)
            Select Case dlg.ShowDialog()
                Case DialogResult.Yes
                    For Each row As ListViewItem In lst.Items
                        If row.SubItems(1).Text = "x" Then
                            row.SubItems(1).Text = ""
                            row.ForeColor = Color.Empty
                        End If
                    Next
                Case DialogResult.No
                    For i = lst.Items.Count - 1 To 0 Step -1
                        If lst.Items(i).SubItems(1).Text = "x" Then lst.Items.RemoveAt(i)
                    Next
                Case Else
                    othersAreChanging = True : sender.Checked = True : othersAreChanging = False
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Builds the descriptor from the lists and writes it with the SD-flags control for the parts
    ''' that could be read; an unchanged descriptor is not written.
    ''' </summary>
    Private Sub write_acl()
        Dim data() As Byte = Nothing
        Dim result As DialogResult
        Dim mask As SecurityMasks = SecurityMasks.None
        Dim controls As New List(Of DirectoryControl)
        Dim newPerm As Byte() = Nothing, newAudit As Byte() = Nothing, newOwner As String = ""
        Dim newPermInherited As Boolean, newAuditInherited As Boolean

        winform_to_checkdata(lst_perm.Items, chk_perm_inherit, lst_audit.Items, chk_audit_inherit, ownerSID, groupSID, newPerm, newPermInherited, newAudit, newAuditInherited, newOwner)
        ' Empty check data means it could not be built, which proves nothing.
        If newPerm.Length > 0 AndAlso newAudit.Length > 0 AndAlso hexray_is_equal(newPerm, permCheck) AndAlso hexray_is_equal(newAudit, auditCheck) AndAlso newOwner = ownerCheck AndAlso _
           newPermInherited = permInheritedCheck AndAlso newAuditInherited = auditInheritedCheck Then
            Me.Close()
            Exit Sub
        End If
        If Not winform_to_securitydescriptor(lst_perm.Items, chk_perm_inherit.Checked, lst_audit.Items, chk_audit_inherit.Checked, ownerSID, groupSID, data) Then
            value_error("Could not build the security descriptor from these entries.")
            Exit Sub
        End If
        If daclRead Then mask = mask Or SecurityMasks.Dacl
        If saclRead Then mask = mask Or SecurityMasks.Sacl
        If Not IsNothing(ldapConInfo.ldapControls) Then controls.AddRange(ldapConInfo.ldapControls)
        controls.Add(New SecurityDescriptorFlagControl(mask))
        Me.Cursor = Cursors.WaitCursor
        If write_attribute(ldapCon, objDN, attrName, controls.ToArray, parentLex.dirType, False, False, oldValue, data, Me, True, False, result) Then
            written = True
            reload_parents()
            Me.Close()
        End If
        Me.Cursor = Cursors.Default
    End Sub

#End Region

End Class
