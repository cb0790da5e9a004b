Option Compare Text

Imports System.DirectoryServices.Protocols
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Sets the password of one directory object through the parent window's LDAP connection. Against
''' Active Directory it writes unicodePwd from the typed password and hides the hash panel. Against
''' other directories it writes userPassword from txt_pw, which the handlers keep filled with either
''' the plain password or a prefixed hash, chosen by radio buttons and a case checkbox. The handlers
''' rewrite each other's controls, so the shared othersAreChanging flag is raised around every
''' change made in code; this stops the events those changes raise from recomputing the value again.
''' OK checks that both entries match, warns about AD connections without SSL, writes the value,
''' refreshes the parent's attribute view if it shows the same object, and closes.
''' </summary>
Public Class dlg_pass_set
    ''' <summary>
    ''' Main window that owns the connection (ldapCon, ldapConInfo) and the attribute view that may
    ''' need refreshing after the write.
    ''' </summary>
    Dim parentLex As lex
    Dim objDN As String
    ''' <summary>
    ''' True when the directory type is AD; it decides which attribute is written and whether any
    ''' hash is computed.
    ''' </summary>
    Dim adMode As Boolean

    Sub New(ByVal parentLexVar As lex, ByVal objDNVar As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Load parameters to module variables
        parentLex = parentLexVar
        objDN = objDNVar

        ' This is computed once, before the form is shown, and never changes afterwards, so all
        ' later branches can rely on it.
        adMode = (parentLexVar.dirType = LDAP_TYPE.AD)

        If adMode = True Then
            Me.pnl_hashes.Visible = False
            ' The form shrinks by the height of the hidden panel, less 10 pixels of margin, so no
            ' empty gap is left where the hash options were.
            Me.Size = New System.Drawing.Size(Me.Width, Me.Height - pnl_hashes.Height + 10)
        End If

    End Sub

    Private Sub dlg_pass_set_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set text of groupbox/label
        lbl_header.Text = "Enter new password for " & get_rdn_pure(objDN) & " :"

        ' Centers the dialog over the parent window. For example, a parent at X=100 with width 800
        ' and a dialog 400 wide gives 100 + 400 - 200 = 300; the vertical position is found the
        ' same way.
        Me.Location = New Point(parentLex.Location.X + (parentLex.Width / 2) - (Me.Width / 2), parentLex.Location.Y + (parentLex.Height / 2) - (Me.Height / 2))

    End Sub

    Private Sub dlg_pass_set_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
        End Select
    End Sub

    Private Sub dlg_pass_set_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Set focus to 1st textbox and select all by default
        Me.Focus() : My.Application.DoEvents()
        ' DoEvents after each step lets the focus change be processed before the next call.
        Me.txt_pw_new.Focus() : My.Application.DoEvents()
        ' Select(0, 0) puts the caret at the start with nothing selected.
        Me.txt_pw_new.Select(0, 0) : My.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The password is written only if both entries match and, for AD without SSL, the user agrees
    ''' to go on.
    ''' </summary>
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Dim response As DialogResult = DialogResult.None
        Dim binVal() As Byte

        ' Check first if passwords match
        If Not String.Equals(txt_pw_new.Text, txt_pw_confirm.Text) Then
            ' On a mismatch the dialog stays open, so the user can correct the entries and press
            ' OK again.
            Dim msgBox As New dlg_msgbox("Error", "The passwords you entered do NOT match.", "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, Me, 300, 110, 0)
            Me.Visible = True
            msgBox.ShowDialog()
        Else
            ' This warning applies only to AD connections without SSL; the text differs for Basic
            ' authentication and for other authentication types.
            If (adMode AndAlso parentLex.ldapConInfo.ldapSSL = False) Then
                Dim msgBox As dlg_msgbox
                If (parentLex.ldapConInfo.ldapAuthType = AuthType.Basic) Then
                    msgBox = New dlg_msgbox("Warning", "Although your request will not be sent unencrypted over the network, the server probably won't allow to set the password because you don't use an SSL connection." & vbCrLf & vbCrLf & "Do you want to proceed?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, False, False, Me, 365, 140, 0)
                Else
                    msgBox = New dlg_msgbox("Warning", "You are about to send unencrypted password data over the network, and the server probably won't allow to set the password because you don't use an SSL connection." & vbCrLf & vbCrLf & "Do you want to proceed?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, False, False, Me, 365, 140, 0)
                End If

                ' Any answer other than Yes cancels the whole dialog, not just this attempt, and
                ' nothing is written.
                If msgBox.ShowDialog() <> DialogResult.Yes Then
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Me.Close()
                    Exit Sub
                End If
            End If

            ' The dialog is hidden before the write and is closed with OK as soon as the write
            ' call returns.
            Me.Visible = False

            If (adMode = True) Then
                ' AD expects unicodePwd as the password wrapped in double quotes, encoded as
                ' UTF-16 little-endian; for example abc becomes the five characters "abc", which
                ' is 10 bytes.
                Dim passString As String = String.Format("""{0}""", Me.txt_pw_new.Text)
                binVal = Encoding.Unicode.GetBytes(passString)

                write_attribute_pure_replace(parentLex.ldapCon, objDN, "unicodePwd", parentLex.ldapConInfo.ldapControls, binVal, parentLex, True, False, response)
            Else
                ' Outside AD the value written is txt_pw, the plain text or prefixed hash built by
                ' the handlers below, not the typed password itself.
                binVal = ascii_to_octet(txt_pw.Text)
                write_attribute_pure_replace(parentLex.ldapCon, objDN, "userPassword", parentLex.ldapConInfo.ldapControls, binVal, parentLex, True, False, response)
            End If

            ' Kick attributes if the password was set for the current user
            If parentLex.attObj = objDN Then
                parentLex.kick_att(Nothing, parentLex.att, parentLex.attObj, parentLex.attObjClass, True)
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Cancel writes nothing.
    ''' </summary>
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlg_editbox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            ' F1 opens online help for this dialog with a fixed help identifier.
            Case Keys.F1 : online_help(Me, 103020600)
        End Select
    End Sub

    ''' <summary>
    ''' Printable characters are swallowed, while control characters such as Backspace and the
    ''' Ctrl+C and Ctrl+V keystrokes still get through; so txt_pw can be edited only by deleting or
    ''' pasting, not by typing.
    ''' </summary>
    Private Sub txt_pw_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_pw.KeyPress
        ' Avoid that the textbox gets typable
        If Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ' When someone makes manual changes into the password field, all radiobuttons are deselected, changes are written
    ' to the "new password" and the "confirm password" textboxes, and the hash type is detected.
    Dim othersAreChanging As Boolean = False
    ''' <summary>
    ''' Runs when txt_pw is changed by the user (for example by a paste), not by code. It selects
    ''' the radio button that matches the pasted prefix, normalizes the case of that prefix, and
    ''' clears both password boxes, because they no longer match the value shown.
    ''' </summary>
    Private Sub txt_pw_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_pw.TextChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        ' The caret position is saved because handle_pw_rdbs may set Text again, which resets the
        ' selection.
        Dim tmpStart, tmpLength As Object
        tmpStart = txt_pw.SelectionStart
        tmpLength = txt_pw.SelectionLength

        othersAreChanging = True

        ' The flag is raised before this call, so the CheckedChanged handlers of the radio buttons
        ' it checks exit at once and do not overwrite the pasted hash with a new one.
        handle_pw_rdbs(True)

        txt_pw.Select(tmpStart, tmpLength)

        txt_pw_new.Text = ""
        txt_pw_confirm.Text = ""

        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Switches the case of the value already shown, without hashing again, and stores the choice
    ''' in G_hashUppercase as the default.
    ''' </summary>
    Private Sub chk_pw_uppercase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_pw_uppercase.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        Dim tmpStart, tmpLength As Object
        tmpStart = txt_pw.SelectionStart
        tmpLength = txt_pw.SelectionLength
        Dim hashAlgo As String

        Dim rx As Regex
        Dim hashMatch As Match

        ' The regex is not anchored, and the algo group accepts only all-lowercase or
        ' all-uppercase names. In the alternation, sha is tried before sha256, so for {sha256} the
        ' match backtracks to the longer name once the closing brace fails to follow sha.
        rx = New Regex("{(?<algo>crypt|CRYPT|md5|MD5|smd5|SMD5|sha|SHA|sha256|SHA256|sha384|SHA384|sha512|SHA512|ssha|SSHA|ssha256|SSHA256|ssha384|SSHA384|ssha512|SSHA512)}(?<hash>.*)", RegexOptions.Compiled)
        hashMatch = rx.Match(txt_pw.Text)

        othersAreChanging = True

        ' Check if we want to convert a current hash
        If hashMatch.Success = True Then
            hashAlgo = hashMatch.Groups("algo").Value

            ' Convert  if neccessary
            hashAlgo = IIf(chk_pw_uppercase.Checked, hashAlgo.ToUpper, hashAlgo.ToLower)

            ' Example: with the box checked, {ssha}XYZ becomes {SSHA}XYZ; only the scheme name
            ' changes, and the hash part after the brace stays as it was.
            txt_pw.Text = "{" & hashAlgo & "}" & hashMatch.Groups("hash").Value
            txt_pw.Select(tmpStart, tmpLength)
        ElseIf rdb_pw_samba_lm.Checked OrElse rdb_pw_samba_nt.Checked Then
            ' Convert password to/from uppercase or lowercase if we have a Samba password
            txt_pw.Text = IIf(chk_pw_uppercase.Checked, txt_pw.Text.ToUpper, txt_pw.Text.ToLower)
            txt_pw.Select(tmpStart, tmpLength)
        End If

        othersAreChanging = False

        ' save default setting for hashUppercase
        G_hashUppercase = chk_pw_uppercase.Checked

    End Sub

    ''' <summary>
    ''' Rebuilds txt_pw from the typed password whenever either entry box changes. Hashing happens
    ''' only while both entries match.
    ''' </summary>
    Private Sub txt_pw_both_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_pw_new.TextChanged, txt_pw_confirm.TextChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        othersAreChanging = True

        ' Enable or disable radiobuttons
        Dim changePossible As Object = String.Equals(txt_pw_new.Text, txt_pw_confirm.Text)
        rdb_pw_crypt.Enabled = changePossible
        rdb_pw_md5.Enabled = changePossible
        rdb_pw_smd5.Enabled = changePossible
        rdb_pw_sha.Enabled = changePossible
        rdb_pw_ssha.Enabled = changePossible
        rdb_pw_sha256.Enabled = changePossible
        rdb_pw_ssha256.Enabled = changePossible
        rdb_pw_sha384.Enabled = changePossible
        rdb_pw_ssha384.Enabled = changePossible
        rdb_pw_sha512.Enabled = changePossible
        rdb_pw_ssha512.Enabled = changePossible
        rdb_pw_samba_lm.Enabled = changePossible
        rdb_pw_samba_nt.Enabled = changePossible

        If Not changePossible Then
            ' Show a tooltip if no hash was generated
            tt_edit.Show("The passwords you entered did not match." & Chr(10) & "Re-Enter the same password to confirm.", txt_pw_confirm, 2000)
            txt_pw.Text = ""
        Else
            tt_edit.Hide(txt_pw_confirm)

            ' In AD mode the hash panel is hidden and OK encodes the typed password directly, so
            ' txt_pw is not filled.
            If adMode = False Then
                ' Create a hash from a plain value
                If rdb_pw_plain.Checked Then
                    txt_pw.Text = txt_pw_new.Text
                ElseIf rdb_pw_crypt.Checked Then
                    ' Each scheme adds its prefix in the case the checkbox asks for; the hash text
                    ' comes from the matching helper, applied to the new password.
                    txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{CRYPT}", "{crypt}") & hash_crypt(txt_pw_new.Text)
                ElseIf rdb_pw_md5.Checked Then
                    txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{MD5}", "{md5}") & hash_md5(txt_pw_new.Text)
                ElseIf rdb_pw_smd5.Checked Then
                    txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SMD5}", "{smd5}") & hash_smd5(txt_pw_new.Text)
                ElseIf rdb_pw_sha.Checked Then
                    txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SHA}", "{sha}") & hash_sha(txt_pw_new.Text)
                ElseIf rdb_pw_sha256.Checked Then
                    txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SHA256}", "{sha256}") & hash_sha256(txt_pw_new.Text)
                ElseIf rdb_pw_sha384.Checked Then
                    txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SHA384}", "{sha384}") & hash_sha384(txt_pw_new.Text)
                ElseIf rdb_pw_sha512.Checked Then
                    txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SHA512}", "{sha512}") & hash_sha512(txt_pw_new.Text)
                ElseIf rdb_pw_ssha.Checked Then
                    txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SSHA}", "{ssha}") & hash_ssha(txt_pw_new.Text)
                ElseIf rdb_pw_ssha256.Checked Then
                    txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SSHA256}", "{ssha256}") & hash_ssha256(txt_pw_new.Text)
                ElseIf rdb_pw_ssha384.Checked Then
                    txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SSHA384}", "{ssha384}") & hash_ssha384(txt_pw_new.Text)
                ElseIf rdb_pw_ssha512.Checked Then
                    txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SSHA512}", "{ssha512}") & hash_ssha512(txt_pw_new.Text)
                ElseIf rdb_pw_samba_lm.Checked Then
                    ' LM and NT hashes get no prefix; instead the whole hash string takes the case
                    ' the checkbox asks for.
                    txt_pw.Text = IIf(chk_pw_uppercase.Checked, hash_lm(txt_pw_new.Text).ToUpper, hash_lm(txt_pw_new.Text).ToLower)
                ElseIf rdb_pw_samba_nt.Checked Then
                    txt_pw.Text = IIf(chk_pw_uppercase.Checked, hash_ntlm(txt_pw_new.Text).ToUpper, hash_ntlm(txt_pw_new.Text).ToLower)
                End If
            End If
        End If

        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Entering the confirm box selects all of its text, so it can be copied without being changed.
    ''' </summary>
    Private Sub txt_pw_confirm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_pw_confirm.Enter
        ' Allow to copy password value without changing it
        Me.txt_pw_confirm.SelectAll()
    End Sub

    ''' <summary>
    ''' Matches txt_pw against each known prefix, ignoring case, and checks the matching radio
    ''' button. When handleCase is True it swaps the prefix for the one in the checkbox's case; the
    ''' Substring length equals the prefix length, so {md5}abc keeps abc.
    ''' </summary>
    Private Sub handle_pw_rdbs(ByVal handleCase As Boolean)
        If txt_pw.Text.ToLower.StartsWith("{crypt}") = True Then
            rdb_pw_crypt.Checked = True
            If handleCase = True Then txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{CRYPT}", "{crypt}") & txt_pw.Text.Substring(7)
        ElseIf txt_pw.Text.ToLower.StartsWith("{md5}") = True Then
            rdb_pw_md5.Checked = True
            If handleCase = True Then txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{MD5}", "{md5}") & txt_pw.Text.Substring(5)
        ElseIf txt_pw.Text.ToLower.StartsWith("{smd5}") = True Then
            rdb_pw_smd5.Checked = True
            If handleCase = True Then txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SMD5}", "{smd5}") & txt_pw.Text.Substring(6)
        ElseIf txt_pw.Text.ToLower.StartsWith("{sha}") = True Then
            rdb_pw_sha.Checked = True
            If handleCase = True Then txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SHA}", "{sha}") & txt_pw.Text.Substring(5)
        ElseIf txt_pw.Text.ToLower.StartsWith("{sha256}") = True Then
            rdb_pw_sha256.Checked = True
            If handleCase = True Then txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SHA256}", "{sha256}") & txt_pw.Text.Substring(8)
        ElseIf txt_pw.Text.ToLower.StartsWith("{sha384}") = True Then
            rdb_pw_sha384.Checked = True
            If handleCase = True Then txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SHA384}", "{sha384}") & txt_pw.Text.Substring(8)
        ElseIf txt_pw.Text.ToLower.StartsWith("{sha512}") = True Then
            rdb_pw_sha512.Checked = True
            If handleCase = True Then txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SHA512}", "{sha512}") & txt_pw.Text.Substring(8)
        ElseIf txt_pw.Text.ToLower.StartsWith("{ssha}") = True Then
            rdb_pw_ssha.Checked = True
            If handleCase = True Then txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SSHA}", "{ssha}") & txt_pw.Text.Substring(6)
        ElseIf txt_pw.Text.ToLower.StartsWith("{ssha256}") = True Then
            rdb_pw_ssha256.Checked = True
            If handleCase = True Then txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SSHA256}", "{ssha256}") & txt_pw.Text.Substring(9)
        ElseIf txt_pw.Text.ToLower.StartsWith("{ssha384}") = True Then
            rdb_pw_ssha384.Checked = True
            If handleCase = True Then txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SSHA384}", "{ssha384}") & txt_pw.Text.Substring(9)
        ElseIf txt_pw.Text.ToLower.StartsWith("{ssha512}") = True Then
            rdb_pw_ssha512.Checked = True
            If handleCase = True Then txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SSHA512}", "{ssha512}") & txt_pw.Text.Substring(9)
        ElseIf rdb_pw_samba_lm.Checked = False AndAlso rdb_pw_samba_nt.Checked = False Then
            rdb_pw_plain.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both on check and on uncheck; each radio handler acts only on the
    ''' checked side, so switching schemes computes a value only once.
    ''' </summary>
    Private Sub rdb_pw_plain_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_plain.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_plain.Checked = True Then
            othersAreChanging = True

            ' The plain choice copies the new password as it is, even if the confirm box does not
            ' yet match.
            txt_pw.Text = txt_pw_new.Text

            othersAreChanging = False
        End If
    End Sub

    ''' <summary>
    ''' Each handler for a prefixed scheme hashes the current new password and adds its prefix in
    ''' the case of the checkbox, as the matching branch in txt_pw_both_TextChanged does.
    ''' </summary>
    Private Sub rdb_pw_crypt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_crypt.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_crypt.Checked = True Then
            othersAreChanging = True

            txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{CRYPT}", "{crypt}") & hash_crypt(txt_pw_new.Text)

            othersAreChanging = False
        End If
    End Sub

    Private Sub rdb_pw_md5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_md5.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_md5.Checked = True Then
            othersAreChanging = True

            txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{MD5}", "{md5}") & hash_md5(txt_pw_new.Text)

            othersAreChanging = False
        End If
    End Sub

    Private Sub rdb_pw_smd5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_smd5.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_smd5.Checked = True Then
            othersAreChanging = True

            txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SMD5}", "{smd5}") & hash_smd5(txt_pw_new.Text)

            othersAreChanging = False
        End If
    End Sub

    Private Sub rdb_pw_sha_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_sha.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_sha.Checked = True Then
            othersAreChanging = True

            txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SHA}", "{sha}") & hash_sha(txt_pw_new.Text)

            othersAreChanging = False
        End If
    End Sub

    Private Sub rdb_pw_sha256_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_sha256.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_sha256.Checked = True Then
            othersAreChanging = True

            txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SHA256}", "{sha256}") & hash_sha256(txt_pw_new.Text)

            othersAreChanging = False
        End If
    End Sub

    Private Sub rdb_pw_sha384_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_sha384.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_sha384.Checked = True Then
            othersAreChanging = True

            txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SHA384}", "{sha384}") & hash_sha384(txt_pw_new.Text)

            othersAreChanging = False
        End If
    End Sub

    Private Sub rdb_pw_sha512_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_sha512.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_sha512.Checked = True Then
            othersAreChanging = True

            txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SHA512}", "{sha512}") & hash_sha512(txt_pw_new.Text)

            othersAreChanging = False
        End If
    End Sub

    Private Sub rdb_pw_ssha_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_ssha.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_ssha.Checked = True Then
            othersAreChanging = True

            txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SSHA}", "{ssha}") & hash_ssha(txt_pw_new.Text)

            othersAreChanging = False
        End If
    End Sub

    Private Sub rdb_pw_ssha256_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_ssha256.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_ssha256.Checked = True Then
            othersAreChanging = True

            txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SSHA256}", "{ssha256}") & hash_ssha256(txt_pw_new.Text)

            othersAreChanging = False
        End If
    End Sub

    Private Sub rdb_pw_ssha384_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_ssha384.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_ssha384.Checked = True Then
            othersAreChanging = True

            txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SSHA384}", "{ssha384}") & hash_ssha384(txt_pw_new.Text)

            othersAreChanging = False
        End If
    End Sub

    Private Sub rdb_pw_ssha512_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_ssha512.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_ssha512.Checked = True Then
            othersAreChanging = True

            txt_pw.Text = IIf(chk_pw_uppercase.Checked, "{SSHA512}", "{ssha512}") & hash_ssha512(txt_pw_new.Text)

            othersAreChanging = False
        End If
    End Sub

    ''' <summary>
    ''' The LM and NT handlers give a bare hash string, with the case of the whole string set by the
    ''' checkbox.
    ''' </summary>
    Private Sub rdb_pw_samba_lm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_samba_lm.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_samba_lm.Checked = True Then
            othersAreChanging = True

            txt_pw.Text = IIf(chk_pw_uppercase.Checked, hash_lm(txt_pw_new.Text).ToUpper, hash_lm(txt_pw_new.Text).ToLower)

            othersAreChanging = False
        End If
    End Sub

    Private Sub rdb_pw_samba_nt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_pw_samba_nt.CheckedChanged
        ' Skip this if we are changing it in the code anyway
        If othersAreChanging = True Then Exit Sub

        If rdb_pw_samba_nt.Checked = True Then
            othersAreChanging = True

            txt_pw.Text = IIf(chk_pw_uppercase.Checked, hash_ntlm(txt_pw_new.Text).ToUpper, hash_ntlm(txt_pw_new.Text).ToLower)

            othersAreChanging = False
        End If
    End Sub

End Class
