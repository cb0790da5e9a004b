Option Compare Text

Option Explicit On
Imports System.IO
''' <summary>
''' Every file these helpers touch lies under G_storePath in a subfolder per kind. Each routine
''' creates its folder before use.
''' </summary>
Module mod_loadsave

    ''' <summary>
    ''' Saves one LDAP filter as a text file in the filter folder. The Yes/No question is asked only
    ''' when the relative and absolute forms differ.
    ''' </summary>
    Sub save_ldap_filter(ByVal filterString As String, ByVal relativeString As String, ByVal parentForm As Form)

        Dim lxdlg_saveldapfilter As New SaveFileDialog()
        Dim tempString As String = filterString
        Dim actualString As String = ""

        ' check whether the filter is relative or absolute
        ' and ask the user how to save the string
        If filterString <> relativeString Then
            ' Option Compare Text makes the <> test above case-insensitive. Two strings that
            ' differ only in letter case count as equal, so the user is not asked and filterString
            ' is saved.
            Select Case New dlg_msgbox("LEX LDap Filter Save", "The LDAP filter you want to change contains relative date and time values." & vbCrLf & _
                    "This could be a filter like ""All objects which were not changed the last 6 months""." & vbCrLf & vbCrLf & _
                    "Please choose the way for saving this filter into a text file:" & vbCrLf & vbCrLf & _
                    "If you want to retain the relativity of dates and times in the filter, please press YES." & vbCrLf & _
                    "If you want to convert the realtive dates and times into absolute values, please press NO.", _
                "", MsgBoxStyle.Information, MsgBoxStyle.YesNoCancel, False, False, parentForm, _
                500, 180, 160).ShowDialog()
                Case DialogResult.Yes ' Yes = retain relativity
                    ' The relative form is written as given, so dates are worked out again each
                    ' time the filter is loaded.
                    actualString = relativeString
                Case DialogResult.No ' No = convert relative dates to absolute values
                    actualString = filterString
                Case DialogResult.Abort  ' We don't save anything
                    Exit Sub
            End Select
        Else
            actualString = filterString
        End If

        ' setup the save file dialog
        lxdlg_saveldapfilter.DefaultExt = "txt"
        lxdlg_saveldapfilter.Filter = "LEX filter files|*.txt|All files|*.*"
        lxdlg_saveldapfilter.SupportMultiDottedExtensions = True

        ' Try to guess a filename of a typical filter
        ' Strip everything from the filter string which has no importance for a file name
        Do While ldap_filter_firstchar(tempString)
            ' Leading characters are dropped one at a time as long as ldap_filter_firstchar
            ' accepts the first one. An empty string ends the loop.
            tempString = Mid(tempString, 2)
        Loop

        ' If we find a sensible filter starting point,
        ' we try to use the first characters of the filter as a name template
        Dim result As String = ldap_filter_charpos(tempString)
        ' ldap_filter_charpos decides the name. 0 keeps the first 8 characters, 1 leaves the name
        ' empty, and any other value n keeps the n - 1 characters before it. For example, 5 keeps
        ' 4 characters.
        Select Case result
            Case 0
                ' We use the first 8 characters of the filter
                tempString = Left(tempString, 8)
            Case 1
                ' If the filter starts with "(" the filter string starts with "(|" or "(&" 
                ' so we don't preset a file name (at the moment)
                tempString = ""
            Case Else
                ' We use the filter element name for saving
                tempString = Left(tempString, CInt(result - 1))
        End Select

        ' preset the directory path for saving
        ' create it, if it does not exist
        Dim saveDir As New IO.DirectoryInfo(G_storePath & C_filterSubDir)
        ' A failure here is ignored. The dialog still opens, and any problem shows up when the
        ' file is written.
        Try
            If saveDir.Exists = False Then
                saveDir.Create()
            End If
        Catch ex As Exception
            ' Do nothing
            ' Just move on
        End Try

        lxdlg_saveldapfilter.FileName = tempString
        lxdlg_saveldapfilter.InitialDirectory = G_storePath & C_filterSubDir

        ' Show the dialog and save the file
        If lxdlg_saveldapfilter.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' save the string into the selected file
            Dim oWrite As StreamWriter

            Try
                ' Append is False, so an existing file is overwritten. Encoding.ASCII writes each
                ' non-ASCII character as "?".
                oWrite = My.Computer.FileSystem.OpenTextFileWriter(lxdlg_saveldapfilter.FileName, False, System.Text.Encoding.ASCII)
                oWrite.Write(actualString)
                oWrite.Close()

            Catch ex As Exception
                ' could not write file
                Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("LDAP Filter Error", _
                    "Could not write filter file" & vbCrLf & vbCrLf & "Error message was:", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
                lxdlg_errmsgbox.ShowDialog()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when a file was chosen and its first line was read. filterString holds
    ''' that line, trimmed.
    ''' </summary>
    Function load_ldap_filter(ByRef filterString As String, ByVal parentForm As Form) As Boolean

        Dim lxdlg_loadldapfilter As New OpenFileDialog()
        Dim dirFilename As String
        Dim oRead As StreamReader = Nothing
        Dim saveDir As DirectoryInfo

        ' The output is cleared first, so the caller gets "" on cancel or on any failure.
        filterString = ""
        ' setup the open file dialog
        lxdlg_loadldapfilter.DefaultExt = "txt"
        lxdlg_loadldapfilter.Filter = "LEX filter files|*.txt|All files|*.*"
        lxdlg_loadldapfilter.SupportMultiDottedExtensions = True

        ' preset the directory path for loading
        ' create it, if it does not exist
        saveDir = New IO.DirectoryInfo(G_storePath & C_filterSubDir)
        ' Unlike saving, loading stops with False when the folder cannot be created.
        Try
            If saveDir.Exists = False Then
                saveDir.Create()
            End If
        Catch ex As Exception
            ' Print error and terminate
            Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("LDAP Filter Error", _
                "Could not load filter definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not create filter directory." & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
            lxdlg_errmsgbox.ShowDialog()
            Return False
        End Try

        lxdlg_loadldapfilter.InitialDirectory = G_storePath & C_filterSubDir
        ' reset filename for open dialog
        lxdlg_loadldapfilter.FileName = ""

        ' Show the dialog and load the file
        If lxdlg_loadldapfilter.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            dirFilename = lxdlg_loadldapfilter.FileName
            Try
                ' try to read and load the file into the filter string
                oRead = My.Computer.FileSystem.OpenTextFileReader(dirFilename)
                ' Only the first line of the file is used. An empty file makes ReadLine return
                ' Nothing, so Trim throws and the error branch returns False.
                filterString = oRead.ReadLine.Trim
            Catch ex As Exception
                ' could not read file
                Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("LDAP Filter Error", _
                    "Could not load filter definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not read filter file " & dirFilename & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
                lxdlg_errmsgbox.ShowDialog()
                If oRead IsNot Nothing Then oRead.Close()
                Return False
            End Try
            ' A failure while closing is ignored, so the loaded filter still counts as success.
            Try
                oRead.Close()
            Catch ex As Exception

            End Try
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Builds the saved-filter menu under btn. The entries depend on which form called it.
    ''' </summary>
    Sub show_ldap_filter_pulldown(btn As Button, parentDlg As Form)
        Dim mnu As New ContextMenuStrip
        Dim filterDir As DirectoryInfo
        ' Define Submenu and Select lists
        Dim topMenues() As ToolStripMenuItem = {}
        ' dialogNum stays 0 when parentDlg is none of the listed forms, and that 0 is passed on
        ' unchanged.
        Dim dialogNum As Integer
        Try
            ' create the directory path for loading filters
            filterDir = New IO.DirectoryInfo(G_storePath & C_filterSubDir)
            Try
                If filterDir.Exists = False Then
                    filterDir.Create()
                End If
            Catch ex As Exception
                ' Print error and terminate
                Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("LDAP Filter Error", _
                    "Could not load filter definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not create filter directory." & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentDlg, 325, 175, 45)
                lxdlg_errmsgbox.ShowDialog()
                Exit Sub
            End Try

            ' Determine the dialog we were called from
            If TypeOf (parentDlg) Is dlg_connect Then
                dialogNum = 1
            ElseIf TypeOf (parentDlg) Is dlg_options Then
                dialogNum = 2
            ElseIf TypeOf (parentDlg) Is dlg_search Then
                dialogNum = 3
            ElseIf TypeOf (parentDlg) Is dlg_filterfac Then
                dialogNum = 4
            ElseIf TypeOf (parentDlg) Is lex Then
                dialogNum = 5
            End If
            ' build pulldown menues
            build_ldap_filter_submenu("", dialogNum, parentDlg, topMenues)
            ' add the menue items to the context menue
            If topMenues.Length > 0 Then
                mnu.Items.AddRange(topMenues)
                ' The menu opens near the button's lower right corner: 20 pixels in from the right
                ' edge, 1 pixel above the bottom.
                mnu.Show(btn, New Point(btn.Width - 20, btn.Height - 1))
            End If
        Catch ex As Exception
            Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("LDAP Filter Error", _
                "Could not load filter definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not read filter files." & vbCrLf & tidyError(ex), MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentDlg, 325, 175, 45)
            lxdlg_errmsgbox.ShowDialog()
        End Try
    End Sub
    ''' <summary>
    ''' Builds one menu item per saved filter file (*.txt) below the filter folder plus subDir, and a
    ''' submenu for every subfolder that holds some. The file path goes into Tag, and the click
    ''' handler of the calling form (dialogNum 1 to 5, see show_ldap_filter_pulldown) reads it from
    ''' there. Errors reach the caller.
    ''' </summary>
    Sub build_ldap_filter_submenu(ByVal subDir As String, ByVal dialogNum As Integer, ByVal parentDlg As Form, ByRef items As ToolStripMenuItem())
        Dim filterDir As New DirectoryInfo(G_storePath & C_filterSubDir & subDir)
        Dim subItems() As ToolStripMenuItem = Nothing
        Dim newItem As ToolStripMenuItem

        items = New ToolStripMenuItem() {}
        ' Subfolders first, each as a submenu; empty ones are left out.
        For Each subFolder As DirectoryInfo In filterDir.GetDirectories()
            build_ldap_filter_submenu(subDir & "\" & subFolder.Name, dialogNum, parentDlg, subItems)
            If subItems.Length > 0 Then
                newItem = New ToolStripMenuItem(subFolder.Name)
                newItem.DropDownItems.AddRange(subItems)
                ReDim Preserve items(items.Length)
                items(items.Length - 1) = newItem
            End If
        Next
        For Each filterFile As FileInfo In filterDir.GetFiles("*.txt")
            newItem = New ToolStripMenuItem(Replace(filterFile.Name, ".txt", ""))
            newItem.Tag = filterFile.FullName
            Select Case dialogNum
                Case 1
                    AddHandler newItem.Click, AddressOf CType(parentDlg, dlg_connect).ctx_loadfilter_Click
                Case 2
                    AddHandler newItem.Click, AddressOf CType(parentDlg, dlg_options).ctx_loadfilter_Click
                Case 3
                    AddHandler newItem.Click, AddressOf CType(parentDlg, dlg_search).ctx_loadfilter_Click
                Case 4
                    AddHandler newItem.Click, AddressOf CType(parentDlg, dlg_filterfac).ctx_loadfilter_Click
                Case 5
                    AddHandler newItem.Click, AddressOf CType(parentDlg, lex).btn_lst_filter_Click
            End Select
            ReDim Preserve items(items.Length)
            items(items.Length - 1) = newItem
        Next
    End Sub
    ''' <summary>
    ''' The name of a column set file: the column set folder is removed, whichever separator the
    ''' file dialog gives, and so are the last 4 characters. Example: for folder S and file
    ''' S\wide.txt this gives "wide". A file in another folder keeps its path. Cutting 4
    ''' characters assumes a four-character extension such as ".txt"; a file picked through "All
    ''' files" with another extension loses the wrong characters.
    ''' </summary>
    Private Function column_set_name(ByVal fileName As String) As String
        Dim folder As String = G_storePath & C_clmsetSubDir
        If Replace(fileName, "/", "\").StartsWith(Replace(folder & "\", "/", "\")) Then fileName = fileName.Substring(folder.Length + 1)
        Return fileName.Substring(0, fileName.Length - 4)
    End Function

    ''' <summary>
    ''' clmsListSet changes only after a successful write. On cancel or error it keeps the caller's
    ''' value.
    ''' </summary>
    Sub save_column_set(ByVal columnSet As String(), ByVal parentForm As Form, ByRef clmsListSet As String)
        Dim saveDir As DirectoryInfo
        Dim lxdlg_savecolumnset As SaveFileDialog = New SaveFileDialog()
        Dim oWrite As StreamWriter

        ' setup the save file dialog
        lxdlg_savecolumnset.DefaultExt = "txt"
        lxdlg_savecolumnset.Filter = "LEX column set files|*.txt|All files|*.*"
        lxdlg_savecolumnset.SupportMultiDottedExtensions = True

        ' preset the directory path for saving column set
        ' create it, if it does not exist
        saveDir = New IO.DirectoryInfo(G_storePath & C_clmsetSubDir)
        Try
            If saveDir.Exists = False Then
                saveDir.Create()
            End If
        Catch ex As Exception
            ' Just do nothing, 
            ' go on and let the user get the error messages
        End Try

        lxdlg_savecolumnset.FileName = ""
        lxdlg_savecolumnset.InitialDirectory = G_storePath & C_clmsetSubDir

        ' Show the dialog nd save the file
        If lxdlg_savecolumnset.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                ' Join puts CRLF only between names, with none after the last, which matches the
                ' CRLF split on load.
                oWrite = My.Computer.FileSystem.OpenTextFileWriter(lxdlg_savecolumnset.FileName, False, System.Text.Encoding.ASCII)
                oWrite.Write(Join(columnSet, vbCrLf))
                oWrite.Close()
                clmsListSet = column_set_name(lxdlg_savecolumnset.FileName)
            Catch ex As Exception
                ' could not write file
                Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("Column Set Error", _
                    "Could not write column set file" & vbCrLf & vbCrLf & "Error message was:", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
                lxdlg_errmsgbox.ShowDialog()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns True with the sorted lines of the chosen file and its name without folder or
    ''' extension.
    ''' </summary>
    Function load_column_set(ByRef columnSet As String(), ByRef clmSetName As String, ByVal parentForm As Form) As Boolean
        Dim loadDir As DirectoryInfo
        Dim lxdlg_loadcolumnset As OpenFileDialog = New OpenFileDialog()
        Dim oRead As StreamReader = Nothing

        ' setup the open file dialog
        columnSet = {}
        clmSetName = ""
        lxdlg_loadcolumnset.DefaultExt = "txt"
        lxdlg_loadcolumnset.Filter = "LEX column set files|*.txt|All files|*.*"
        lxdlg_loadcolumnset.SupportMultiDottedExtensions = True

        ' preset the directory path for loading
        ' create it, if it does not exist
        loadDir = New IO.DirectoryInfo(G_storePath & C_clmsetSubDir)
        Try
            If loadDir.Exists = False Then
                loadDir.Create()
            End If
        Catch ex As Exception
            ' Print error and terminate
            Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("Column Set Error", _
                "Could not load column set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not column set directory." & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
            lxdlg_errmsgbox.ShowDialog()
            Return False
        End Try

        lxdlg_loadcolumnset.InitialDirectory = G_storePath & C_clmsetSubDir
        ' reset filename for open dialog
        lxdlg_loadcolumnset.FileName = ""

        ' Show the dialog and load the file
        If lxdlg_loadcolumnset.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Until the read succeeds this holds the full path, which is what the error message
            ' shows.
            clmSetName = lxdlg_loadcolumnset.FileName
            Try
                ' try to read and load the file into the ColumnSet
                oRead = My.Computer.FileSystem.OpenTextFileReader(clmSetName)
                ' Spaces, CR and LF are trimmed from both ends first, so the trailing line break
                ' written by other tools gives no empty last entry. An empty file still yields one
                ' empty string, because Split of "" returns a single element.
                columnSet = Split(oRead.ReadToEnd.Trim(" " + vbCrLf), vbCrLf)
                clmSetName = column_set_name(clmSetName)
                Array.Sort(columnSet)
            Catch ex As Exception
                ' could not read file
                Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("Column Set Error", _
                    "Could not load column set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not read column set file " & clmSetName & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
                lxdlg_errmsgbox.ShowDialog()
                If oRead IsNot Nothing Then oRead.Close()
                Return False
            End Try
            Try
                oRead.Close()
            Catch ex As Exception

            End Try
            ' All done, return True on success
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the submenu of optionItem from the *.txt files in the column set folder. The old
    ''' entries are cleared even when no file is found.
    ''' </summary>
    Sub show_column_set_pulldown(optionItem As ToolStripMenuItem, ByVal parentForm As Form)
        ' Read column set files from the specific location
        ' If we encounter a error telll him and exit this function
        Dim clmsetDirectory As DirectoryInfo
        Dim clmSetFiles() As IO.FileInfo
        Dim z As Integer
        Try
            clmsetDirectory = New DirectoryInfo(G_storePath & C_clmsetSubDir)
            Try
                ' Create directory, when necessary
                If clmsetDirectory.Exists = False Then
                    clmsetDirectory.Create()
                End If
            Catch ex As Exception
                ' Print error and terminate
                Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("Column Set Error", _
                    "Could not load column set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not create column set directory." & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
                lxdlg_errmsgbox.ShowDialog()
                Exit Sub
            End Try

            clmSetFiles = clmsetDirectory.GetFiles("*.txt")
            ' Empty pulldown menue 
            optionItem.DropDownItems.Clear()
            ' Fill pulldown menue with column set names
            If UBound(clmSetFiles) >= 0 Then
                Dim clmsetmenu(UBound(clmSetFiles)) As ToolStripMenuItem
                For z = 0 To UBound(clmSetFiles)
                    ' Replace removes every ".txt" in the name, not just the ending. The Tag keeps
                    ' the full path for the click handler.
                    clmsetmenu(z) = New ToolStripMenuItem(Replace(clmSetFiles(z).Name, ".txt", ""))
                    clmsetmenu(z).Tag = clmSetFiles(z).FullName
                Next
                optionItem.DropDownItems.AddRange(clmsetmenu)
            End If
        Catch ex As Exception
            ' Print error and terminate
            Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("Column Set Error", _
                "Could not load column set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not read column set files." & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
            lxdlg_errmsgbox.ShowDialog()
        End Try
    End Sub

    ''' <summary>
    ''' Like show_column_set_pulldown, but fills a context menu and shows it under btn only when at
    ''' least one file exists.
    ''' </summary>
    Sub show_column_set_pulldown_btn(ctx As ContextMenuStrip, btn As Button, ByVal parentForm As Form)
        ' Read column set files from the specific location
        ' If we encounter a error tell him and exit this function
        Dim clmsetDirectory As DirectoryInfo
        Dim clmSetFiles() As IO.FileInfo
        Dim z As Integer
        Try
            clmsetDirectory = New DirectoryInfo(G_storePath & C_clmsetSubDir)
            Try
                If clmsetDirectory.Exists = False Then
                    clmsetDirectory.Create()
                End If
            Catch ex As Exception
                ' Print error and terminate
                Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("Column Set Error", _
                    "Could not load column set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not create column set directory." & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
                lxdlg_errmsgbox.ShowDialog()
                Exit Sub
            End Try
            clmSetFiles = clmsetDirectory.GetFiles("*.txt")
            ' Empty pulldown menue 
            ctx.Items.Clear()
            ' Fill pulldown menu with column set names
            If UBound(clmSetFiles) >= 0 Then
                Dim clmsetmenu(UBound(clmSetFiles)) As ToolStripMenuItem
                For z = 0 To UBound(clmSetFiles)
                    ' Same naming rule as the menu item version: display text without ".txt", full
                    ' path in Tag.
                    clmsetmenu(z) = New ToolStripMenuItem(Replace(clmSetFiles(z).Name, ".txt", ""))
                    clmsetmenu(z).Tag = clmSetFiles(z).FullName
                Next
                ctx.Items.AddRange(clmsetmenu)
                ' The single-integer Point constructor takes x from the low 16 bits and y from the
                ' high 16 bits. So x is btn.Width - 20, y is 0, and the menu opens at the button's
                ' top edge, not below it.
                ctx.Show(btn, New Point(btn.Width - 20))
            End If
        Catch ex As Exception
            ' Print error and terminate
            Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("Column Set Error", _
                "Could not load column set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not read column set files." & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
            lxdlg_errmsgbox.ShowDialog()
        End Try
    End Sub
    ''' <summary>
    ''' Writes each key of attrSet on its own line. The values are not saved.
    ''' </summary>
    Sub save_attribute_set(ByVal attrSet As Hashtable, ByVal parentForm As Form)
        Dim attrName As String
        Dim saveDir As DirectoryInfo
        Dim lxdlg_saveldapfilter As New SaveFileDialog()
        Dim oWrite As StreamWriter

        ' setup the save file dialog
        lxdlg_saveldapfilter.DefaultExt = "txt"
        lxdlg_saveldapfilter.Filter = "LEX attribute set files|*.txt|All files|*.*"
        lxdlg_saveldapfilter.SupportMultiDottedExtensions = True

        ' preset the directory path for saving
        ' create it, if it does not exist
        saveDir = New IO.DirectoryInfo(G_storePath & C_attrsetSubDir)
        Try
            If saveDir.Exists = False Then
                saveDir.Create()
            End If
        Catch ex As Exception
            ' Just do nothing, 
            ' go on and let the user get the error messages
        End Try
        lxdlg_saveldapfilter.FileName = ""
        lxdlg_saveldapfilter.InitialDirectory = G_storePath & C_attrsetSubDir

        ' Show the dialog and save the file
        If lxdlg_saveldapfilter.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Save attribue set to file
            Try
                oWrite = My.Computer.FileSystem.OpenTextFileWriter(lxdlg_saveldapfilter.FileName, False, System.Text.Encoding.ASCII)
                ' Keys come out in Hashtable order, not insertion order. The loader sorts them, so
                ' the order on disk carries no meaning.
                For Each attrName In attrSet.Keys
                    oWrite.Write(attrName & vbCrLf)
                Next
                oWrite.Close()
            Catch ex As Exception
                ' could not write file
                Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("Column Set Error", _
                    "Could not write column set file" & vbCrLf & vbCrLf & "Error message was:", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
                lxdlg_errmsgbox.ShowDialog()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns True with the sorted attribute names of the chosen file, after any "~~objectType~~"
    ''' marker and blank lines are removed.
    ''' </summary>
    Function load_attribute_set(ByRef attrSet As String(), ByRef attrSetName As String, ByVal parentForm As Form) As Boolean
        Dim loadDir As DirectoryInfo
        Dim lxdlg_loadattrset As OpenFileDialog = New OpenFileDialog()
        Dim oRead As StreamReader = Nothing
        Dim filestring As String

        ' setup the open file dialog
        attrSet = {}
        attrSetName = ""
        lxdlg_loadattrset.DefaultExt = "txt"
        lxdlg_loadattrset.Filter = "LEX attribute set files|*.txt|All files|*.*"
        lxdlg_loadattrset.SupportMultiDottedExtensions = True

        ' preset the directory path for loading
        ' create it, if it does not exist
        loadDir = New IO.DirectoryInfo(G_storePath & C_attrsetSubDir)
        Try
            If loadDir.Exists = False Then
                loadDir.Create()
            End If
        Catch ex As Exception
            ' Print error and terminate
            Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("Attribute Filter Set Error", _
                "Could not load attribute set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not attribute filter set directory." & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
            lxdlg_errmsgbox.ShowDialog()
            Return False
        End Try

        lxdlg_loadattrset.InitialDirectory = G_storePath & C_attrsetSubDir
        ' reset filename for open dialog
        lxdlg_loadattrset.FileName = ""

        ' Show the dialog and load the file
        If lxdlg_loadattrset.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            attrSetName = lxdlg_loadattrset.FileName
            Try
                ' try to read and load the file into the attribute set
                oRead = My.Computer.FileSystem.OpenTextFileReader(attrSetName)
                filestring = oRead.ReadToEnd.Trim(" "c, ControlChars.Cr, ControlChars.Lf)
                ' Replace makes one pass, so three line breaks in a row collapse to two and one
                ' empty entry can remain. The second Trim removes breaks left at either end after
                ' the marker is taken out.
                filestring = Replace(Replace(Replace(filestring, "~~objectType~~", ""), vbCrLf + vbCrLf, vbCrLf), vbLf + vbLf, vbLf)
                filestring = filestring.Trim(" "c, ControlChars.Cr, ControlChars.Lf)
                ' Only CRLF separates entries. A file with bare LF line ends becomes one entry.
                attrSet = Split(filestring, vbCrLf)
                Array.Sort(attrSet)
                attrSetName = Replace(attrSetName, G_storePath & C_attrsetSubDir & "\", "")
                ' Same name rule as for column sets: path prefix removed, then the last 4
                ' characters dropped.
                attrSetName = attrSetName.Substring(0, attrSetName.Length - 4)
            Catch ex As Exception
                ' could not read file
                Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("Attribut Filter Set Error", _
                    "Could not load attribute set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not read attribute set file " & attrSetName & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
                lxdlg_errmsgbox.ShowDialog()
                If oRead IsNot Nothing Then oRead.Close()
                Return False
            End Try
            Try
                oRead.Close()
            Catch ex As Exception

            End Try
            ' All done, return True on success
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Fills ctx with the saved attribute sets and shows it only when at least one file exists.
    ''' </summary>
    Sub show_attr_set_pulldown_btn(ctx As ContextMenuStrip, btn As Button, ByVal parentForm As Form)
        ' Read attribute set files from the specific location
        ' If we encounter a error tell him and exit this function
        Dim attrsetDirectory As DirectoryInfo
        Dim attrSetFiles() As IO.FileInfo
        Dim z As Integer
        Try
            attrsetDirectory = New DirectoryInfo(G_storePath & C_attrsetSubDir)
            Try
                If attrsetDirectory.Exists = False Then
                    attrsetDirectory.Create()
                End If
            Catch ex As Exception
                ' Print error and terminate
                Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("Attribute Set Error", _
                    "Could not load attribute filter set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not create column set directory." & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
                lxdlg_errmsgbox.ShowDialog()
                Exit Sub
            End Try
            attrSetFiles = attrsetDirectory.GetFiles("*.txt")
            ' Empty pulldown menue 
            ctx.Items.Clear()
            ' Fill pulldown menu with attribute set names
            If UBound(attrSetFiles) >= 0 Then
                Dim attrsetmenu(UBound(attrSetFiles)) As ToolStripMenuItem
                For z = 0 To UBound(attrSetFiles)
                    attrsetmenu(z) = New ToolStripMenuItem(Replace(attrSetFiles(z).Name, ".txt", ""))
                    attrsetmenu(z).Tag = attrSetFiles(z).FullName
                Next
                ctx.Items.AddRange(attrsetmenu)
                ' As with the column set menu, this one-argument Point gives y = 0, so the menu
                ' opens level with the top of the button.
                ctx.Show(btn, New Point(btn.Width - 20))
            End If
        Catch ex As Exception
            ' Print error and terminate
            Dim lxdlg_errmsgbox As dlg_msgbox = New dlg_msgbox("Attribute Set Error", _
                "Could not load attribute filter set definitions" & vbCrLf & vbCrLf & "Error message was:", "Could not read column set files." & vbCrLf & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 175, 45)
            lxdlg_errmsgbox.ShowDialog()
        End Try
    End Sub

End Module
