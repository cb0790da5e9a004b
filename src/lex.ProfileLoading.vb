' Loads a named LDAP connection profile from the store folder into the form's connection state and
' reports success as a Boolean. The first line of the file is a header, which selects one of four
' layouts. Each layout must have an exact line count. Files in the three older layouts are
' rewritten to the "[v4]" layout, using defaults for the fields they lack. The v3 and v4 layouts
' can also name a column-set file, which rebuilds the list columns and the query attribute list,
' and a preset file, which supplies preset entries to LdapConnectionInfo. Results go into form
' fields such as ldapConInfo, dirType, passSet, ldapFilterPure and ldapLinkedAttrHandling, which
' other code on the form reads. Option Compare Text makes every "=", "<>" and Select Case string
' test below ignore case.
Option Compare Text

Imports System.DirectoryServices.Protocols
Imports System.IO

Partial Public Class lex
    Inherits Form


    ''' <summary>
    ''' Returns False only after showing a dialog. That happens when the file can't be read, the
    ''' header is unknown, the line count is wrong, or any exception is thrown while parsing. A
    ''' failed rewrite, or a missing column-set or preset file, also shows a dialog, but loading
    ''' goes on and can still return True. Fields assigned before a False return keep their new
    ''' values.
    ''' </summary>
    Public Function load_silent_profile(ByVal profileName As String) As Boolean

        ' Holds the full path of the profile .ini file. It is G_storePath joined to
        ' "LEXProfile-<name>.ini" with no separator added.
        Dim prof_dir As String
        Dim profData As String

        Dim encPass_bool As Boolean
        ' Text of the rewritten "[v4]" profile. Each field is followed by CRLF, in the v4 line
        ' order.
        Dim prof_file As String

        Dim dirlines() As String
        Dim lstAttr_line As String
        Dim sr_dirfile As StreamReader = Nothing
        Dim dirdata() As String
        Dim dirdataFullPath As String
        Dim UBoundVal As Integer
        Dim i As Integer
        Dim linkedAttributeHandling As Boolean
        Dim presetCount As Integer
        ' Zero-length array. It is passed as the directory-control list for the v2, v3 and v4
        ' layouts.
        Dim dirControls(-1) As DirectoryControl

        ' dirdata stays Nothing only when a preset is named and its file is missing. Every other
        ' path sets it to an array.
        dirdata = Nothing

        linkedAttributeHandling = False

        'Get the path to the selected profile.
        prof_dir = lexv.G_storePath & "LEXProfile-" & profileName & ".ini"

        'Read profile file and fill into form.
        Try
            ' Leading and trailing whitespace, including CR and LF, is removed. A file that ends
            ' in a newline therefore does not give an extra empty line, which would fail the exact
            ' line-count checks below.
            profData = mod_helper.read_prof_data(prof_dir).Trim.TrimEnd(CChar(vbCr)).TrimEnd.TrimEnd(CChar(vbLf))
        Catch ex As Exception
            Call New dlg_msgbox("Profile Load Error", "Could not load " & profileName & " from file " & prof_dir & vbCrLf & vbCrLf & "Error message was:", ex.Message, MsgBoxStyle.Critical, , False, True, Me, 325, 195, 65).ShowDialog()
            Return False
        End Try

        'Split the data points up so we can use them.
        Dim profLines() As String = Split(profData, vbCrLf)

        UBoundVal = UBound(profLines)

        ' Splitting is on CRLF only, so a file with bare LF line ends comes through as one line
        ' and is rejected as an unknown version.
        If profLines.Length = 0 Then
            Call New dlg_msgbox("Profile Load Error", "Profile " & profileName & " doesnt contain a valid LEX connection profile.", "The profile didnt contain any data.", MsgBoxStyle.Critical, , False, True, Me, 325, 160, 45).ShowDialog()
            Return False
        End If

        ' A non-numeric directory type makes CInt throw, and so does any other conversion failure.
        ' Those exceptions land in the handler at the end, which shows the message and returns
        ' False.
        Try

            ' The header must match exactly apart from case, including the trailing space on the
            ' v1.0 header. Only the start of the whole text is trimmed, so that space survives.
            Select Case profLines(0)

                Case "LEX v1.0 connect profile "

                    'Data_lines(0) is the descriptor
                    'Data_lines(1) is the encryption on/off flag (1/0)
                    'Data_lines(2) is the server
                    'Data_lines(3) is the port
                    'Data_lines(4) is the auth type
                    'Data_lines(5) is the anon connection flag
                    'Data_lines(6) is the userid - sAMAccountName
                    'Data_lines(7) is the CSV encrypted password
                    'Data_lines(8) is the dir base to bind to
                    'Data_lines(9) is the pure LDAP filter.
                    'Data_lines(10) is the direcory type
                    'Data_lines(11) is the ldap_page_size


                    If profLines.Length <> 12 Then
                        Call New dlg_msgbox("Profile Load Error", "Profile " & profileName & " doesnt contain a valid LEX connection profile.", "The profile did contain wrong number data items.", MsgBoxStyle.Critical, , False, True, Me, 325, 160, 45).ShowDialog()
                        Return False
                    End If

                    ' The password is used only when this flag is exactly "1". Any other value,
                    ' including blank, passes an empty password.
                    encPass_bool = profLines(1) = "1"

                    ' The directory type is the eleventh line (index 10) in this layout. It drives
                    ' the default for linked-attribute handling.
                    dirType = CInt(profLines(10))
                    linkedAttributeHandling = linked_attribute_handling_default(dirType)

                    ' Page size uses If(), which short-circuits, so CInt runs only on a non-empty
                    ' value: "" gives 0 and "500" gives 500. The last Boolean is True only when
                    ' the user line is empty and the anonymous flag is not "1". For example, user
                    ' "" with flag "0" gives True.
                    ldapConInfo = New LdapConnectionInfo(profLines(2), profLines(3), profLines(6), IIf(encPass_bool, profLines(7), ""), profLines(8), If(profLines(11) <> "", CInt(profLines(11)), 0), IIf(profLines(5) = "1", AuthType.Anonymous, 9999), profLines(4) = "1", False, False, Not (profLines(6) <> "" OrElse profLines(5) = "1"), New DirectoryControl() {}, 0, New String() {})

                    ' passSet mirrors the stored password flag, so the form knows a saved password
                    ' was supplied.
                    passSet = encPass_bool
                    ldapFilterPure = profLines(9)

                    ' The rewritten file is built from the values just stored in ldapConInfo, plus
                    ' the raw directory-type line. It comes out as 18 lines in the v4 order. The
                    ' final CRLF is stripped by the trim on the next load.
                    prof_file = "LEX LDAP connection profile [v4]" & vbCrLf
                    prof_file &= ldapConInfo.ldapServer & vbCrLf
                    prof_file &= ldapConInfo.ldapPort & vbCrLf
                    prof_file &= IIf(ldapConInfo.ldapUDP, "1", "0") & vbCrLf
                    prof_file &= ldapConInfo.ldapAuthType & vbCrLf
                    prof_file &= IIf(ldapConInfo.ldapSSL, "1", "0") & vbCrLf
                    prof_file &= IIf(ldapConInfo.ldapIgnoreServerCertErrors, "1", "0") & vbCrLf
                    prof_file &= ldapConInfo.ldapPageSize & vbCrLf
                    prof_file &= ldapConInfo.ldapUser & vbCrLf
                    prof_file &= IIf(encPass_bool, "1", "0") & vbCrLf
                    prof_file &= IIf(encPass_bool, ldapConInfo.ldapPass, "") & vbCrLf
                    prof_file &= ldapConInfo.ldapBase & vbCrLf
                    prof_file &= ldapFilterPure & vbCrLf
                    prof_file &= profLines(10) & vbCrLf  'direcory type'
                    ' Both index 14 and index 15 are written blank, so no column set or preset is
                    ' named after conversion.
                    prof_file &= vbCrLf  'preset string'
                    prof_file &= vbCrLf  'column set file name'
                    ' "0" for the filter/attribute/combined field makes a later v4 load set
                    ' presetCount to 0.
                    prof_file &= "0" & vbCrLf  'attribute set type'

                    prof_file &= IIf(linkedAttributeHandling, "1", "0") & vbCrLf 'linked attribute handling default'

                    'Save the profile file.
                    Try
                        ' A failed save only shows a dialog. The already-built connection info
                        ' stays in place, and the method goes on to return True.
                        mod_helper.save_prof_data(prof_file, prof_dir)
                    Catch ex As Exception
                        Call New dlg_msgbox("Profile Creation Error", "Could not update connection profile to" & vbCrLf & prof_dir & vbCrLf & vbCrLf & "Error message was:", ex.Message, MsgBoxStyle.Critical, , False, True, Me, 325, 175, 45).ShowDialog()
                    End Try

                ' v2 and v3 share the first 14 fields, so the line-count check and the directory
                ' type are handled once for both.
                Case "LEX LDAP connection profile [v2]",
                     "LEX LDAP connection profile [v3]"

                    '[0] LEX LDAP connection profile
                    '[1] server
                    '[2] port
                    '[3] tcp/udp
                    '[4] auth type
                    '[5] ssl
                    '[6] ignore cert errors
                    '[7] ldap page size 
                    '[8] user
                    '[9] password set flag
                    '[10] encrypted password
                    '[11] base
                    '[12] pure filter
                    '[13] directory type
                    '[14] column set - v3 only
                    '[15] preset string - v3 only
                    '[16] filter/attribute/combined - v3 only

                    If (profLines.Length <> IIf(profLines(0) = "LEX LDAP connection profile [v2]", 14, 17)) Then
                        ' Reached when the count is not 14 for v2 or not 17 for v3. For example, a
                        ' v3 file with an extra blank line inside it has 18 lines and is rejected.
                        Call New dlg_msgbox("Profile Load Error", "Profile " & profileName & " doesnt contain a valid LEX connection profile.", "The profile did contain wrong number data items.", MsgBoxStyle.Critical, , False, True, Me, 325, 160, 45).ShowDialog()
                        Return False
                    End If

                    ' Index 13 holds the directory type in both layouts. Its default linked
                    ' handling is computed before the rewrite, which stores it.
                    dirType = CInt(profLines(13))
                    linkedAttributeHandling = linked_attribute_handling_default(dirType)

                    Select Case profLines(0)

                        ' v2 has no column-set or preset fields, so there are no presets and
                        ' dirdata is an empty array.
                        Case "LEX LDAP connection profile [v2]"

                            'remove any defacto list.

                            presetCount = 0
                            dirdata = New String() {}

                            'create new profile file
                            prof_file = "LEX LDAP connection profile [v4]" & vbCrLf
                            prof_file &= profLines(1) & vbCrLf
                            prof_file &= profLines(2) & vbCrLf
                            prof_file &= profLines(3) & vbCrLf
                            prof_file &= profLines(4) & vbCrLf
                            prof_file &= profLines(5) & vbCrLf

                            prof_file &= profLines(6) & vbCrLf
                            prof_file &= profLines(7) & vbCrLf
                            prof_file &= profLines(8) & vbCrLf
                            prof_file &= profLines(9) & vbCrLf
                            prof_file &= profLines(10) & vbCrLf

                            prof_file &= profLines(11) & vbCrLf
                            prof_file &= profLines(12) & vbCrLf
                            prof_file &= profLines(13) & vbCrLf
                            prof_file &= vbCrLf
                            prof_file &= vbCrLf
                            prof_file &= "0" & vbCrLf  'attribute set type'

                            prof_file &= IIf(linkedAttributeHandling, "1", "0") & vbCrLf 'linked attribute handling default'

                            'Save the profile file.
                            Try
                                ' Save failures here are reported but not fatal, as in the v1.0
                                ' branch.
                                mod_helper.save_prof_data(prof_file, prof_dir)
                            Catch ex As Exception
                                Call New dlg_msgbox("Profile Creation Error", "Could not update connection profile to" & vbCrLf & prof_dir & vbCrLf & vbCrLf & "Error message was:", ex.Message, MsgBoxStyle.Critical, , False, True, Me, 325, 175, 45).ShowDialog()
                            End Try


                        Case "LEX LDAP connection profile [v3]"

                            'create new profile file
                            prof_file = "LEX LDAP connection profile [v4]" & vbCrLf
                            prof_file &= profLines(1) & vbCrLf
                            prof_file &= profLines(2) & vbCrLf
                            prof_file &= profLines(3) & vbCrLf
                            prof_file &= profLines(4) & vbCrLf
                            prof_file &= profLines(5) & vbCrLf

                            prof_file &= profLines(6) & vbCrLf
                            prof_file &= profLines(7) & vbCrLf
                            prof_file &= profLines(8) & vbCrLf
                            prof_file &= profLines(9) & vbCrLf
                            prof_file &= profLines(10) & vbCrLf

                            prof_file &= profLines(11) & vbCrLf
                            prof_file &= profLines(12) & vbCrLf
                            prof_file &= profLines(13) & vbCrLf
                            prof_file &= profLines(14) & vbCrLf
                            prof_file &= profLines(15) & vbCrLf
                            prof_file &= profLines(16) & vbCrLf

                            prof_file &= IIf(linkedAttributeHandling, "1", "0") & vbCrLf 'linked attribute handling default'


                            'Save the profile file.
                            Try
                                ' The column set and preset are loaded after the rewrite. A
                                ' missing file therefore does not stop the conversion from being
                                ' saved.
                                mod_helper.save_prof_data(prof_file, prof_dir)
                            Catch ex As Exception
                                Call New dlg_msgbox("Profile Creation Error", "Could not update connection profile to" & vbCrLf & prof_dir & vbCrLf & vbCrLf & "Error message was:", ex.Message, MsgBoxStyle.Critical, , False, True, Me, 325, 175, 45).ShowDialog()
                            End Try

                            ' A blank column-set name leaves the current list columns and
                            ' attribute list unchanged.
                            If profLines(14).Length > 0 Then

                                ' For example, a column-set name "basic" resolves to G_storePath,
                                ' then C_clmsetSubDir, then "\basic.txt".
                                dirdataFullPath = lexv.G_storePath & lexv.C_clmsetSubDir & "\" & profLines(14) & ".txt"
                                ' The column-set name is recorded even if its file turns out to be
                                ' missing.
                                lstAttrSet = profLines(14)

                                Dim lstAttr_colHeaders(0) As ColumnHeader
                                ' Slot 0 always holds the existing object column, so each
                                ' column-set entry lands one index higher.
                                lstAttr_colHeaders(0) = clm_object

                                Dim lstAttr_colHeader As ColumnHeader

                                ' A missing file only shows a dialog, parented to the containing
                                ' form, and loading goes on with the current columns.
                                If My.Computer.FileSystem.FileExists(dirdataFullPath) = True Then

                                    'Dir file exists - open it.
                                    sr_dirfile = My.Computer.FileSystem.OpenTextFileReader(dirdataFullPath)
                                    ' The outer spaces and line breaks are trimmed first, so a
                                    ' trailing newline does not create an empty attribute line.
                                    dirlines = Split(sr_dirfile.ReadToEnd.Trim(" "c, vbCr, vbLf), vbCrLf)
                                    sr_dirfile.Close()

                                    'make the attributes first part of list for queries
                                    lstAttributes = "objectClass"

                                    ' The column map is cleared before refilling, so it ends up
                                    ' holding only this set's entries.
                                    lstAttrColumns.Clear()


                                    ' The array is resized to one slot per file line plus the
                                    ' object column. Two lines such as "cn" and "mail" give three
                                    ' slots.
                                    ReDim Preserve lstAttr_colHeaders(UBound(dirlines) + 1)

                                    For i = 0 To UBound(dirlines)
                                        ' The "~~objectType~~" marker is kept out of the query
                                        ' attribute list, whatever its case, but it still gets a
                                        ' column and a map entry. With "cn" and "mail", the list
                                        ' becomes "objectClass,cn,mail".
                                        If dirlines(i).ToLower <> "~~objectType~~".ToLower Then
                                            lstAttributes = lstAttributes & "," & dirlines(i)
                                        End If

                                        lstAttr_colHeader = New ColumnHeader
                                        lstAttr_colHeader.Text = lst_header_name(dirlines(i))
                                        ' The header's Tag carries the same display text as its
                                        ' caption.
                                        lstAttr_colHeader.Tag = lstAttr_colHeader.Text

                                        lstAttr_colHeaders(i + 1) = lstAttr_colHeader


                                        ' Count+1 before each Add numbers the entries 1, 2, 3 in
                                        ' file order, matching the header slots after the object
                                        ' column.
                                        lstAttrColumns.Add(lstAttrColumns.Count + 1, dirlines(i))

                                    Next

                                    ' The full header array, with the object column first,
                                    ' replaces the list's columns.
                                    paint_new_columns(Me, lstAttr_colHeaders, False)


                                Else
                                    'Dir file doesnt exist, define something.

                                    Call New dlg_msgbox("Column Set Error", "Could not load column set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not read column set file " & dirdataFullPath, MsgBoxStyle.Critical, , False, True, Me.ParentForm, 325, 175, 45).ShowDialog()

                                End If
                            End If


                            ' Only "1" and "2" are recognised. Anything else, including blank,
                            ' means no preset.
                            Select Case profLines(16)
                                Case "1"
                                    presetCount = 1
                                Case "2"
                                    presetCount = 2

                                Case Else
                                    presetCount = 0
                            End Select

                            ' A preset is loaded only when both a preset name and type 1 or 2 are
                            ' present. Otherwise presetCount is forced to 0 and dirdata to an
                            ' empty array.
                            If profLines(15).Length > 0 AndAlso (profLines(16) = "1" OrElse profLines(16) = "2") Then
                                presetCount = CInt(profLines(16))
                                dirdataFullPath = lexv.G_storePath & lexv.C_attrsetSubDir & "\" & profLines(15) & ".txt"
                                If My.Computer.FileSystem.FileExists(dirdataFullPath) Then

                                    'Dir file exists - open it.
                                    sr_dirfile = My.Computer.FileSystem.OpenTextFileReader(dirdataFullPath)
                                    ' The preset file is read whole and trimmed of outer spaces
                                    ' and line breaks.
                                    lstAttr_line = sr_dirfile.ReadToEnd.Trim(" "c, vbCr, vbLf)
                                    sr_dirfile.Close()

                                    ' Removing the marker leaves an empty line where it stood, and
                                    ' collapsing doubled CRLF or LF closes that gap. For example,
                                    ' "cn\r\n~~objectType~~\r\nmail" becomes "cn\r\n\r\nmail" and
                                    ' then "cn\r\nmail".
                                    lstAttr_line = Replace(Replace(Replace(lstAttr_line, "~~objectType~~", "", 1, -1, CompareMethod.Text), vbCrLf & vbCrLf, vbCrLf, 1, -1, CompareMethod.Text), vbLf & vbLf, vbLf, 1, -1, CompareMethod.Text)
                                    lstAttr_line = lstAttr_line.Trim(" "c, vbCr, vbLf)
                                    ' The result is split on CRLF. "cn\r\nmail" becomes the two
                                    ' entries "cn" and "mail", which are passed to
                                    ' LdapConnectionInfo as the preset list.
                                    dirdata = Split(lstAttr_line, vbCrLf)

                                Else
                                    'Dir file doesnt exist, define something.

                                    Call New dlg_msgbox("Column Set Error", "Could not load column set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not read column set file " & dirdataFullPath, MsgBoxStyle.Critical, , False, True, Me.ParentForm, 325, 175, 45).ShowDialog()

                                End If
                            Else
                                presetCount = 0
                                dirdata = New String() {}
                            End If

                    End Select

                    ' Index 9 is the password flag in v2/v3. The encrypted password at index 10 is
                    ' used only when the flag is "1".
                    encPass_bool = profLines(9) = "1"

                    ldapConInfo = New LdapConnectionInfo(profLines(1), profLines(2), profLines(8), IIf(encPass_bool, profLines(10), ""), profLines(11), IIf(profLines(7) <> "", profLines(7), "0"), profLines(4), profLines(5) = "1", profLines(6) = "1", profLines(3) = "1", profLines(8) = "" AndAlso profLines(4) <> lexc.C_AuthTypeValue.Item("Anonymous"), dirControls, presetCount, dirdata)

                    passSet = encPass_bool
                    ldapFilterPure = profLines(12)

                ' The current layout is read as stored, and nothing is rewritten.
                Case "LEX LDAP connection profile [v4]"

                    '[0] LEX LDAP connection profile
                    '[1] server
                    '[2] port
                    '[3] tcp/udp
                    '[4] auth type
                    '[5] ssl
                    '[6] ignore cert errors
                    '[7] ldap page size 
                    '[8] user
                    '[9] password set flag
                    '[10] encrypted password
                    '[11] base
                    '[12] pure filter
                    '[13] directory type
                    '[14] column set
                    '[15] preset string
                    '[16] filter/attribute/combined
                    '[17] linked attribute handling

                    If (profLines.Length <> 18) Then
                        Call New dlg_msgbox("Profile Load Error", "Profile " & profileName & " doesnt contain a valid LEX connection profile.", "The profile did contain wrong number data items.", MsgBoxStyle.Critical, , False, True, Me, 325, 160, 45).ShowDialog()
                        Return False
                    End If

                    dirType = CInt(profLines(13))

                    ' The column-set handling matches the v3 branch: a blank name keeps the
                    ' current columns.
                    If profLines(14).Length > 0 Then

                        dirdataFullPath = lexv.G_storePath & lexv.C_clmsetSubDir & "\" & profLines(14) & ".txt"
                        lstAttrSet = profLines(14)

                        Dim lstAttr_colHeaders(0) As ColumnHeader
                        lstAttr_colHeaders(0) = clm_object

                        Dim lstAttr_colHeader As ColumnHeader

                        If My.Computer.FileSystem.FileExists(dirdataFullPath) Then

                            'Dir file exists - open it.
                            sr_dirfile = My.Computer.FileSystem.OpenTextFileReader(dirdataFullPath)
                            dirlines = Split(sr_dirfile.ReadToEnd.Trim(" "c, vbCr, vbLf), vbCrLf)
                            sr_dirfile.Close()

                            'make the attributes first part of list for queries
                            lstAttributes = "objectClass"

                            lstAttrColumns.Clear()


                            ReDim Preserve lstAttr_colHeaders(UBound(dirlines) + 1)

                            For i = 0 To UBound(dirlines)
                                If dirlines(i).ToLower <> "~~objectType~~".ToLower Then
                                    lstAttributes = lstAttributes & "," & dirlines(i)
                                End If

                                lstAttr_colHeader = New ColumnHeader
                                lstAttr_colHeader.Text = lst_header_name(dirlines(i))
                                lstAttr_colHeader.Tag = lstAttr_colHeader.Text

                                lstAttr_colHeaders(i + 1) = lstAttr_colHeader


                                lstAttrColumns.Add(lstAttrColumns.Count + 1, dirlines(i))

                            Next

                            ' As in the v3 branch, the object column stays in slot 0, followed by
                            ' one header per file line.
                            paint_new_columns(Me, lstAttr_colHeaders, False)


                        Else
                            'Dir file doesnt exist, define something.

                            Call New dlg_msgbox("Column Set Error", "Could not load column set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not read column set file " & dirdataFullPath, MsgBoxStyle.Critical, , False, True, Me.ParentForm, 325, 175, 45).ShowDialog()

                        End If
                    End If


                    Select Case profLines(16)
                        Case "1"
                            presetCount = 1
                        Case "2"
                            presetCount = 2

                        Case Else
                            presetCount = 0
                    End Select

                    ' If the named preset file is missing, presetCount keeps its 1 or 2 while
                    ' dirdata stays Nothing.
                    If profLines(15).Length > 0 AndAlso (profLines(16) = "1" OrElse profLines(16) = "2") Then
                        presetCount = CInt(profLines(16))
                        dirdataFullPath = lexv.G_storePath & lexv.C_attrsetSubDir & "\" & profLines(15) & ".txt"
                        If My.Computer.FileSystem.FileExists(dirdataFullPath) Then

                            'Dir file exists - open it.
                            sr_dirfile = My.Computer.FileSystem.OpenTextFileReader(dirdataFullPath)
                            lstAttr_line = sr_dirfile.ReadToEnd.Trim(" "c, vbCr, vbLf)
                            sr_dirfile.Close()

                            ' The marker is removed and the blank lines it leaves are collapsed
                            ' before splitting, as in the v3 branch.
                            lstAttr_line = Replace(Replace(Replace(lstAttr_line, "~~objectType~~", "", 1, -1, CompareMethod.Text), vbCrLf & vbCrLf, vbCrLf, 1, -1, CompareMethod.Text), vbLf & vbLf, vbLf, 1, -1, CompareMethod.Text)
                            lstAttr_line = lstAttr_line.Trim(" "c, vbCr, vbLf)
                            dirdata = Split(lstAttr_line, vbCrLf)

                        Else
                            'Dir file doesnt exist, define something.

                            Call New dlg_msgbox("Column Set Error", "Could not load column set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not read column set file " & dirdataFullPath, MsgBoxStyle.Critical, , False, True, Me.ParentForm, 325, 175, 45).ShowDialog()

                        End If
                    Else
                        presetCount = 0
                        dirdata = New String() {}
                    End If

                    encPass_bool = profLines(9) = "1"

                    ' The argument order and derivations are the same as for v2/v3, and the same
                    ' positions in the file are read.
                    ldapConInfo = New LdapConnectionInfo(profLines(1), profLines(2), profLines(8), IIf(encPass_bool, profLines(10), ""), profLines(11), IIf(profLines(7) <> "", profLines(7), "0"), profLines(4), profLines(5) = "1", profLines(6) = "1", profLines(3) = "1", profLines(8) = "" AndAlso profLines(4) <> lexc.C_AuthTypeValue.Item("Anonymous"), dirControls, presetCount, dirdata)

                    passSet = encPass_bool
                    ldapFilterPure = profLines(12)

                    ' Any value other than "1" turns linked-attribute handling off.
                    linkedAttributeHandling = (profLines(17) = "1")

                ' Unrecognised headers, including files with bare LF line ends, end here.
                Case Else
                    Call New dlg_msgbox("Profile Load Error", "Profile " & profileName & " doesnt contain a valid LEX connection profile.", "The profile had an unknown version.", MsgBoxStyle.Critical, , False, True, Me, 325, 160, 45).ShowDialog()
                    Return False

            End Select

        Catch ex As Exception
            ' Covers conversion and I/O exceptions from every branch above.
            Call New dlg_msgbox("Profile Load Error", "Profile " & profileName & " could not be read.", ex.Message, MsgBoxStyle.Critical, , False, True, Me, 325, 160, 45).ShowDialog()
            Return False
        End Try


        ' Reached only on success. The flag comes from the file for v4 and from the directory-type
        ' default for the older layouts.
        ldapLinkedAttrHandling = linkedAttributeHandling
        Return True

    End Function

End Class
