' Exports the rows of the main window's list to Excel, XML, LDIF or delimited text, through a
' dialog that edits the shared G_export_* settings and shows a sample image for the current
' combination of settings. Option Compare Text makes every = and <> string test here ignore case,
' which includes the export type and attribute name checks. The export button drives a whole run.
' It opens the target and walks parentLex.lstCache. For each object it builds one merged line
' through line_output and hands that line to add_line_to_output. Attributes checked in the list
' are written to side files through build_outputfile_name and ouput_to_subfile.
' cleanup_output_files is called on every failure exit after the save dialog and at the end, and
' it closes the writers and saves the workbook.
Option Compare Text

Public Class dlg_export_lst

    ' LEX - The LDAP Explorer - Export utilities


    ' Programmwerte
    Private parentLex As lex                                                ' Verweis Auf das Hauptfenster

    ''' <summary>
    ''' Preview images keyed by a string of 0/1 flags, five digits for TXT and XLS and three for XML
    ''' and LDIF, as composed in set_preview. Each table is filled once in the constructor and only
    ''' read afterwards.
    ''' </summary>
    Private previewTXT As New Hashtable
    Private previewXML As New Hashtable
    Private previewLDF As New Hashtable

    ' Output Element
    Dim output As System.IO.StreamWriter = Nothing

    ' Excel Element
    Private xlo = Nothing
    Private xlw = Nothing
    Private xls = Nothing
    ''' <summary>
    ''' Last sheet row written. add_line_to_output increments it before each write. When appending,
    ''' it starts at the number of filled rows found in column A.
    ''' </summary>
    Private xlLine As Integer = 0
    ''' <summary>
    ''' Longest non-empty cell text seen per merged-line position, sized to the column count. It
    ''' sets the column widths before AutoFit runs.
    ''' </summary>
    Private xlRowGeos() As Integer


    ' XMl Element
    Private xmlput As System.Xml.XmlTextWriter
    ''' <summary>
    ''' Display index of the 'Object name' column, recorded while the column map is built.
    ''' </summary>
    Private objNameRow As Integer


    ''' <summary>
    ''' Marks the boundary between column values inside a merged line. add_line_to_output splits on
    ''' it for Excel and replaces it with G_export_separator for text, so a value that contained it
    ''' would be split into extra columns.
    ''' </summary>
    Const VALUESEPARATOR = "\\~~\\"                                          ' Platzhalter bei arrays in einer zeile
    ''' <summary>
    ''' Joins several values of one attribute inside a single column. Excel output turns it into an
    ''' in-cell line break, and text output replaces it with G_export_lineseparator.
    ''' </summary>
    Const MULTISEPARATOR = "\\´`\\"                                          ' Platzhalter bei arrays in einer zeile

    ' Preview Constants
    Const C_binary_str_HEX As String = "HexString output for binary attributes"
    Const C_binary_str_TXTUTF8 As String = "Text with special chars as UTF8 (pure binary always as Base64)"
    Const C_multivalue_str_SINGLE As String = "Multivalued attributes in one single line"
    Const C_multivalue_str_SINGSEP As String = "Multivalued attributes in one single line with separator"
    Const C_multivalue_str_SEP As String = "Multivalued attributes in separate lines"

    ''' <summary>
    ''' Labels that check_buttons puts on the settings menu items, chosen by the matching setting's
    ''' state.
    ''' </summary>
    Const C_extension_str As String = "File extension for attribute files:  "
    Const C_shortnames_str_ON As String = "Short filenames"
    Const C_shortnames_str_OFF As String = "Full DN filenames"
    Const C_relativepath_str_ON As String = "Show realtive paths in parent document"
    Const C_relativepath_str_OFF As String = "Show absolute paths in parent document"
    Const C_sepfiles_str_ON As String = "Store arrays in several files"
    Const C_sepfiles_str_OFF As String = "Store arrays in one single file"
    Const C_extractdns_ON As String = "Extract DNs from attributes"
    Const C_extractdns_OFF As String = "Dont extract DNs from attributes"
    Const C_stripaot_ON As String = "Strip AOT header"
    Const C_stripaot_OFF As String = "Retain AOT header"

    ''' <summary>
    ''' Starts True, so CheckedChanged and click events raised before loading finishes are ignored.
    ''' check_buttons sets it True while it writes control states, so that its own writes do not
    ''' feed back into the settings, and sets it False afterwards.
    ''' </summary>
    Private othersAreChanging As Boolean = True


    ' Grundelemente
    Public Sub New(ByVal parent As lex)
        InitializeComponent()
        parentLex = parent

        ' TXT/XLS keys read left to right as file links (16), multiline (8), multi (4), hex (2)
        ' and header (1). Where the multi digit is 0 the multiline digit makes no difference, so
        ' 00000 and 01000 share one image, as do the other such pairs.
        previewTXT.Add("00000", My.Resources.export_0x000)
        previewTXT.Add("00001", My.Resources.export_0x001)
        previewTXT.Add("00010", My.Resources.export_0x010)
        previewTXT.Add("00011", My.Resources.export_0x011)
        previewTXT.Add("00100", My.Resources.export_00100)
        previewTXT.Add("00101", My.Resources.export_00101)
        previewTXT.Add("00110", My.Resources.export_00110)
        previewTXT.Add("00111", My.Resources.export_00111)

        previewTXT.Add("01000", My.Resources.export_0x000)
        previewTXT.Add("01001", My.Resources.export_0x001)
        previewTXT.Add("01010", My.Resources.export_0x010)
        previewTXT.Add("01011", My.Resources.export_0x011)
        previewTXT.Add("01100", My.Resources.export_01100)
        previewTXT.Add("01101", My.Resources.export_01101)
        previewTXT.Add("01110", My.Resources.export_01110)
        previewTXT.Add("01111", My.Resources.export_01111)

        previewTXT.Add("10000", My.Resources.export_1x000)
        previewTXT.Add("10001", My.Resources.export_1x001)
        previewTXT.Add("10010", My.Resources.export_1x010)
        previewTXT.Add("10011", My.Resources.export_1x011)
        previewTXT.Add("10100", My.Resources.export_10100)
        previewTXT.Add("10101", My.Resources.export_10101)
        previewTXT.Add("10110", My.Resources.export_10110)
        previewTXT.Add("10111", My.Resources.export_10111)

        previewTXT.Add("11000", My.Resources.export_1x000)
        previewTXT.Add("11001", My.Resources.export_1x001)
        previewTXT.Add("11010", My.Resources.export_1x010)
        previewTXT.Add("11011", My.Resources.export_1x011)
        previewTXT.Add("11100", My.Resources.export_11100)
        previewTXT.Add("11101", My.Resources.export_11101)
        previewTXT.Add("11110", My.Resources.export_11110)
        previewTXT.Add("11111", My.Resources.export_11111)

        ' XML and LDIF keys use three digits: file links (4), then multi for XML or ldapadd for
        ' LDIF (2), then hex (1).
        previewXML.Add("000", My.Resources.expxml_000)
        previewXML.Add("001", My.Resources.expxml_001)
        previewXML.Add("010", My.Resources.expxml_010)
        previewXML.Add("011", My.Resources.expxml_011)
        previewXML.Add("100", My.Resources.expxml_100)
        previewXML.Add("101", My.Resources.expxml_101)
        previewXML.Add("110", My.Resources.expxml_110)
        previewXML.Add("111", My.Resources.expxml_111)

        previewLDF.Add("000", My.Resources.expldf_000)
        previewLDF.Add("001", My.Resources.expldf_001)
        previewLDF.Add("010", My.Resources.expldf_010)
        previewLDF.Add("011", My.Resources.expldf_011)
        previewLDF.Add("100", My.Resources.expldf_100)
        previewLDF.Add("101", My.Resources.expldf_101)
        previewLDF.Add("110", My.Resources.expldf_110)
        previewLDF.Add("111", My.Resources.expldf_111)


    End Sub

    ' Dialog Load
    Private Sub dlg_export_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Form positionieren
        Me.Location = New Point(parentLex.Location.X + (parentLex.Width / 2) - (Me.Width / 2), parentLex.Location.Y + (parentLex.Height / 2) - (Me.Height / 2))

        ' Exporttypen vorbereiten
        btn_xls.Checked = (G_export_type = "XLS")
        ' Each format button is checked and shown in colour only when it matches G_export_type,
        ' and every other button gets its grey image. The field separator combo is shown only for
        ' text output.
        btn_xls.Image = IIf(G_export_type = "XLS", My.Resources.Cmd_ExcelFile, My.Resources.Cmd_ExcelFile_Grey)
        btn_xml.Checked = (G_export_type = "XML")
        btn_xml.Image = IIf(G_export_type = "XML", My.Resources.Cmd_XMLFile, My.Resources.Cmd_XMLFile_Grey)
        btn_ldif.Checked = (G_export_type = "LDIF")
        btn_ldif.Image = IIf(G_export_type = "LDIF", My.Resources.Cmd_LDIF, My.Resources.Cmd_LDIFGrey)
        btn_txt.Checked = (G_export_type = "TXT")
        btn_txt.Image = IIf(G_export_type = "TXT", My.Resources.Cmd_TxtFile, My.Resources.Cmd_TxtFile_Grey)
        cmb_separator.Visible = (G_export_type = "TXT")
        cmb_separator.Text = G_export_separator
        check_buttons()

        ' Elternschaft
        parentLex.Enabled = False
        ' The main window stays disabled and holds a reference to this dialog while it is open.
        ' FormClosing undoes both.
        parentLex.childDlg = Me

        ' Preview einsetzen
        set_preview()

        ' From here on, user changes to the check boxes update the G_export_* settings.
        othersAreChanging = False

    End Sub

    ' Dialog Closing
    Private Sub dlg_export_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        ' The main window is restored before this form goes away. It is re-enabled and its child
        ' link cleared, and TopMost is set briefly so that Focus brings it to the front. The list
        ' then gets focus unless attShowTrvItem is set.
        parentLex.Enabled = True
        parentLex.childDlg = Nothing
        parentLex.TopMost = True
        parentLex.Focus()
        If parentLex.attShowTrvItem = False Then parentLex.lst.Focus()
        parentLex.TopMost = False

        ' Excel VErbindung freigeben
        If Not IsNothing(xlo) Then
            Try
                xlo.DisplayAlerts = False
                xlo.Quit()
            Catch ex As Exception
            End Try
            xlo = Nothing
        End If
    End Sub

    ' Keydown
    Private Sub dlg_export_lst_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' F1 opens the online help for this dialog through mod_helper.
            Case Keys.F1 : mod_helper.online_help(Me, 112010000)
        End Select
    End Sub

    ' Aufklappliste einklappen
    Private Sub dlg_export_somewhere_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click, pnl_preview.Click, stp_type.Click, pic.Click, lbl_preview_bottom.Click
        ' Clicking anywhere else on the form folds the attribute checklist back into the summary
        ' combo.
        close_checklist()
    End Sub
    Private Sub chl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chl.KeyDown
        ' Escape or Enter also closes the list and refreshes the preview, since the linked
        ' attributes change the file-link flag of the preview key.
        If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Enter Then
            close_checklist()
            set_preview()
        End If
    End Sub

    ' Dialog Schließen
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        close_checklist()
        Me.Close()
    End Sub


    ' Export Button Pushed
    Private Sub btn_export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_export.Click

        ' Temporäre Variablen
        Dim attname As String
        ' Maps each column's DisplayIndex to its column index. Because the list is sorted,
        ' iterating its keys visits the columns in on-screen order.
        Dim attnames As New Collections.SortedList
        Dim attShift As String = ""
        Dim folder As String = ""
        Dim colhead As Integer
        Dim exportMerge As String

        Dim lineIdx As Integer
        Dim lineColumn As Integer
        Dim typeColumn As Integer

        Dim lineEntry As String
        ' Set by ouput_to_subfile when an attribute went into several numbered files. In that case
        ' the folder is linked instead of a file.
        Dim manyFiles As Boolean = False
        ' Records the 1-based sheet columns that received side-file paths. Once all rows are
        ' written, the cells in these columns are turned into hyperlinks.
        Dim hashAttLinks As New Hashtable
        ' Set by line_output when it returned Base64. LDIF needs it to write the double colon
        ' after the attribute name.
        Dim wasBase64 As Boolean = False

        ' Ausklappliste einklappen + preview refreshen
        close_checklist()
        ' The checklist is folded away before the save dialog opens.
        set_preview()

        Select Case G_export_type
            Case "XLS"
                Try
                    ' Reuses a running Excel instance when one exists, and otherwise starts one.
                    ' If neither works, the XLS button is unchecked and disabled, the text button
                    ' is checked, and the run stops before any file is touched.
                    xlo = GetObject(, "Excel.Application")
                Catch
                    Try
                        xlo = CreateObject("Excel.Application")
                    Catch
                        Dim msg As New dlg_msgbox("Export Error", "Could not find an installed Excel application on this machine", "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, parentLex, 325, 110, 60)
                        msg.ShowDialog()
                        btn_xls.Checked = False
                        btn_xls.Enabled = False
                        btn_txt.Checked = True
                        Exit Sub
                    End Try
                End Try

                Dim shortVersion As Integer
                Try
                    ' The major part of Excel's Version string picks the file format. For example,
                    ' '12.0' splits to 12, which is not below 12, so the .xlsx filter is used. Any
                    ' failure to read the version falls back to 10 and the .xls filter.
                    shortVersion = Split(xlo.Version, ".")(0)
                Catch ex As Exception
                    shortVersion = 10
                End Try

                If shortVersion < 12 Then
                    dlg_save.Filter = "Excel files|*.xls|All files|*.*"
                    dlg_save.DefaultExt = "xls"
                Else
                    dlg_save.Filter = "Excel files|*.xlsx|All files|*.*"
                    dlg_save.DefaultExt = "xlsx"
                End If

            Case "XML"
                dlg_save.Filter = "XML files|*.xml|All files|*.*"
                dlg_save.DefaultExt = "xml"
                dlg_save.OverwritePrompt = True

            Case "LDIF"
                dlg_save.Filter = "LDIF Files|*.ldif|All files|*.*"
                dlg_save.DefaultExt = "txt"

            Case "TXT"
                dlg_save.Filter = "Text Files|*.txt|CSV Files|*.csv|All files|*.*"
                dlg_save.DefaultExt = "txt"

        End Select
        ' No overwrite prompt is shown when appending, because the chosen file is meant to be
        ' extended. XML never appends, so it always prompts.
        dlg_save.OverwritePrompt = Not (G_export_append And Not G_export_type = "XML")

        ' Dateiname eingeben
        If dlg_save.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        Me.Update()
        Me.Refresh()
        Dim mainOutputFileName As String = dlg_save.FileName
        ' Whether the chosen file already existed decides between appending and replacing. It also
        ' decides whether a header row is written.
        Dim outputExists As Boolean = My.Computer.FileSystem.FileExists(mainOutputFileName)


        ' Output Datei anlegen
        Try
            Select Case G_export_type
                Case "XLS"


                    Try

                        ' Open existing file
                        If outputExists And G_export_append Then
                            ' Appends to an existing workbook. Its first sheet is used, and rows
                            ' are counted down column A until the first empty cell. For example,
                            ' with a header and 40 objects in rows 1 to 41, xlLine ends at 41,
                            ' colhead becomes 42, and new rows start at 42.
                            xlo.Workbooks.Open(mainOutputFileName)

                            ' Hole das letzte verwendete Worksheet
                            xlw = xlo.Workbooks(1)
                            xls = xlw.Sheets(1)

                            ' Zähle die zeilen
                            xlLine = 0
                            While xlw.Sheets(1).Cells(xlLine + 1, 1).Value <> ""
                                xlLine = xlLine + 1
                            End While

                            ' Ausgabe ab dort weiterführen
                            colhead = xlLine + 1
                            ' Exit Select skips creating a new workbook.
                            Exit Select
                        End If

                        ' Delete existing file
                        If outputExists Then
                            ' Replacing means deleting the old file first, so that SaveAs below
                            ' does not meet an existing file. If the file cannot be deleted, the
                            ' export ends.
                            Try
                                My.Computer.FileSystem.DeleteFile(mainOutputFileName)
                            Catch ex As Exception
                                Dim msg2 As New dlg_msgbox("Export Error", "Could not replace export file " & dlg_save.FileName, ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 385, 180, 55)
                                msg2.ShowDialog()
                                cleanup_output_files()
                                Exit Sub

                            End Try

                        End If

                        ' Create File
                        colhead = 1
                        ' The new workbook is saved under the chosen name at once, so the Save
                        ' call in cleanup_output_files writes to that file.
                        xlw = xlo.Workbooks.Add
                        xlw.SaveAs(mainOutputFileName)
                        ' Sheets are deleted from the higher index down, so deleting one does not
                        ' shift the index of the next. Sheet 1 remains and receives all rows.
                        xlw.Sheets(3).Delete()                  ' Delete 3rd sheet
                        xlw.Sheets(2).Delete()                  ' Delete 2nd sheet
                        xlw.Sheets(1).Name = "Directory Objects"    ' Name sheet
                        xls = xlw.Sheets(1)

                        Exit Select

                    Catch ex As Exception
                        Dim msg2 As New dlg_msgbox("Export Error", "An error occurred in Excel automation.", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 385, 180, 55)
                        msg2.ShowDialog()

                        cleanup_output_files()
                        Exit Sub

                    End Try

                Case "XML"

                    ' Kopfdaten
                    xmlput = New System.Xml.XmlTextWriter(mainOutputFileName, Nothing)
                    ' Indented output. The root DirectoryObjectList element stays open for the
                    ' whole run and is closed in cleanup_output_files.
                    xmlput.Formatting = System.Xml.Formatting.Indented

                    xmlput.WriteStartDocument()
                    xmlput.WriteComment("LEX - The LDAP Explorer 1.3.006: Directory export data")
                    xmlput.WriteStartElement("DirectoryObjectList")

                Case "TXT", "LDIF"
                    ' TXT and LDIF share one UTF-8 StreamWriter. It appends when G_export_append
                    ' is set and overwrites otherwise.
                    output = New System.IO.StreamWriter(mainOutputFileName, G_export_append, System.Text.Encoding.UTF8)

            End Select
        Catch ex As Exception
            Dim msg3 As New dlg_msgbox("Export Error", "Could open export file " & dlg_save.FileName, ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 385, 180, 55)
            msg3.ShowDialog()
            cleanup_output_files()
            Exit Sub
        End Try


        ' Dateien anlegen für Directory
        If chl.CheckedItems.Count > 0 Then

            ' Directory anlegen
            If InStr(dlg_save.FileName, ".", CompareMethod.Text) = 0 Then

                ' The side-file folder is named after the main file. Without a dot in the name,
                ' _attribute_files is appended. Otherwise the extension is cut off, so
                ' C:\out\export.txt gives the folder C:\out\export\.
                folder = mainOutputFileName & "_attribute_files"

            Else
                folder = Strings.Left(mainOutputFileName, InStrRev(mainOutputFileName, ".", , CompareMethod.Text) - 1)

            End If

            ' build_outputfile_name strips backslashes from the names it builds and then puts this
            ' folder in front, so the folder must end in a backslash.
            If Strings.Right(folder, 1) <> "\" Then
                folder = folder & "\"
            End If
            ' An existing folder is wiped only after the user confirms, and only when not
            ' appending. In append mode its files are extended instead.
            If System.IO.Directory.Exists(folder) And Not (G_export_append And Not G_export_type = "XML") Then
                Dim msg As New dlg_msgbox("Object Export", "Directory " & folder & " already exists." & vbNewLine & "Do you want to replace its current content?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, False, False, Me, 385, 120, 55)
                If msg.ShowDialog() = Windows.Forms.DialogResult.No Then
                    cleanup_output_files()
                    Exit Sub
                End If
                Me.Update()
                Me.Refresh()

                Try
                    My.Computer.FileSystem.DeleteDirectory(folder, FileIO.DeleteDirectoryOption.DeleteAllContents)

                Catch ex As Exception
                    Dim msg2 As New dlg_msgbox("Export Error", "Directory " & folder & " could not be wiped.", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 385, 180, 55)
                    msg2.ShowDialog()
                    cleanup_output_files()
                    Exit Sub
                End Try

            End If

            System.IO.Directory.CreateDirectory(folder)

        End If

        ' Statusbar vorbereiten
        Dim objIdx As Integer
        ' The progress bar and status label are shown for the run and hidden again by
        ' cleanup_output_files.
        pgb_status.Visible = True
        lbl_status.Visible = True
        pgb_status.Maximum = parentLex.lst.Items.Count
        pgb_status.Value = 0
        lbl_status.Update()
        Me.Update()                    'Force repaint of modified form.
        Me.Refresh()
        Me.Cursor = Cursors.WaitCursor
        ' Export and Cancel are disabled during the run, and cleanup_output_files enables them
        ' again.
        btn_export.Enabled = False
        btn_cancel.Enabled = False

        ' One width slot per list column. attnames follows the on-screen order, so a column
        ' dragged to the front has DisplayIndex 0 and is written first.
        ReDim xlRowGeos(parentLex.lst.Columns.Count - 1)
        For lineColumn = 0 To parentLex.lst.Columns.Count - 1

            ' Column Tag holds the attribute name used for matching, while the header Text is used
            ' in a few places below.
            attname = CStr(parentLex.lst.Columns.Item(lineColumn).Tag)     'Weird but valid Hack to get LDAP attrib name
            xlRowGeos(lineColumn) = 0
            attnames.Add(parentLex.lst.Columns.Item(lineColumn).DisplayIndex, lineColumn)

            ' The two pseudo columns are remembered so later steps can treat them as plain text.
            If attname = "Object name" Then
                objNameRow = parentLex.lst.Columns.Item(lineColumn).DisplayIndex
            ElseIf attname = "Object type" Then
                typeColumn = lineColumn
            End If

        Next

        ' Header ausgeben
        If G_export_header And Not (G_export_append And outputExists) _
            And G_export_type <> "XML" And G_export_type <> "LDIF" Then

            ' A header row is written only for TXT and XLS, and not when appending to a file that
            ' already exists.
            exportMerge = ""
            For Each lineIdx In attnames.Keys
                ' The last display index gets no separator. With three columns the header is
                ' name0, separator, name1, separator, name2, which splits back into exactly three
                ' cells.
                attShift = IIf(lineIdx = attnames.Count - 1, "", VALUESEPARATOR)
                exportMerge = exportMerge & parentLex.lst.Columns.Item(attnames(lineIdx)).Tag & attShift
            Next


            If Not add_line_to_output(exportMerge) Then
                cleanup_output_files()
                Exit Sub
            End If
            If G_export_type = "XLS" Then
                ' colhead moves past the header, so hyperlinks start on the first data row.
                colhead = colhead + 1

                Try
                    ' Makes the header row bold, and freezes the panes below it by selecting row 2
                    ' before setting FreezePanes.
                    xls.Rows("1:1").Font.Bold = True
                    xls.Rows("2:2").Select()
                    xlo.ActiveWindow.FreezePanes = True

                Catch ex As Exception
                    Dim msg As New dlg_msgbox("Export Error", "An error occurred in Excel automation.", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 385, 180, 55)
                    msg.ShowDialog()
                    cleanup_output_files()
                    Exit Sub
                End Try
            End If

        End If
        ' Shared across all objects, so short side-file names stay unique for the whole run.
        Dim multiFilesCreated As New Hashtable

        ' Daten ausgeben
        For objIdx = 0 To parentLex.lstCache.Count - 1

            ' Each lstCache entry wraps a list item in sortItem. Its subitems follow the list
            ' columns, and its Tag is written as the object's DN.
            Dim objItem As ListViewItem = CType(parentLex.lstCache.Item(objIdx), LstSortWrapper).sortItem

            pgb_status.Value = objIdx
            ' DoEvents lets the progress bar repaint between objects. Export and Cancel are
            ' disabled, so those buttons cannot start the loop again.
            My.Application.DoEvents()

            Select Case G_export_type
                Case "XLS", "TXT"

                    ' Set when an array column holds only value 0, so that continuation rows with
                    ' the remaining values follow this line.
                    Dim isMultiLine As Boolean = False
                    exportMerge = ""

                    For Each lineIdx In attnames.Keys

                        lineColumn = attnames(lineIdx)

                        ' Single Trenner
                        attShift = IIf(lineIdx = attnames.Count - 1, "", VALUESEPARATOR)

                        ' Einzeiliger Block
                        If objItem.SubItems(lineColumn).Text = "" Then
                            ' An empty cell keeps its column position by adding just the
                            ' separator.
                            exportMerge = exportMerge & attShift

                        Else

                            attname = CStr(parentLex.lst.Columns.Item(lineColumn).Tag)
                            ' An attribute checked in the list goes to side files. Its cell gets
                            ' the path of the file, or of the folder when several numbered files
                            ' were made.
                            If chl.CheckedItems.Contains(attname) Then


                                ' Mehrblättrige Ausgabe
                                Dim outputFile As String = build_outputfile_name(folder, objItem.Tag, attname, G_export_shortname, multiFilesCreated)
                                If Not ouput_to_subfile(outputFile, objItem, lineColumn, attname, lineColumn = typeColumn, G_export_arraysep, manyFiles) Then
                                    cleanup_output_files()
                                    Exit Sub
                                End If
                                exportMerge = exportMerge & build_subfile_link(IIf(manyFiles, folder, outputFile), mainOutputFileName) & attShift

                                ' lineIdx + 1 turns the 0-based display position into the 1-based
                                ' sheet column used by Hyperlinks.Add later.
                                If Not (hashAttLinks.ContainsKey(lineIdx + 1)) Then
                                    hashAttLinks.Add(lineIdx + 1, 0)
                                End If

                            Else

                                ' Arrays
                                If InStr(objItem.SubItems(lineColumn).Text, "_______ [ARRAY] _______", CompareMethod.Text) > 0 Then

                                    ' An array subitem carries the marker in its Text and its
                                    ' values in Tag. With multi on, multiline joins all values
                                    ' into this cell, and otherwise only value 0 goes here and
                                    ' isMultiLine asks for continuation rows. With multi off, the
                                    ' preformatted list text is copied as it is.
                                    If G_export_multi Then
                                        If G_export_multiline Then

                                            ' In eigene Zeile auszugeben
                                            For fieldCnt As Integer = 0 To objItem.SubItems(lineColumn).Tag.Length - 1

                                                ' For example, three values a, b and c become a,
                                                ' MULTISEPARATOR, b, MULTISEPARATOR, c, with no
                                                ' separator after the last value.
                                                exportMerge = exportMerge & line_output(objItem.SubItems(lineColumn), fieldCnt, False, False, False, False, attname, wasBase64) _
                                                    & IIf(fieldCnt <> objItem.SubItems(lineColumn).Tag.Length - 1, MULTISEPARATOR, "")

                                            Next
                                            exportMerge = exportMerge & attShift


                                        Else

                                            ' In eigene Zeile auszugeben, auch wenns nur ein  Element ist
                                            exportMerge = exportMerge & line_output(objItem.SubItems(lineColumn), 0, False, False, False, False, attname, wasBase64) & attShift
                                            isMultiLine = True

                                        End If

                                    Else

                                        ' Vorformatierte Liste
                                        exportMerge = exportMerge & objItem.SubItems(lineColumn).Text & attShift

                                    End If


                                Else

                                    ' Column 0 and the type column use the visible text rather
                                    ' than the Tag values.
                                    lineEntry = line_output(objItem.SubItems(lineColumn), 0, lineColumn = typeColumn Or lineColumn = 0, False, False, False, attname, wasBase64)

                                    If G_export_type = "XLS" Then
                                        ' line_output turned line breaks into the two characters
                                        ' backslash and n. For Excel these become real in-cell
                                        ' breaks again.
                                        lineEntry = Replace(lineEntry, "\n", Chr(10))
                                    End If

                                    exportMerge = exportMerge & lineEntry & attShift

                                End If
                            End If
                        End If
                    Next

                    ' Fertig mit der Zeile - ausgeben
                    If Not add_line_to_output(exportMerge) Then
                        cleanup_output_files()
                        Exit Sub
                    End If

                    ' Mehrzeilige Array Erweiterung
                    If isMultiLine Then

                        ' Wiederhole die Zeile solange
                        Dim endLoop As Boolean = False
                        ' Continuation rows. lineIdx now counts the value index, starting at 1.
                        ' Each row repeats the object name in column 0, writes value lineIdx of
                        ' every array column that still has one, and leaves other columns empty.
                        ' With arrays of 3 and 2 values, rows are added for indexes 1 and 2, and
                        ' index 3 finds nothing and ends the loop.
                        lineIdx = 0
                        attShift = VALUESEPARATOR
                        While endLoop = False

                            exportMerge = ""
                            endLoop = True

                            ' Mehrzeilige Ausgabe von Arrays
                            lineIdx = lineIdx + 1
                            For Each lineIdx2 As Integer In attnames.Keys

                                lineColumn = attnames(lineIdx2)
                                attShift = IIf(lineIdx2 = attnames.Count - 1, "", VALUESEPARATOR)

                                attname = CStr(parentLex.lst.Columns.Item(lineColumn).Tag)
                                If lineColumn = 0 Then

                                    ' ObjName Column: immer grösser als index auch ohne array
                                    exportMerge = exportMerge & objItem.SubItems(0).Text & attShift

                                ElseIf InStr(objItem.SubItems(lineColumn).Text, "_______ [ARRAY] _______", CompareMethod.Text) > 0 Then

                                    If lineIdx > objItem.SubItems(lineColumn).Tag.Length - 1 Then

                                        ' höherer Idx als das array kann haben - Spalte freihalten
                                        exportMerge = exportMerge & attShift

                                    Else

                                        ' Line Output; ein Feld hat Ausgabe - Loop fortsetzen
                                        exportMerge = exportMerge & line_output(objItem.SubItems(lineColumn), lineIdx, False, False, False, False, attname, wasBase64) & attShift
                                        endLoop = False

                                    End If
                                Else

                                    ' Beliebiges einzeiliges Feld - Spalte freihalten
                                    exportMerge = exportMerge & attShift

                                End If
                            Next

                            ' zeile ausgeben, sobald ein Feld hatte
                            If endLoop = False Then
                                If Not add_line_to_output(exportMerge) Then
                                    cleanup_output_files()
                                    Exit Sub
                                End If

                            End If
                        End While
                    End If

                Case "XML", "LDIF"

                    ' Kopfdaten
                    If G_export_type = "XML" Then
                        ' Each object becomes a DirectoryObject element with a DN child and a
                        ' Values element. Values gets one child per attribute and stays open,
                        ' together with DirectoryObject, until after the attribute loop.
                        xmlput.WriteStartElement("DirectoryObject")
                        xmlput.WriteStartElement("DN")
                        xmlput.WriteString(objItem.Tag)
                        xmlput.WriteEndElement()

                        xmlput.WriteStartElement("Values")

                    ElseIf G_export_type = "LDIF" Then
                        ' Starts an LDIF record with the DN line.
                        If Not add_line_to_output("dn: " & objItem.Tag) Then
                            cleanup_output_files()
                            Exit Sub
                        End If

                        ' With ldapadd set, the record is written as an add change. If no list
                        ' column carries objectClass, the item's ToolTipText is written as the
                        ' objectClass line.
                        If G_export_ldapadd Then
                            If Not add_line_to_output("changetype: add") Then
                                cleanup_output_files()
                                Exit Sub
                            End If
                            Dim ocPresent As Boolean = False
                            For col As Integer = 0 To parentLex.lst.Columns.Count - 1
                                If parentLex.lst.Columns(col).Tag = "objectClass" Then
                                    ocPresent = True
                                    Exit For
                                End If
                            Next
                            If ocPresent = False Then
                                If Not add_line_to_output("objectClass: " & objItem.ToolTipText) Then
                                    cleanup_output_files()
                                    Exit Sub
                                End If
                            End If

                        End If
                    End If

                    For Each lineIdx In attnames.Keys
                        lineColumn = attnames(lineIdx)
                        attname = CStr(parentLex.lst.Columns.Item(lineColumn).Tag)
                        Dim attributePureValid As Boolean = True

                        ' LDIF Special Treatments
                        If G_export_type = "LDIF" Then
                            ' LDIF skips the pseudo columns for object name and type, and maps the
                            ' other header names through lst_headerattr_name.
                            If attname = "Object name" Or attname = "Object type" Then
                                attributePureValid = False
                            Else
                                attname = lst_headerattr_name(attname)
                            End If

                        End If

                        ' Einzeiliger Block
                        If objItem.SubItems(lineColumn).Text <> "" Then

                            If attributePureValid Then

                                ' Korrekten anfang bestimmen
                                If G_export_type = "XML" Then
                                    ' The element is named after the attribute with spaces
                                    ' removed. It is closed only after add_line_to_output has
                                    ' written the value into it.
                                    xmlput.WriteStartElement(Replace(attname, " ", ""))
                                    exportMerge = ""
                                ElseIf chl.CheckedItems.Contains(attname) Then

                                    exportMerge = attname & ":< file://"

                                Else
                                    exportMerge = attname & ": "

                                End If

                                ' Mehrblättrige Ausgabe
                                If chl.CheckedItems.Contains(attname) Then

                                    Dim outputFile As String = build_outputfile_name(folder, objItem.Tag, parentLex.lst.Columns.Item(lineColumn).Text, G_export_shortname, multiFilesCreated)
                                    ' In LDIF the arraysep argument is forced True, so every value
                                    ' of a linked attribute gets its own file.
                                    If Not ouput_to_subfile(outputFile, objItem, lineColumn, attname, lineColumn = typeColumn, G_export_arraysep Or G_export_type = "LDIF", manyFiles) Then
                                        cleanup_output_files()
                                        Exit Sub
                                    End If
                                    exportMerge = exportMerge & build_subfile_link(IIf(manyFiles, folder, outputFile), mainOutputFileName)

                                Else

                                    ' Arrays
                                    If InStr(objItem.SubItems(lineColumn).Text, "_______ [ARRAY] _______", CompareMethod.Text) > 0 Then

                                        ' Each value except the last is written and closed at
                                        ' once. In XML it becomes its own element: the first
                                        ' reuses the element opened above, and later ones are
                                        ' named from the column header text. In LDIF it becomes a
                                        ' full attr: value line. The last value stays in
                                        ' exportMerge for the common write and close steps below.
                                        If G_export_multi Or G_export_type = "LDIF" Then
                                            ' In eigene Zeile n, eine nach der Anderen + closing tag
                                            For fieldIdx As Integer = 0 To objItem.SubItems(lineColumn).Tag.Length - 1

                                                If G_export_type = "XML" Then
                                                    If fieldIdx > 0 Then
                                                        xmlput.WriteStartElement(Replace(parentLex.lst.Columns.Item(lineColumn).Text, " ", ""))
                                                    End If


                                                    If fieldIdx < objItem.SubItems(lineColumn).Tag.Length - 1 Then
                                                        xmlput.WriteString(line_output(objItem.SubItems(lineColumn), fieldIdx, False, False, True, False, attname, wasBase64))
                                                        xmlput.WriteEndElement()

                                                    Else
                                                        exportMerge = exportMerge & line_output(objItem.SubItems(lineColumn), fieldIdx, False, False, True, False, attname, wasBase64)

                                                    End If

                                                Else 'LDIF

                                                    If fieldIdx < objItem.SubItems(lineColumn).Tag.Length - 1 Then

                                                        ' LDIF mergen und Zeile ausgeben
                                                        Dim mergeString As String = line_output(objItem.SubItems(lineColumn), fieldIdx, False, False, True, False, attname, wasBase64)
                                                        ' wasBase64 turns the prefix into attr:: for this
                                                        ' line only.
                                                        If Not add_line_to_output(attname & IIf(wasBase64, ":", "") & ": " & mergeString) Then
                                                            cleanup_output_files()
                                                            Exit Sub
                                                        End If

                                                    Else
                                                        exportMerge = exportMerge & line_output(objItem.SubItems(lineColumn), fieldIdx, False, False, True, False, attname, wasBase64)

                                                        ' LDIF Binary
                                                        If wasBase64 Then
                                                            ' Only the first colon, the one after the attribute
                                                            ' name, is doubled, so 'photo: ' becomes 'photo:: '.
                                                            ' Colons inside the value are left as they are.
                                                            exportMerge = Replace(exportMerge, ":", "::", 1, 1, CompareMethod.Text)
                                                        End If


                                                    End If

                                                End If

                                            Next

                                        Else
                                            ' Vorformatierte Liste
                                            exportMerge = exportMerge & objItem.SubItems(lineColumn).Text

                                        End If


                                    Else
                                        ' With base64 set, binary values come back as Base64 in
                                        ' XML, and line breaks are replaced because format is
                                        ' False.
                                        exportMerge = exportMerge & line_output(objItem.SubItems(lineColumn), 0, lineColumn = typeColumn Or lineColumn = 0, False, True, False, attname, wasBase64)

                                        ' LDIF Binary
                                        If wasBase64 And G_export_type = "LDIF" Then
                                            exportMerge = Replace(exportMerge, ":", "::", 1, 1, CompareMethod.Text)
                                        End If


                                    End If
                                End If

                                If Not add_line_to_output(exportMerge) Then
                                    cleanup_output_files()
                                    Exit Sub
                                End If

                                ' Closes the attribute element opened at the start of this
                                ' attribute.
                                If G_export_type = "XML" Then xmlput.WriteEndElement()

                            End If

                        End If

                    Next

                    If G_export_type = "XML" Then
                        ' Closes Values first and then DirectoryObject.
                        xmlput.WriteEndElement()
                        xmlput.WriteEndElement()
                    ElseIf G_export_type = "LDIF" Then
                        ' A blank line ends the LDIF record.
                        If Not add_line_to_output("") Then
                            cleanup_output_files()
                            Exit Sub
                        End If
                    End If
            End Select


        Next

        ' XLS Dateien schließen
        Select Case G_export_type
            Case "XLS"

                Try
                    ' objIdx is reused here as the sheet column. Each recorded column gets
                    ' hyperlinks on every data row from colhead to xlLine, and each link's address
                    ' is the cell's own text.
                    For Each objIdx In hashAttLinks.Keys

                        For lineIdx = colhead To xlLine

                            xls.Hyperlinks.Add(Anchor:=xls.Cells(lineIdx, objIdx), Address:=xls.Cells(lineIdx, objIdx).Value)
                        Next
                    Next

                    xls.Cells.Select()
                    ' The whole sheet is set to Arial 8, and the given vertical alignment value is
                    ' applied to all cells.
                    xlo.Selection.Font.Name = "Arial"
                    xlo.Selection.Font.Size = 8
                    xlo.Selection.VerticalAlignment = -4160

                    ' xlRow turns the 1-based column number into a range such as 'AB:AB'. The
                    ' width is first set from the longest text seen and then AutoFit runs. Each
                    ' step has its own Try, so one failing column does not stop the rest.
                    For lineColumn = 0 To UBound(xlRowGeos)
                        Try
                            xls.Columns(xlRow(lineColumn + 1)).ColumnWidth = xlRowGeos(lineColumn)
                        Catch
                        End Try
                        Try
                            xls.Columns(xlRow(lineColumn + 1)).EntireColumn.AutoFit()
                        Catch
                        End Try
                    Next

                    If G_export_header Then
                        xls.Cells.Select()
                        ' With a header, an AutoFilter is put over the sheet and the window
                        ' scrolls to row 2.
                        xlo.Selection.Autofilter()
                        xlo.ActiveWindow.ScrollRow = 2


                    End If

                    xls.Cells(1, 1).Select()
                Catch ex As Exception
                    Dim dlg As New dlg_msgbox("Export Error", "An error occurred in Excel automation.", ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 385, 180, 55)
                    dlg.ShowDialog()
                    cleanup_output_files()
                    Exit Sub
                End Try

        End Select

        ' On success the same cleanup runs as on failure, and then the dialog closes.
        cleanup_output_files()

        Me.Close()

    End Sub

    ' Moduswechsel
    Private Sub btn_type_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_txt.Click, btn_xls.Click, btn_xml.Click, btn_ldif.Click     'ClickEventHandler for my 4 ToolStripButtons
        ' The clicked button sets G_export_type, and any sender other than XLS, XML or LDIF
        ' selects text.
        close_checklist()
        If sender.Equals(btn_xls) Then
            G_export_type = "XLS"
        ElseIf sender.Equals(btn_xml) Then
            G_export_type = "XML"
        ElseIf sender.Equals(btn_ldif) Then
            G_export_type = "LDIF"
        Else
            G_export_type = "TXT"
        End If

        btn_xls.Checked = (G_export_type = "XLS")
        btn_xls.Image = IIf(G_export_type = "XLS", My.Resources.Cmd_ExcelFile, My.Resources.Cmd_ExcelFile_Grey)
        btn_xml.Checked = (G_export_type = "XML")
        btn_xml.Image = IIf(G_export_type = "XML", My.Resources.Cmd_XMLFile, My.Resources.Cmd_XMLFile_Grey)
        btn_ldif.Checked = (G_export_type = "LDIF")
        btn_ldif.Image = IIf(G_export_type = "LDIF", My.Resources.Cmd_LDIF, My.Resources.Cmd_LDIFGrey)
        btn_txt.Checked = (G_export_type = "TXT")
        cmb_separator.Visible = (G_export_type = "TXT")
        btn_txt.Image = IIf(G_export_type = "TXT", My.Resources.Cmd_TxtFile, My.Resources.Cmd_TxtFile_Grey)
        ' check_buttons derives every dependent control from the new type before the preview image
        ' is swapped.
        check_buttons()

        set_preview()

    End Sub

    ' Checkbox geändert
    Private Sub chk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_append.CheckedChanged, chk_header.CheckedChanged, chk_hex.CheckedChanged, chk_ldapadd.CheckedChanged, chk_multi.CheckedChanged, chk_multiline.CheckedChanged
        ' Ignored while check_buttons is writing the boxes, since otherwise its writes would feed
        ' back into the settings it reads from.
        If othersAreChanging Then Exit Sub

        close_checklist()

        If sender.Equals(chk_append) Then
            G_export_append = chk_append.Checked
        ElseIf sender.Equals(chk_header) Then
            G_export_header = chk_header.Checked
        ElseIf sender.Equals(chk_hex) Then
            G_export_hex = chk_hex.Checked
        ElseIf sender.Equals(chk_ldapadd) Then
            G_export_ldapadd = chk_ldapadd.Checked
        ElseIf sender.Equals(chk_multi) Then
            ' The multi box is inverted: checked means G_export_multi is False. This matches
            ' check_buttons, which sets the box to Not G_export_multi.
            G_export_multi = Not chk_multi.Checked
        ElseIf sender.Equals(chk_multiline) Then
            G_export_multiline = chk_multiline.Checked
        End If

        check_buttons()
        set_preview()

    End Sub

    Private Sub btn_multifile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_multifile.Click, cmb.Click
        If othersAreChanging Then Exit Sub
        ' Toggles between the summary combo and the attribute checklist shown in its place.
        If chl.Visible Then

            ' abwählen
            close_checklist()

        Else
            ' anmachen
            cmb.Visible = False
            chl.Visible = True
            chl.Focus()
            chl.Select()
        End If

        set_preview()

    End Sub


    Private Sub btn_file_extension_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_file_extension.Click
        ' The extension dialog is centred on this form, and its text is taken as the new extension
        ' only on OK.
        Dim dlg As New dlg_export_extension(G_export_extension)
        dlg.Location = New Point(Me.Location.X + (Me.Width / 2) - (dlg.Width / 2), Me.Location.Y + (Me.Height / 2) - (dlg.Height / 2))
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then G_export_extension = dlg.txt.Text
        check_buttons()

    End Sub


    Private Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_shortname.Click, btn_relativepath.Click, btn_array_sep.Click, btn_extractdns.Click, btn_aot.Click
        If othersAreChanging Then Exit Sub




        ' Each menu item flips its own check state and copies it into the matching setting.
        ' check_buttons then refreshes the labels that depend on it.
        If sender.Equals(btn_shortname) Then
            btn_shortname.Checked = Not btn_shortname.Checked
            G_export_shortname = btn_shortname.Checked

        ElseIf sender.Equals(btn_relativepath) Then
            btn_relativepath.Checked = Not btn_relativepath.Checked
            G_export_relativepaths = btn_relativepath.Checked

        ElseIf sender.Equals(btn_array_sep) Then
            btn_array_sep.Checked = Not btn_array_sep.Checked
            G_export_arraysep = btn_array_sep.Checked

        ElseIf sender.Equals(btn_extractdns) Then
            btn_extractdns.Checked = Not btn_extractdns.Checked
            G_export_extractDNs = btn_extractdns.Checked


        ElseIf sender.Equals(btn_aot) Then
            btn_aot.Checked = Not btn_aot.Checked
            G_export_aot = btn_aot.Checked
        End If

        check_buttons()

    End Sub


    Private Sub cmb_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmb.KeyPress
        ' Swallows key presses, so the combo, which shows a summary of the linked attributes,
        ' cannot be typed into.
        e.Handled = True
    End Sub

    ' Separator ändern
    Private Sub cmb_lineseparator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_lineseparator.SelectedIndexChanged
        ' Both separators are stored as the selected item's text. TXT output puts them in place of
        ' VALUESEPARATOR and MULTISEPARATOR.
        G_export_lineseparator = cmb_lineseparator.SelectedItem
    End Sub
    Private Sub cmb_separator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_separator.SelectedIndexChanged
        G_export_separator = cmb_separator.SelectedItem
    End Sub


    ' Ausklappliste editieren
    Private Sub chl_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chl.ItemCheck
        ' ItemCheck fires before the new check state is applied, so CheckedItems is read one timer
        ' tick later, in timer_checkbuttons_Tick.
        cmb.Visible = True
        chl.Visible = False
        timer_checkbuttons.Enabled = True
        timer_checkbuttons.Start()
    End Sub

    'GUI - HElper #########################################################################

    ' Büttons setzen basierend auf den Werten
    Private Sub check_buttons()
        Dim attname As String = ""
        Dim idx As Integer

        ' Raised first, so the check box writes below do not trigger chk_CheckedChanged.
        othersAreChanging = True

        ' Each check state combines the setting with what the current type allows. For example,
        ' append is shown unchecked for XML even when G_export_append is True. The settings
        ' themselves are not changed here.
        chk_append.Checked = G_export_append And Not G_export_type = "XML"
        chk_header.Checked = G_export_header And Not G_export_type = "LDIF" And Not G_export_type = "XML"
        chk_hex.Checked = G_export_hex
        chk_hex.Text = IIf(G_export_type = "LDIF", C_binary_str_TXTUTF8, C_binary_str_HEX)
        chk_ldapadd.Checked = G_export_ldapadd And G_export_type = "LDIF"
        chk_multi.Checked = Not G_export_multi And Not G_export_type = "LDIF"
        chk_multiline.Checked = G_export_multiline And Not G_export_type = "LDIF" And Not G_export_type = "XML"


        ' In TXT the multiline box is labelled as a single line with separator, because
        ' cmb_lineseparator supplies that separator. The combo is enabled only while the box is
        ' checked.
        chk_multiline.Text = IIf(G_export_type <> "TXT", C_multivalue_str_SINGLE, C_multivalue_str_SINGSEP)
        cmb_lineseparator.Enabled = chk_multiline.Checked
        cmb_lineseparator.Visible = (G_export_type = "TXT")
        cmb_lineseparator.Text = G_export_lineseparator

        ' Smarte Listen & Combos
        chl.Items.Clear()
        ' The checklist is rebuilt from the main window's attribute columns. An item is checked
        ' when its header name appears in G_export_filelink.
        For Each attname In parentLex.lstAttrColumns.Values

            Dim checked As Boolean = False
            For idx = 0 To UBound(G_export_filelink)
                If lst_header_name(attname) = G_export_filelink(idx) Then
                    checked = True
                    Exit For
                End If


            Next
            chl.Items.Add(lst_header_name(attname), checked)
        Next

        ' The combo summary joins the linked names with semicolons, e.g. two names give 'a;b'.
        attname = ""
        For idx = 0 To UBound(G_export_filelink)
            attname = attname & G_export_filelink(idx) & IIf(idx = UBound(G_export_filelink), "", ";")
        Next
        cmb.Text = attname

        ' enablebuttons
        chk_append.Enabled = Not G_export_type = "XML"
        ' Header is off for LDIF and XML, ldapadd exists only for LDIF, and multi is unavailable
        ' in LDIF, which always writes one line per value.
        chk_header.Enabled = Not G_export_type = "LDIF" And Not G_export_type = "XML"
        chk_hex.Enabled = True
        chk_ldapadd.Enabled = G_export_type = "LDIF"
        chk_multi.Enabled = Not G_export_type = "LDIF"
        ' Multiline applies only with multi on, and only to TXT and XLS.
        chk_multiline.Enabled = G_export_multi And (G_export_type = "TXT" Or G_export_type = "XLS")
        ' The side-file settings menu is usable only while at least one attribute is linked.
        ' UBound is -1 for an empty array.
        mnu_settings.Enabled = UBound(G_export_filelink) >= 0

        ' Settings once again
        btn_file_extension.Text = C_extension_str & UCase(G_export_extension)
        btn_file_extension.Checked = False
        btn_shortname.Checked = G_export_shortname
        btn_relativepath.Checked = G_export_relativepaths
        btn_relativepath.Text = IIf(G_export_relativepaths, C_relativepath_str_ON, C_relativepath_str_OFF)
        btn_array_sep.Checked = G_export_arraysep Or G_export_type = "LDIF"
        btn_array_sep.Text = IIf(btn_array_sep.Checked, C_sepfiles_str_ON, C_sepfiles_str_OFF)
        btn_array_sep.Enabled = Not G_export_type = "LDIF"
        ' DN extraction needs parentLex.gotSchema, and the AOT item is enabled only when
        ' parentLex.dirType equals 3. Each item's check shows its setting only while that
        ' condition holds.
        btn_extractdns.Checked = G_export_extractDNs And (parentLex.gotSchema = True)
        btn_extractdns.Text = IIf(G_export_extractDNs, C_extractdns_ON, C_extractdns_OFF)
        btn_extractdns.Enabled = parentLex.gotSchema
        btn_aot.Checked = G_export_aot And (parentLex.dirType = 3)
        btn_aot.Text = IIf(G_export_aot, C_stripaot_ON, C_stripaot_OFF)
        btn_aot.Enabled = parentLex.dirType = 3

        othersAreChanging = False

    End Sub

    ' Preview
    Private Sub set_preview()

        ' Builds a bit mask from the settings and turns it into the zero-padded key of the
        ' matching preview table.
        Dim attIdx As Integer = 0                            ' Header flags
        Dim previewIdx As String = ""

        Select Case G_export_type
            Case "TXT", "XLS"

                ' Example: header, multi and file links on give 1 + 4 + 16 = 21, which pads to the
                ' key '10101'. Hex and multiline are off and leave their digits at 0.
                If G_export_header Then attIdx = attIdx Or 1
                If G_export_hex Then attIdx = attIdx Or 2
                If G_export_multi Then attIdx = attIdx Or 4
                If G_export_multiline Then attIdx = attIdx Or 8
                If UBound(G_export_filelink) >= 0 Then attIdx = attIdx Or 16
                previewIdx = (Strings.Right("00000" & ulong_to_binary(attIdx), 5))
                pic.Image = previewTXT(previewIdx)

            Case "XML"

                ' In XML, hex is 1, multi is 2 and file links are 4. For instance, hex with file
                ' links gives 5 and the key '101'.
                If G_export_hex Then attIdx = attIdx Or 1
                If G_export_multi Then attIdx = attIdx Or 2
                If UBound(G_export_filelink) >= 0 Then attIdx = attIdx Or 4
                previewIdx = (Strings.Right("000" & ulong_to_binary(attIdx), 3))
                pic.Image = previewXML(previewIdx)

            Case "LDIF"


                ' LDIF uses ldapadd in place of multi for the middle digit.
                If G_export_hex Then attIdx = attIdx Or 1
                If G_export_ldapadd Then attIdx = attIdx Or 2
                If UBound(G_export_filelink) >= 0 Then attIdx = attIdx Or 4
                previewIdx = (Strings.Right("000" & ulong_to_binary(attIdx), 3))
                pic.Image = previewLDF(previewIdx)

        End Select


    End Sub

    ' Set Durty
    Private Sub timer_checkbuttons_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_checkbuttons.Tick
        Dim attName As String

        ' One-shot. The timer is stopped first, and then G_export_filelink is rebuilt from scratch
        ' from the now-updated checked items.
        timer_checkbuttons.Stop()
        timer_checkbuttons.Enabled = False

        cmb.Text = ""
        ' ReDim to -1 gives an empty array, which the UBound checks elsewhere read as no linked
        ' attributes.
        ReDim G_export_filelink(-1)

        For Each attName In chl.CheckedItems
            cmb.Text = cmb.Text & attName & ","
            ReDim Preserve G_export_filelink(UBound(G_export_filelink) + 1)
            G_export_filelink(UBound(G_export_filelink)) = attName

        Next

        ' Removes the trailing comma left by the loop, e.g. 'cn,mail,' becomes 'cn,mail'.
        If Len(cmb.Text) > 0 Then cmb.Text = Strings.Left(cmb.Text, Len(cmb.Text) - 1)

        mnu_settings.Enabled = UBound(G_export_filelink) >= 0
        set_preview()

    End Sub
    Private Sub close_checklist()
        ' Shows the summary combo again and hides the checklist. Many handlers call this first, so
        ' that only one of the two is visible.
        cmb.Visible = True
        chl.Visible = False

    End Sub
    'Output-Helper ########################################################################
    Private Function line_output(ByVal item As ListViewItem.ListViewSubItem, _
            ByVal idx As Integer, _
            ByVal pureText As Boolean, _
            ByVal format As Boolean, _
            ByVal base64 As Boolean, _
            ByVal cutaot As Boolean, _
            ByVal attrName As String, _
            ByRef wasBase64 As Boolean) As String

        ' Outputs Line after line of a list value. empty lines are skipped
        Dim retVal As String = Nothing
        ' Returns value idx of a subitem as export text. The subitem's Name holds type letters,
        ' and outside LDIF the first letter found, in the order H, A, N, D, V, T, O, picks the
        ' conversion. pureText uses the visible Text instead of Tag, format keeps line breaks,
        ' base64 picks Base64 for binary values, and wasBase64 reports Base64 output to the
        ' caller.
        Dim multiValue As String = ""
        Dim tempSpace As DateTime
        Dim tmpString As String

        wasBase64 = False

        ' LDIF path. Text that needs_utf8_conversion flags is Base64 encoded unless G_export_hex
        ' is set, and binary values with H in the Name are always Base64.
        If G_export_type = "LDIF" Then
            If pureText Then

                ' Pure Text - display and return
                retVal = item.Text
                If Not G_export_hex Then
                    If needs_utf8_conversion(retVal) Then
                        retVal = string_to_base64(retVal)
                        wasBase64 = True
                    End If
                End If

            ElseIf InStr(item.Name, "H", CompareMethod.Text) > 0 Then

                ' HexString - display and return
                retVal = System.Convert.ToBase64String(octet_cut_aot(item.Tag(idx), cutaot))
                wasBase64 = True

            Else
                retVal = item.Tag(idx)
                If Not G_export_hex Then
                    If needs_utf8_conversion(retVal) Then
                        retVal = string_to_base64(retVal)
                        wasBase64 = True
                    End If
                End If
                ' Unformatted LDIF values have their line breaks turned into spaces, so each value
                ' stays on one line.
                If format = False Then
                    retVal = Replace(Replace(retVal, vbCrLf, " "), vbLf, " ")
                End If
            End If

            If wasBase64 Then
                ' Base64 longer than 78 characters is cut into 78-character pieces, each on a new
                ' line that starts with one space, which LDIF reads as a continuation. A
                ' 200-character value gives pieces of 78, 78 and 44, and the result begins with a
                ' line break.
                If retVal.Length > 78 Then
                    tmpString = retVal
                    retVal = ""

                    While tmpString.Length > 78
                        retVal = retVal & vbNewLine & " " & tmpString.Substring(0, 78)
                        tmpString = tmpString.Substring(78)
                    End While
                    retVal = retVal & vbNewLine & " " & tmpString

                End If
            End If

            Return retVal

        Else
            ' xls, xml, txt

            ' HexString
            If InStr(item.Name, "H", CompareMethod.Text) > 0 Then

                ' Binary outside LDIF comes out as spaced hex when hex is on, as Base64 when the
                ' caller asks for it, and otherwise as text.
                If G_export_hex Then
                    ' HexString - display and return
                    Return octet_to_hexstr_blank(octet_cut_aot(item.Tag(idx), cutaot))

                ElseIf base64 Then
                    Return System.Convert.ToBase64String(octet_cut_aot(item.Tag(idx), cutaot))

                Else
                    If format Then
                        Return octet_to_ascii_crlf(octet_cut_aot(item.Tag(idx), cutaot))
                    Else
                        ' Unformatted text gets literal backslash-n in place of CRLF, so the value
                        ' stays in one line or cell.
                        Return Replace(octet_to_ascii_crlf(octet_cut_aot(item.Tag(idx), G_export_aot)), vbCrLf, "\n")
                    End If
                End If

                ' Sid
            ElseIf InStr(item.Name, "A", CompareMethod.Text) > 0 Then

                ' Konvertierungsergebnis testen
                If Not G_export_hex Then
                    ' A SID is returned as a string when sidoctet_to_sidstring succeeds. If it
                    ' fails, or hex is on, spaced hex is returned instead.
                    If sidoctet_to_sidstring(item.Tag(idx), retVal) Then
                        Return retVal
                    End If
                End If
                Return octet_to_hexstr_blank(octet_cut_aot(item.Tag(idx), G_export_aot))

                ' DN
            ElseIf InStr(item.Name, "N", CompareMethod.Text) > 0 Then
                ' DN values become the bare RDN when friendly names are on and the Name also
                ' contains S. Otherwise they are passed through get_novdn when outNovDNs is set.
                If parentLex.outFriendlyNames And (InStr(item.Name, "S", CompareMethod.Text) > 0) Then
                    Return get_rdn_pure(item.Tag(idx))
                Else
                    Return IIf(parentLex.outNovDNs, get_novdn(item.Tag(idx)), item.Tag(idx))
                End If


                ' Datetime
            ElseIf InStr(item.Name, "D", CompareMethod.Text) > 0 Then

                Return intervalticks_to_datetime_string(item.Tag(idx))

                ' TimeInterval
            ElseIf InStr(item.Name, "V", CompareMethod.Text) > 0 Then

                Return intervalticks_to_interval_string(item.Tag(idx))


            ElseIf InStr(item.Name, "T", CompareMethod.Text) > 0 Then
                ' Telephonnumber

                ' Text
                Return item.Text


            ElseIf InStr(item.Name, "O", CompareMethod.Text) > 0 Then
                ' Rdms

                ' split
                Dim rdmVal() As String = Split(item.Tag(idx), "#")

                ' Values of the form x#y#z whose first part epoch_to_datetime accepts are shown as
                ' a date followed by ' #y#z'. Anything else is returned unchanged.
                If UBound(rdmVal) = 2 AndAlso epoch_to_datetime(rdmVal(0), tempSpace) Then
                    Return tempSpace & " #" & rdmVal(1) & "#" & rdmVal(2)
                End If

                Return item.Tag(idx)


            End If


            ' Generische ausgabe (G, etc)

            ' Single or Multivalue^
            multiValue = ""
            If pureText Then
                retVal = item.Text
            Else

                ' With extractDNs set and containsDN returning True, multiValue is output in place
                ' of the raw value, through get_novdn when outNovDNs is set.
                If G_export_extractDNs Then
                    If containsDN(Nothing, attrName, item.Tag(idx), parentLex.gotSchema, parentLex.schIdx, multiValue) Then
                        retVal = IIf(parentLex.outNovDNs, get_novdn(multiValue), multiValue)
                    Else
                        retVal = item.Tag(idx)
                    End If
                Else
                    retVal = item.Tag(idx)
                End If

            End If

            ' Multivalue
            If format Then

                Return retVal

            Else
                ' CRLF is replaced before lone LF, so each Windows line break yields one marker
                ' rather than a CR followed by a marker.
                Return Replace(Replace(retVal, vbCrLf, "\n"), vbLf, "\n")
            End If
        End If


    End Function

    ' Bringt die fertige Zeile in die Ausgabe
    Private Function add_line_to_output(ByVal line As String) As Boolean

        Dim atom() As String
        Dim ctr As Integer

        ' Writes one merged line to the open target. On error it shows a message and returns
        ' False, so every caller can run cleanup_output_files and stop.
        Try
            Select Case G_export_type
                Case "XLS"

                    ' Ausgeben - RAW
                    atom = Split(line, VALUESEPARATOR)
                    ' Each call fills the next sheet row, and the parts go to columns 1, 2, and so
                    ' on in order.
                    xlLine = xlLine + 1
                    For ctr = 0 To UBound(atom)

                        If atom(ctr) <> "" Then
                            ' Widths are counted in characters, and empty parts never shrink a
                            ' column's width.
                            If atom(ctr).Length > xlRowGeos(ctr) Then
                                xlRowGeos(ctr) = atom(ctr).Length
                            End If

                        End If

                        Dim cellText As String = Replace(atom(ctr), MULTISEPARATOR, Chr(10))
                        ' Text that starts with =, +, - or @ gets a leading apostrophe, so Excel
                        ' keeps it as text instead of reading a formula. For example, '-1 day' is
                        ' stored as text.
                        If cellText <> "" AndAlso "=+-@".Contains(cellText.Substring(0, 1)) Then cellText = "'" & cellText
                        xls.Cells(xlLine, ctr + 1).FormulaR1C1 = cellText

                    Next

                ' XML writes the line as escaped text inside whatever element is open at the
                ' moment.
                Case "XML"
                    ' Ausgeben
                    xmlput.WriteString(line)


                Case "LDIF"
                    ' Ausgeben
                    output.WriteLine(line)

                ' TXT swaps both placeholders for the chosen field and line separators before
                ' writing.
                Case "TXT"
                    ' Ausgeben
                    output.WriteLine(Replace(Replace(line, VALUESEPARATOR, G_export_separator), MULTISEPARATOR, G_export_lineseparator))

            End Select
        Catch ex As Exception
            Dim msg As New dlg_msgbox("Export Error", "Error while writing to export file " & dlg_save.FileName, ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 385, 160, 45)
            msg.ShowDialog()
            Return False
        End Try

        Return True

    End Function

    ' nach die datei ausgeben (Array)
    Private Function ouput_to_subfile(ByVal outputFileName As String, ByVal item As ListViewItem, ByVal idx As Integer, ByVal attrName As String, ByVal pureText As Boolean, ByVal arraysep As Boolean, ByRef manyFiles As Boolean) As Boolean

        ' Ausgeben in eine Datei
        Dim wasBase64 As Boolean = False

        ' Writes a linked attribute to disk and returns False after showing an error. A non-array
        ' value, or any value when arraysep is set, gets one file per value. Otherwise all values
        ' go into one file separated by CRLF.
        Dim outputbits As Integer
        Dim outputChunk As String
        Dim exportFile As System.IO.BinaryWriter = Nothing
        Dim exportFileStream As System.IO.FileStream = Nothing
        Dim subItem As ListViewItem.ListViewSubItem
        subItem = item.SubItems(idx)
        Dim outputMultiFileName As String = ""


        ' subfile name, whether to write joint or separate
        If InStr(subItem.Text, "_______ [ARRAY] _______", CompareMethod.Text) = 0 Or arraysep Then

            ' Create seperate files
            manyFiles = (subItem.Tag.Length > 1)
            ' The padding width grows with the value count: '00' for up to 100 values, '000' for
            ' up to 1000, and so on. With 150 values, value 7 gives Right('0007', 3), which is
            ' '007'.
            outputChunk = "00"
            If subItem.Tag.Length > 100 Then outputChunk = "000"
            If subItem.Tag.Length > 1000 Then outputChunk = "0000"
            If subItem.Tag.Length > 10000 Then outputChunk = "00000"
            For outputbits = 0 To subItem.Tag.Length - 1

                Try
                    ' construct filename
                    If subItem.Tag.Length > 1 Then

                        ' The given name's last extension is replaced by the number and
                        ' G_export_extension, so x[cn].txt gives x[cn]-007.txt. Without a dot
                        ' after the first character, the number is simply appended.
                        If InStrRev(outputFileName, ".", , CompareMethod.Text) > 1 Then
                            outputMultiFileName = Strings.Left(outputFileName, InStrRev(outputFileName, ".", , CompareMethod.Text) - 1)
                            outputMultiFileName = outputMultiFileName & "-" & Strings.Right(outputChunk & outputbits, outputChunk.Length) & "." & G_export_extension
                        Else
                            outputMultiFileName = outputFileName & "-" & Strings.Right(outputChunk & outputbits, outputChunk.Length)

                        End If

                    Else
                        outputMultiFileName = outputFileName
                    End If

                    ' write each file
                    Try
                        ' Files are appended to in append mode (never for XML) and otherwise
                        ' created fresh.
                        exportFileStream = New System.IO.FileStream(outputMultiFileName, IIf(G_export_append And Not G_export_type = "XML", System.IO.FileMode.Append, System.IO.FileMode.Create))
                        exportFile = New System.IO.BinaryWriter(exportFileStream)
                        ' Binary values are written as raw bytes after octet_cut_aot, and other
                        ' values as UTF-8 of the raw Tag value, without line_output.
                        If InStr(subItem.Name, "H", CompareMethod.Text) > 0 Then
                            exportFile.Write(octet_cut_aot(subItem.Tag(outputbits), G_export_aot))
                        Else
                            exportFile.Write(System.Text.Encoding.UTF8.GetBytes(subItem.Tag(outputbits)))
                        End If
                        exportFile.Close()
                        exportFileStream.Close()
                        Continue For
                    Catch ex As Exception
                        ' Closes whatever was opened. Calling Close on a writer that was never
                        ' created raises an error, which is swallowed.
                        Try
                            exportFile.Close()
                            exportFileStream.Close()
                        Catch
                        End Try
                        Dim msg As New dlg_msgbox("Export Error", "Error while writing to export file " & outputMultiFileName, tidyError(ex), MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 385, 160, 45)
                        msg.ShowDialog()
                        Return False
                    End Try
                Catch ex As Exception
                    Dim msg As New dlg_msgbox("Export Error", "Error while preparing the multi array ouput.", tidyError(ex), MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 385, 160, 45)
                    msg.ShowDialog()
                    Return False
                End Try
            Next

        Else

            ' single file, not seperate
            manyFiles = False

            Try
                ' Joint mode opens one file for all values of the attribute.
                exportFileStream = New System.IO.FileStream(outputFileName, IIf(G_export_append And Not G_export_type = "XML", System.IO.FileMode.Append, System.IO.FileMode.Create))
                exportFile = New System.IO.BinaryWriter(exportFileStream)
            Catch ex As Exception
                If Not IsNothing(exportFileStream) Then exportFileStream.Close()
                Dim msg As New dlg_msgbox("Export Error", "Error while writing to export file " & outputFileName, tidyError(ex), MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 385, 160, 45)
                msg.ShowDialog()
                Return False
            End Try

            For outputbits = 0 To subItem.Tag.Length - 1

                If InStr(subItem.Name, "H", CompareMethod.Text) Then
                    Try
                        exportFile.Write(octet_cut_aot(subItem.Tag(outputbits), G_export_aot))
                        If outputbits <> subItem.Tag.Length - 1 Then
                            ' CRLF goes between values but not after the last, so N values give
                            ' N-1 separators.
                            exportFile.Write(New Byte() {13, 10})
                        End If

                    Catch ex As Exception
                        Try
                            exportFile.Close()
                            exportFileStream.Close()
                        Catch
                        End Try
                        Dim msg As New dlg_msgbox("Export Error", "Error while writing to export file " & outputFileName, "Could not write attribute " & parentLex.lst.Columns(idx).Text & vbNewLine & vbNewLine & tidyError(ex), MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 385, 160, 45)
                        msg.ShowDialog()
                        Return False
                    End Try

                Else

                    ' Other Types
                    Try
                        ' Non-binary values pass through line_output with format True, so their
                        ' line breaks are kept in the file.
                        exportFile.Write(System.Text.Encoding.UTF8.GetBytes(line_output(subItem, outputbits, pureText, True, False, G_export_aot, attrName, wasBase64)))
                        If outputbits <> subItem.Tag.Length - 1 Then
                            exportFile.Write(New Byte() {13, 10})
                        End If

                    Catch ex As Exception
                        Try
                            exportFile.Close()
                            exportFileStream.Close()
                        Catch
                        End Try
                        Dim msg As New dlg_msgbox("Export Error", "Error while writing to export file " & outputFileName, "Could not write attribute " & parentLex.lst.Columns(idx).Text & vbNewLine & vbNewLine & tidyError(ex), MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 385, 160, 45)
                        msg.ShowDialog()
                        Return False
                    End Try

                End If

            Next
            exportFile.Close()
            exportFileStream.Close()

        End If

        ' Done for this attribute
        Return True

    End Function

    ' Dateien schließen
    Private Sub cleanup_output_files()
        Try
            ' Restores the dialog after a run or a failed step. It checks each writer for Nothing
            ' before closing it, and swallows any remaining error.
            Me.Cursor = Cursors.Default

            pgb_status.Visible = False
            lbl_status.Visible = False
            btn_export.Enabled = True
            btn_cancel.Enabled = True
            If Not IsNothing(output) Then
                output.Close()
            End If

            ' XML - Kopfdaten
            If Not IsNothing(xmlput) Then
                Try
                    ' Closes the innermost open element, normally the root, and then ends the
                    ' document. Failures here are ignored, so the writer is still flushed and
                    ' closed.
                    xmlput.WriteEndElement()
                    xmlput.WriteEndDocument()
                Catch
                End Try
                xmlput.Flush()
                xmlput.Close()
            End If
            If Not IsNothing(xlw) Then
                Try
                    ' The workbook is saved and closed, and a failed save is reported. Both
                    ' references are cleared, while the Excel application itself is quit only in
                    ' FormClosing.
                    xlw.Save()
                Catch ex As Exception
                    Dim msg As New dlg_msgbox("Export Error", "Could not save export file " & dlg_save.FileName, ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 385, 180, 55)
                    msg.ShowDialog()
                End Try
                Try
                    xlw.Close()
                Catch
                End Try
                xls = Nothing
                xlw = Nothing
            End If
        Catch ex As Exception
        End Try

    End Sub

    ' Sub file name
    Private Function build_outputfile_name(ByVal dirName As String, ByVal objDN As String, ByVal attName As String, ByVal shortName As Boolean, ByRef checkHash As Hashtable) As String
        Dim retVal As String
        Dim idx As Integer = 2
        ' The pseudo attribute name is written as ObjectType in file names.
        attName = IIf(attName = "~~objectType~~", "ObjectType", attName)

        If shortName Then

            ' Short names start from get_rdn_pure. A repeat of the same RDN and attribute adds a
            ' counter starting at 2: the second gets '-02', the next '-03', and from ten on '-10',
            ' '-11'.
            retVal = (get_rdn_pure(objDN))
            While checkHash.ContainsKey(retVal & "[" & attName & "]")
                retVal = (get_rdn_pure(objDN)) & IIf(idx < 10, "-0", "-") & idx
                idx = idx + 1
            End While
            checkHash.Add(retVal & "[" & attName & "]", 0)

        Else
            retVal = objDN

        End If

        ' Wandle das dn in ein unverfängliches Shortname um

        retVal = retVal & "[" & attName & "]." & LCase(G_export_extension)
        ' Characters not allowed in Windows file names are removed. Backslashes go too, which is
        ' why the folder is prepended only afterwards.
        retVal = Replace(retVal, "?", "")
        retVal = Replace(retVal, "*", "")
        retVal = Replace(retVal, """", "")
        retVal = Replace(retVal, "/", "")
        retVal = Replace(retVal, "\", "")
        retVal = Replace(retVal, ":", "")
        retVal = Replace(retVal, ";", "")
        retVal = Replace(retVal, "|", "")
        retVal = dirName & retVal

        Return retVal

    End Function

    'XLSnumberic - globale function
    Public Function xlRow(ByVal i) As String

        Dim n1 As Object
        Dim n2 As Object
        Dim z As String

        ' Turns a 1-based column number into a whole-column range. For example, 3 gives 'C:C', and
        ' 28 gives Int(27/26)+64 = 65 ('A') and (27 Mod 26)+1 = 2 ('B'), so 'AB:AB'.
        If i < 27 Then
            n1 = Chr(i + 64)
        Else
            n1 = CInt(Int((i - 1) / 26) + 64)
            n2 = ((i - 1) Mod 26) + 1
            n1 = Chr(n1) & Chr(n2 + 64)
        End If

        z = n1 & ":" & n1

        Return z
    End Function

    ' Subfile relativepaths
    Private Function build_subfile_link(ByVal outputFileName As String, ByVal outputMainFileName As String) As Object
        ' LINK von der Datei aus
        Dim link As Object = outputFileName
        Try
            ' With relative paths on, the main file's folder is cut from the link and a dot is put
            ' in front. Main C:\out\a.txt and side file C:\out\a\x[cn].txt give .\a\x[cn].txt.
            ' Slashes are normalised only to find the last separator, and any error leaves the
            ' absolute path.
            If G_export_relativepaths Then
                ' Extractname beim letzen backslash abe
                outputMainFileName = Strings.Left(outputMainFileName, InStrRev(Replace(outputMainFileName, "/", "\"), "\", , CompareMethod.Text) - 1)
                link = "." & Replace(outputFileName, outputMainFileName, "", , , CompareMethod.Text)
            End If
        Catch
        End Try

        Return link


    End Function


End Class
