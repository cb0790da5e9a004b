Option Compare Text

Imports System
Imports System.DirectoryServices
Imports System.Collections.Generic
Imports System.Windows.Forms

Public Class dlg_import

	' store the parent form reference for this form
	Private parentLex As lex
	Private blockClose As Boolean = False
	Public abortAction As Boolean = False
	Private ldif() As String
	Private lineMap As Hashtable = Nothing
	Private gotIt As Boolean = False

	Public Sub New(ByVal parentLexVar As lex)

		' Dieser Aufruf ist für Windows Form-Designer erforderlich.
		InitializeComponent()

		' set the current LEX reference
		parentLex = parentLexVar

		' set the Location and centralize this form on the screen
		Me.Location = New Point(parentLex.Location.X + (parentLex.Width / 2) - (Me.Width / 2), parentLex.Location.Y + (parentLex.Height / 2) - (Me.Height / 2))
		' Centres the bar vertically in the bottom row, for example floor((31 - 12) / 2) = 9 px of
		' bottom margin.
		pgb.Margin = New Padding(pgb.Margin.Left, pgb.Margin.Top, pgb.Margin.Right, Math.Floor(CType((pnl_main.RowStyles(3).Height - pgb.Height) / 2, Single)))

	End Sub

	Private Sub dlg_import_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		' update the forms UI
		My.Application.DoEvents()
		' The file picker opens at once; DoEvents lets the form paint before the modal dialog
		' appears.
		btn_select_Click(Nothing, Nothing)
	End Sub

	Private Sub dlg_import_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Blocks closing while a read or import runs, because DoEvents keeps handling user input
		' during it.
		If blockClose Then
			e.Cancel = True
		End If
	End Sub

	' the complete form key handling
	Private Sub dlg_import_construct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

		' check for all special key events
		Select Case e.KeyCode

			Case Keys.F1
				' start the online help
				online_help(Me, 113000000)

		End Select

	End Sub

	Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
		blockClose = False
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub btn_select_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_select.Click
		If dlg_input_open.ShowDialog() = Windows.Forms.DialogResult.OK Then
			Dim dn_key As String
			Dim dn_list As SortedList = Nothing
			Dim main_dn As String = Nothing
			dn_key = Nothing
			' Changing the text fires TextChanged, which clears gotIt and the combo items. This
			' must stay before the reading below.
			txt_filename.Text = dlg_input_open.FileName
			Try
				' try to read the import file content
				pseudo_disable()
				' The flag is reset before each run so an earlier abort does not stop this one.
				abortAction = False
				get_ldif_content(dlg_input_open.FileName, ldif, lineMap, True, txt_output, pgb, lbl_status, abortAction)
				pseudo_enable()
				If abortAction Then
					Dim dlg_abort As New dlg_msgbox("LEX LDIF Import", "Content reading of LDIF file was aborted.", "", _
					 MsgBoxStyle.Information, MsgBoxStyle.OkOnly, False, False, Me, 350, 120, 45)
					dlg_abort.ShowDialog()
					Exit Try
				End If
				' now get the first within the file found root DN and additional DN parts
				Try
					' This is set before parsing the DN parts, so a failure there still counts as
					' read and Import will not read the file again.
					gotIt = True
					get_dn_parts(ldif, dn_list, main_dn)
					cmb_replace.Text = ""
					txt_dn2.Text = ""
					cmb_replace.Items.Clear()
					cmb_replace.Items.Add(main_dn)
					For Each dn_key In dn_list.Keys
						cmb_replace.Items.Add(dn_key)
					Next
				Catch ex As Exception
					Dim dlg_msg = New dlg_msgbox("Import Warning", "Could not read DN info from import file " + """" & _
					 dlg_input_open.FileName & """", ex.Message, MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, False, True, Me, _
					 385, 180, 50)
					dlg_msg.ShowDialog()
				End Try

			Catch ex As Exception
				' create an error dialogue box based on the current error
				Dim dlg_msg = New dlg_msgbox("Import Error", "Could not read content from import file " + """" & _
				 dlg_input_open.FileName & """", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, _
				 385, 180, 50)
				dlg_msg.ShowDialog()
				pseudo_enable()
			End Try
		End If
	End Sub

	Private Sub btn_import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_import.Click
		' pre-read the ldif file only if not really done before or had been changed
		If Not gotIt Then
			Try
				pseudo_disable()
				abortAction = False
				get_ldif_content(txt_filename.Text, ldif, lineMap, True, txt_output, pgb, lbl_status, abortAction)
				If abortAction Then
					Dim dlg_abort As New dlg_msgbox("LEX LDIF Import", "Content reading of LDIF file was aborted.", "", _
					 MsgBoxStyle.Information, MsgBoxStyle.OkOnly, False, False, Me, 350, 120, 45)
					dlg_abort.ShowDialog()
					pseudo_enable()
					gotIt = False
					Exit Sub
				End If

			Catch ex As Exception
				' create an error dialogue box based on the current error
				Dim dlg_msg = New dlg_msgbox("Import Error", "Could not read content from import file " + """" & _
				 dlg_input_open.FileName & """", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, _
				 385, 180, 50)
				dlg_msg.ShowDialog()
				pseudo_enable()
				gotIt = False
				Exit Sub
			End Try
		End If

		Try
			pseudo_disable()
			abortAction = False
			import_ldif(parentLex, ldif, lineMap, My.Computer.FileSystem.GetParentPath(txt_filename.Text), cmb_replace.Text, _
			 txt_dn2.Text, Not chk_notlax.Checked, True, txt_output, pgb, lbl_status, abortAction)
			If abortAction Then
				Dim dlg_abort As New dlg_msgbox("LEX LDIF Import", "LDIF import was aborted.", "", _
				 MsgBoxStyle.Information, MsgBoxStyle.OkOnly, False, False, Me, 350, 120, 45)
				dlg_abort.ShowDialog()
			End If

			' The cache is refreshed even after an aborted import, since some entries may already
			' be written.
			If parentLex.isFullyCached Then
				parentLex.fill_cache(True, False)
			End If

		Catch ex As Exception
			' create an error dialogue box based on the current error
			Dim dlg_msg = New dlg_msgbox("Import Error", "Could not parse content from import file " + """" & _
			 dlg_input_open.FileName & """", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, _
			 385, 180, 50)
			dlg_msg.ShowDialog()
		End Try
		pseudo_enable()
		' The next Import reads the file again.
		gotIt = False

	End Sub

	Private Sub txt_filename_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_filename.TextChanged
		gotIt = False
		btn_import.Enabled = (Not (txt_filename.Text = ""))
		cmb_replace.Items.Clear()
	End Sub

	Private Sub pseudo_disable()
		btn_abort.Visible = True
		Me.Cursor = Cursors.WaitCursor
		txt_output.Cursor = Cursors.WaitCursor
		' Abort keeps the normal cursor because it is the only control meant to respond while
		' busy.
		btn_abort.Cursor = Cursors.Default
		grp_options.Enabled = False
		btn_import.Enabled = False
		btn_select.Enabled = False
		btn_close.Enabled = False
		blockClose = True
		My.Application.DoEvents()
	End Sub

	Private Sub pseudo_enable()
		btn_abort.Visible = False
		btn_close.Enabled = True
		btn_import.Enabled = (Not (txt_filename.Text = ""))
		btn_select.Enabled = True
		grp_options.Enabled = True
		txt_output.Cursor = Cursors.Default
		Me.Cursor = Cursors.Default
		blockClose = False
		My.Application.DoEvents()
	End Sub

	' get all existing DN parts available within the ldif file
	Private Sub get_dn_parts(ByRef ldif() As String, ByRef result As SortedList, ByRef mainDN As String)
		Dim i As Integer
		Dim tmp As String
		Dim tmpArr() As String
		Dim j As Integer

		' set the main result on an empty String, create a new SortedList and add all additional DN parts to it
		result = New SortedList()
		mainDN = ""
		Try
			While i < ldif.Length

				' check for the DN identifier within the current ldif line
				If ldif(i).Length > 1 Then
					If ldif(i).Substring(0, 2).ToLower = "dn" AndAlso (ldif(i).Length = 2 OrElse ldif(i).Chars(2) = ":"c) Then

						'check for base64 encoding within the DN line
						If ldif(i).Length > 3 Then
							If ldif(i).Substring(2, 2) = "::" Then
								tmp = base64_to_string(ldif(i).Substring(4).Trim)
							Else
								tmp = ldif(i).Substring(3).Trim
							End If
						Else
							tmp = ldif(i).Substring(3).Trim
						End If

						' now create the root DN and additional DN parts
						If mainDN.Length = 0 Then
							mainDN = tmp
						Else
							' now also find the root DN of the file
							While Replace(mainDN, "\,", "~~c~~").Contains(",") AndAlso (mainDN.IndexOf(",") + 1 < mainDN.Length) AndAlso Not tmp.Contains(mainDN)
								' Escaped commas are masked first so that "\," is not treated as a
								' component boundary.
								mainDN = Replace(mainDN, "\,", "~~c~~")
								mainDN = mainDN.Substring(mainDN.IndexOf(",") + 1)
								mainDN = Replace(mainDN, "~~c~~", "\,")
							End While
						End If

						' now search for all additional parents and add them to the list
						tmpArr = Split(Replace(tmp, "\,", "~~c~~"), ",")
						' Starts at 1 to skip the entry's own RDN. Each later component is added
						' on its own, such as "ou=y" and "dc=ex", not as a full suffix.
						For j = 1 To tmpArr.Length - 1
							tmp = Replace(tmpArr(j), "~~c~~", "\,")
							' The SortedList keeps each component once and keeps the combo list
							' sorted.
							If Not result.ContainsKey(tmp) Then
								result.Add(tmp, 0)
							End If
						Next
					End If
				End If
				i += 1
			End While
		Catch ex As Exception
			Throw
		End Try
	End Sub

	''' <summary>
	''' This only sets the flag; the running read or import stops only when it checks it.
	''' </summary>
	Private Sub btn_abort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_abort.Click
		abortAction = True
	End Sub

End Class
