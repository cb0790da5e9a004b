' Rebuilds the filter text in txt_filter whenever one of the dialog's special value editors
' changes: a days/hours/minutes/seconds interval, a length-prefixed value with a DN, and several
' '#'-separated tagged values, including an ACL whose rights come from checkbox bits. Every
' builder wraps its value as "(" & opStrStart & attrName & opStr & value & ")" & opStrEnd, marks
' txt_filter with C_defaultColorCorrectFilter and shows btn_op. The shared othersAreChanging flag
' is set around each programmatic control update so that the TextChanged, CheckedChanged and
' SelectedIndexChanged events it raises return at once instead of recursing or overwriting
' valData.
Option Compare Text

Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols


Partial Public Class dlg_filterfac_edit
    Inherits System.Windows.Forms.Form


#Region " Event Handlers"
    'event handlers for msds_interval

    Private Sub cmb_msdatetime_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_msdatetime.DropDownClosed
        ' Closing the dropdown without picking anything leaves the text empty, so the placeholder
        ' item is added back and shown while the flag keeps other handlers from reacting.
        If (cmb_msdatetime.Text <> "") Then Return

        othersAreChanging = True
        cmb_msdatetime.Items.Add("    Set to ...")
        cmb_msdatetime.Text = "    Set to ..."
        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Converts the four interval boxes into a negative tick count, e.g. 1 day 2 h 3 min 4 s gives
    ''' 26 h, which is 93784 s or 937840000000 ticks, written as "-937840000000".
    ''' </summary>
    Private Sub txt_msinterval_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_msinterval_secs.TextChanged, txt_msinterval_mins.TextChanged, txt_msinterval_hours.TextChanged, txt_msinterval_days.TextChanged

        ' Returns on the TextChanged events raised by this handler's own clamping or reset below.
        If (othersAreChanging = True) Then Return
        othersAreChanging = True

        Dim days As Integer
        Dim mins As Integer
        Dim secs As Integer

        Dim val As Integer
        If CType(sender, TextBox).Text = "" Then
            val = 0
        Else
            val = CInt(CType(sender, TextBox).Text)
        End If

        ' Hours are capped at 23, and minutes and seconds at 59, while days are not capped. The
        ' clamped text is what gets summed below, because the boxes are read again rather than
        ' using val.
        If sender.Equals(txt_msinterval_days) = False Then
            If sender.Equals(txt_msinterval_hours) = True Then
                If val > 23 Then CType(sender, TextBox).Text = "23"
            Else
                If val > 59 Then CType(sender, TextBox).Text = "59"
            End If
        End If

        days = 0
        mins = 0
        secs = 0

        ' days actually holds total hours (24 per day plus the hours box), because the
        ' three-argument TimeSpan constructor takes hours, minutes and seconds.
        If txt_msinterval_days.Text <> "" Then days = 24 * CInt(txt_msinterval_days.Text)
        If txt_msinterval_hours.Text <> "" Then days = days + CInt(txt_msinterval_hours.Text)
        If txt_msinterval_mins.Text <> "" Then mins = CInt(txt_msinterval_mins.Text)
        If txt_msinterval_secs.Text <> "" Then secs = CInt(txt_msinterval_secs.Text)

        Try
            ' TimeSpan throws when the total exceeds its range. The catch then sets every box to
            ' "0" but leaves txt_filter with its previous text, because the flag suppresses the
            ' re-run.
            Dim x As New TimeSpan(days, mins, secs)
            txt_filter.Text = "(" & opStrStart & attrName & opStr & "-" & CType(Fix(x.Ticks), String) & ")" & opStrEnd
            txt_filter.BackColor = C_defaultColorCorrectFilter
            btn_op.Visible = True
            ' The label is shown only for the "never" value set by btn_msinterval_never.
            lbl_MSIntervalInterval.Visible = False
        Catch
            txt_msinterval_days.Text = "0"
            txt_msinterval_hours.Text = "0"
            txt_msinterval_mins.Text = "0"
            txt_msinterval_secs.Text = "0"
        End Try

        othersAreChanging = False
    End Sub

    Private Sub btn_msinterval_never_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_msinterval_never.Click
        ' Long.MinValue serves as the "never" marker. It is already negative, so no "-" is
        ' prefixed, unlike the tick count in txt_msinterval_TextChanged.
        Dim never As Long = Long.MinValue
        othersAreChanging = True
        txt_msinterval_days.Text = "0"
        txt_msinterval_hours.Text = "0"
        txt_msinterval_mins.Text = "0"
        txt_msinterval_secs.Text = "0"
        txt_filter.Text = "(" & opStrStart & attrName & opStr & CType(never, String) & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True
        lbl_MSIntervalInterval.Visible = True
        othersAreChanging = False
    End Sub

    'event handler for val_msdnwith
    Private Sub txt_msdnwith_dn_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_msdnwith_dn.TextChanged, txt_msdnwith_with.TextChanged
        ' Builds "B:" when mode is 10, otherwise "S:", then the length, the value with every ':'
        ' escaped as '\:', and the DN. For example "ab:c" with "cn=x" gives "S:4:ab\:c:cn=x",
        ' because the length is taken before escaping.
        If othersAreChanging = True Then Return

        othersAreChanging = True
        If mode = 10 Then
            txt_filter.Text = "(" & opStrStart & attrName & opStr & IIf(mode = 10, "B:" & Len(txt_msdnwith_with.Text) & ":", "") & Replace(txt_msdnwith_with.Text, ":", "\:", 1, , CompareMethod.Text) & ":" & txt_msdnwith_dn.Text & ")" & opStrEnd
        Else
            txt_filter.Text = "(" & opStrStart & attrName & opStr & "S:" & Len(txt_msdnwith_with.Text) & ":" & Replace(txt_msdnwith_with.Text, ":", "\:", 1, , CompareMethod.Text) & ":" & txt_msdnwith_dn.Text & ")" & opStrEnd
        End If
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True
        othersAreChanging = False
    End Sub

    'event handlers for val_novbacklink
    Private Sub txt_editnovbacklink_obj_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_editnovbacklink_obj.TextChanged
        If othersAreChanging = True Then Return
        othersAreChanging = True
        ' The value is "remote#obj", using the remote box text as it currently stands.
        txt_filter.Text = "(" & opStrStart & attrName & opStr & txt_editnovbacklink_remote.Text & "#" & txt_editnovbacklink_obj.Text & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Normalises the remote box to an unsigned number before rebuilding "remote#obj".
    ''' </summary>
    Private Sub txt_editnovbacklink_remote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_editnovbacklink_remote.TextChanged
        If othersAreChanging = True Then Return
        othersAreChanging = True

        Dim u As UInteger
        Dim txt As String
        ' An empty box or a lone "-" gives an empty remote part, so a user can clear or start
        ' typing without the text being forced to a number.
        If (sender.Text = "" Or sender.Text = "-") Then
            txt = ""
        Else
            ' Any text that cannot convert to UInteger, whether non-numeric, negative or above
            ' 4294967295, becomes UInteger.MaxValue. The canonical form is written back, e.g.
            ' "007" becomes "7", and the resulting TextChanged is ignored because of the flag.
            On Error Resume Next
            Err.Clear()
            u = CType(sender.Text, UInteger)
            If Err.Number <> 0 Then u = UInteger.MaxValue
            On Error GoTo 0
            txt = CStr(u)
            sender.Text = txt
        End If

        txt_filter.Text = "(" & opStrStart & attrName & opStr & txt & "#" & txt_editnovbacklink_obj.Text & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        othersAreChanging = False
    End Sub

    'event handlers for val_novemail
    Private Sub txt_novemail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_novemail_adr.TextChanged, cmb_novemail_tag.TextChanged
        Dim tag As String = ""
        If othersAreChanging = True Then Return

        othersAreChanging = True

        ' Builds "tag#address". List entries 0 to 5 become the digits "1" to "6", and free text
        ' typed into the combo (no selected index) is used as is.
        Select Case cmb_novemail_tag.SelectedIndex
            Case 0, 1, 2, 3, 4, 5
                tag = CType(cmb_novemail_tag.SelectedIndex + 1, String)
            Case Else
                tag = cmb_novemail_tag.Text
        End Select

        txt_filter.Text = "(" & opStrStart & attrName & opStr & tag & "#" & txt_novemail_adr.Text & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        othersAreChanging = False
    End Sub

    'event handlers for val_novpath
    Private Sub txt_novpath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_novpath_str.TextChanged, txt_novpath_name.TextChanged, cmb_novpath_tag.TextChanged
        Dim tag As String = ""
        If othersAreChanging = True Then Return

        othersAreChanging = True

        ' Builds "name#tag#str". Unlike the e-mail tag, list entries 0 to 4 map to "0" to "4"
        ' without adding one.
        Select Case cmb_novpath_tag.SelectedIndex
            Case 0, 1, 2, 3, 4
                tag = CType(cmb_novpath_tag.SelectedIndex, String)
            Case Else
                tag = cmb_novpath_tag.Text
        End Select

        txt_filter.Text = "(" & opStrStart & attrName & opStr & txt_novpath_name.Text & "#" & tag & "#" & txt_novpath_str.Text & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        othersAreChanging = False
    End Sub

    'event handlers for val_novtypedname
    Private Sub txt_novtypedname_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_novtypedname_obj.TextChanged
        If othersAreChanging = True Then Return
        othersAreChanging = True

        ' The value is "obj#level#interval", with level and interval taken as they are shown.
        txt_filter.Text = "(" & opStrStart & attrName & opStr & txt_novtypedname_obj.Text & "#" & txt_novtypedname_level.Text & "#" & txt_novtypedname_interval.Text & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Level and interval get the same UInteger normalisation as the remote box: empty or "-" gives
    ''' an empty part, and invalid or oversized input gives 4294967295. Only the box that raised the
    ''' event is rewritten before "obj#level#interval" is rebuilt.
    ''' </summary>
    Private Sub txt_novtypedname_int_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_novtypedname_interval.TextChanged, txt_novtypedname_level.TextChanged
        If othersAreChanging = True Then Return
        othersAreChanging = True

        Dim u As UInteger
        Dim txt As String
        If (sender.Text = "" Or sender.Text = "-") Then
            txt = ""
        Else
            On Error Resume Next
            Err.Clear()
            u = CType(sender.Text, UInteger)
            If Err.Number <> 0 Then u = UInteger.MaxValue
            On Error GoTo 0
            txt = CStr(u)
            sender.Text = txt
        End If

        If sender.Equals(txt_novtypedname_level) Then
            txt_filter.Text = "(" & opStrStart & attrName & opStr & txt_novtypedname_obj.Text & "#" & txt & "#" & txt_novtypedname_interval.Text & ")" & opStrEnd
        Else
            txt_filter.Text = "(" & opStrStart & attrName & opStr & txt_novtypedname_obj.Text & "#" & txt_novtypedname_level.Text & "#" & txt & ")" & opStrEnd
        End If

        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        othersAreChanging = False
    End Sub

    'event handlers for val_acl
    Private Sub txt_nov_acl_trustee_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_nov_acl_trustee.TextChanged
        If othersAreChanging = True Then Return
        othersAreChanging = True

        ' The ACL value is "rights#scope#trustee#attribute", where rights is the valData bit sum
        ' and scope is "subtree" or "entry" depending on chk_nov_acl_scope.
        txt_filter.Text = "(" & opStrStart & attrName & opStr & CType(valData, String) & "#" & IIf(chk_nov_acl_scope.Checked, "subtree", "entry") & "#" & txt_nov_acl_trustee.Text & "#" & txt_nov_acl_attr.Text & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Removes the placeholder while the list is open so it cannot be selected as a trustee.
    ''' </summary>
    Private Sub cmb_nov_acl_wk_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_nov_acl_wk.DropDown
        othersAreChanging = True
        cmb_nov_acl_wk.Items.Remove("Choose wellknown entry or browse")
        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Setting the trustee text happens before the flag is raised, so
    ''' txt_nov_acl_trustee_TextChanged runs and rebuilds the filter. After that the placeholder is
    ''' restored without re-entering this handler.
    ''' </summary>
    Private Sub cmb_nov_acl_wk_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_nov_acl_wk.SelectedIndexChanged
        If (othersAreChanging = True) Then Return
        txt_nov_acl_trustee.Text = CType(cmb_nov_acl_wk.SelectedItem, String)
        txt_nov_acl_trustee.Focus()
        othersAreChanging = True
        cmb_nov_acl_wk.Items.Add("Choose wellknown entry or browse")
        cmb_nov_acl_wk.Text = "Choose wellknown entry or browse"
        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Restores the placeholder when the dropdown closes with empty text, matching
    ''' cmb_msdatetime_DropDownClosed.
    ''' </summary>
    Private Sub cmb_nov_acl_wk_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_nov_acl_wk.DropDownClosed
        If (cmb_nov_acl_wk.Text <> "") Then Return

        othersAreChanging = True
        cmb_nov_acl_wk.Items.Add("Choose wellknown entry or browse")
        cmb_nov_acl_wk.Text = "Choose wellknown entry or browse"
        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Offers the two pseudo-attributes first, followed by the keys of
    ''' G_schema(parentLex.schIdx)(6) when a schema is loaded. The chosen entry is copied into
    ''' txt_nov_acl_attr, which raises its TextChanged and switches the rights panel.
    ''' </summary>
    Private Sub btn_nov_acl_select_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_nov_acl_select.Click
        Dim attrs() As Object
        Dim r As dlg_select_list
        Dim idx As Integer = 2
        Dim k As String

        If (parentLex.gotSchema = True) Then
            ReDim attrs(G_schema(parentLex.schIdx)(6).Count + 2)
            attrs(0) = "[Entry Rights]"
            attrs(1) = "[All Attributes Rights]"
            For Each k In G_schema(parentLex.schIdx)(6).Keys
                attrs(idx) = k
                idx = idx + 1
            Next k
        Else
            ReDim attrs(1)
            attrs(0) = "[Entry Rights]"
            attrs(1) = "[All Attributes Rights]"
        End If
        ' Places the selection dialog at the button's position offset by the form's location.
        r = New dlg_select_list(attrs, Location.X + btn_nov_acl_select.Location.X, Location.Y + btn_nov_acl_select.Location.Y, 1, 2, 0, 1, True)
        r.lbl_header.Text = "Choose one of the following Attributes:"
        r.Text = "ACL Attributes"
        If r.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_nov_acl_attr.Text = r.lst.SelectedItems(0).Text
        End If
        ' ShowDialog does not dispose the form, so it is disposed here whatever the result.
        r.Dispose()
    End Sub

    Private Sub txt_nov_acl_attr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_nov_acl_attr.TextChanged
        If othersAreChanging = True Then Return
        othersAreChanging = True

        ' "[Entry Rights]" puts the entry-rights panel (bits 1, 2, 4, 8, 16, 64) into column 1,
        ' row 3 of editNovObjectACL. Any other attribute uses the attribute-rights panel (bits 1,
        ' 2, 4, 8, 32, 64). The same valData is reread under the new meaning, e.g. 9 ticks b and r
        ' in the entry panel but c and a in the attribute panel.
        If txt_nov_acl_attr.Text = "[Entry Rights]" Then
            If editNovObjectACL.Controls.Contains(pnl_pa) Then editNovObjectACL.Controls.Remove(pnl_pa)
            pnl_pa.Visible = False
            pnl_po.Visible = True

            editNovObjectACL.Controls.Add(pnl_po, 1, 3)
            ' The checkboxes are set while the flag is raised, so chk_nov_acl_CheckedChanged does
            ' not recompute valData from a half-updated panel.
            chk_po_b.Checked = Not ((valData And 1) = 0)
            chk_po_c.Checked = Not ((valData And 2) = 0)
            chk_po_d.Checked = Not ((valData And 4) = 0)
            chk_po_r.Checked = Not ((valData And 8) = 0)
            chk_po_s.Checked = Not ((valData And 16) = 0)
            chk_po_i.Checked = Not ((valData And 64) = 0)
        Else
            If editNovObjectACL.Controls.Contains(pnl_po) Then editNovObjectACL.Controls.Remove(pnl_po)
            pnl_po.Visible = False
            pnl_pa.Visible = True

            editNovObjectACL.Controls.Add(pnl_pa, 1, 3)
            chk_pa_c.Checked = Not ((valData And 1) = 0)
            chk_pa_r.Checked = Not ((valData And 2) = 0)
            chk_pa_w.Checked = Not ((valData And 4) = 0)
            chk_pa_a.Checked = Not ((valData And 8) = 0)
            chk_pa_s.Checked = Not ((valData And 32) = 0)
            chk_pa_i.Checked = Not ((valData And 64) = 0)
        End If


        txt_filter.Text = "(" & opStrStart & attrName & opStr & CType(valData, String) & "#" & IIf(chk_nov_acl_scope.Checked, "subtree", "entry") & "#" & txt_nov_acl_trustee.Text & "#" & txt_nov_acl_attr.Text & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        othersAreChanging = False
    End Sub

    Private Sub chk_nov_acl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_pa_r.CheckedChanged, chk_pa_c.CheckedChanged, chk_pa_s.CheckedChanged, chk_pa_a.CheckedChanged, chk_pa_w.CheckedChanged, chk_pa_i.CheckedChanged, chk_po_i.CheckedChanged, chk_po_c.CheckedChanged, chk_po_s.CheckedChanged, chk_po_b.CheckedChanged, chk_po_d.CheckedChanged, chk_po_r.CheckedChanged
        If othersAreChanging = True Then Return
        othersAreChanging = True
        ' valData is rebuilt only from the visible panel's checkboxes. For example, entry rights
        ' b, r and i give 1+8+64=73 and the filter value "73#entry#trustee#[Entry Rights]".
        valData = 0
        If txt_nov_acl_attr.Text = "[Entry Rights]" Then
            valData += IIf(chk_po_b.Checked = True, 1, 0)
            valData += IIf(chk_po_c.Checked = True, 2, 0)
            valData += IIf(chk_po_d.Checked = True, 4, 0)
            valData += IIf(chk_po_r.Checked = True, 8, 0)
            valData += IIf(chk_po_s.Checked = True, 16, 0)
            valData += IIf(chk_po_i.Checked = True, 64, 0)
        Else
            valData += IIf(chk_pa_c.Checked = True, 1, 0)
            valData += IIf(chk_pa_r.Checked = True, 2, 0)
            valData += IIf(chk_pa_w.Checked = True, 4, 0)
            valData += IIf(chk_pa_a.Checked = True, 8, 0)
            valData += IIf(chk_pa_s.Checked = True, 32, 0)
            valData += IIf(chk_pa_i.Checked = True, 64, 0)
        End If

        txt_filter.Text = "(" & opStrStart & attrName & opStr & CType(valData, String) & "#" & IIf(chk_nov_acl_scope.Checked, "subtree", "entry") & "#" & txt_nov_acl_trustee.Text & "#" & txt_nov_acl_attr.Text & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True
        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Scope changes have no guard and always rebuild the value with the current valData, trustee
    ''' and attribute.
    ''' </summary>
    Private Sub chk_nov_acl_scope_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_nov_acl_scope.CheckedChanged
        othersAreChanging = True
        txt_filter.Text = "(" & opStrStart & attrName & opStr & CType(valData, String) & "#" & IIf(chk_nov_acl_scope.Checked, "subtree", "entry") & "#" & txt_nov_acl_trustee.Text & "#" & txt_nov_acl_attr.Text & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True
        othersAreChanging = False
    End Sub
#End Region

End Class
