' Turns an LDIF file into LDAP directory changes in two passes driven by a WinForms caller.
' get_ldif_content reads the file, drops comment lines, folds continuation lines, and returns one
' trimmed logical line per entry, plus a map from each entry to its source line. import_ldif then
' walks those entries record by record, builds add, delete, moddn and modify requests, and sends
' them over the connection held by its lex argument. Problems go through syntaxwarn, syntaxpanic
' and ldappanic, which write to the RichTextBox and bump module-level counters that import_ldif
' resets first and reports through outputStats last. In strict mode the panic helpers throw an
' exception with message "LEX", which import_ldif treats as already reported; Option Compare Text
' makes the module's =, <> and Select Case string tests case-insensitive.
Option Compare Text

''' <summary>
''' The counters declared at the end of the module are shared by all calls, so two imports running
''' at once would add into the same totals.
''' </summary>
Module mod_ldif

    '*********************************************************************************
    ' LDIF data importer module for Lightweight Directory Explorer (LEX)
    '*********************************************************************************

    '////////////////////////////////////////////////////////////////////////////////////
    ' Reads raw content of an LDIF input file
    ' Parameters:   fileName    input file
    '               result      Array of string containing file content
    '               output      Enables status and error reporting
    '               txt         RichTextBox object to collect output messages
    '               abort       Abort execution (if set before or set during execution)
    '////////////////////////////////////////////////////////////////////////////////
    Public Sub get_ldif_content(ByVal fileName As String,
                                ByRef result() As String,
                                ByRef lineMap As Collections.Hashtable,
                                ByVal output As Boolean,
                                ByVal txt As RichTextBox,
                                ByVal pgb As ProgressBar,
                                ByVal lbl As Label,
                                ByRef abort As Boolean)

        Dim lineIdx As Integer
        Dim line As String
        Dim addingContent As Boolean
        Dim i As Integer
        ' fStream starts as Nothing so the Catch block can attempt a Close without knowing whether
        ' opening the file succeeded.
        Dim fStream As IO.StreamReader = Nothing
        Dim fullInput() As String

        ' result and lineMap are replaced up front so a caller never sees data from an earlier
        ' call; ReDim to -1 gives a zero-length array that is then grown one element per logical
        ' line.
        ReDim result(-1)
        lineMap = New Collections.Hashtable
        If output Then
            lbl.Text = "Reading LDIF file "
            lbl.Visible = True
            My.Application.DoEvents()
        End If

        Try

            '***** Import raw LDIF content...
            fStream = My.Computer.FileSystem.OpenTextFileReader(fileName)
            ' Turning CRLF into LF before splitting lets files with either line ending parse the
            ' same way; a final line break yields one trailing empty element, which later becomes
            ' a blank entry.
            fullInput = Split(Replace(fStream.ReadToEnd(), vbCrLf, vbLf), vbLf)

            If output Then
                txt.Clear()
                pgb.Value = 0
                ' Maximum is the physical line count, and lineIdx is always below it inside the
                ' loop, so the assignment to Value below stays in range.
                pgb.Maximum = fullInput.Length
                pgb.Visible = True
                My.Application.DoEvents()
            End If

            '***** ... and filter it (remove comments and unify multiline statements)
            lineIdx = 0
            ' Each pass emits at most one logical line; abort is ByRef, so a UI handler that runs
            ' during DoEvents can set it and stop the read after the current line.
            While lineIdx < fullInput.Length AndAlso Not abort

                ' Display progress information
                If output Then
                    pgb.Value = lineIdx
                    My.Application.DoEvents()
                End If

                ' Skip comments and blank lines
                While lineIdx < fullInput.Length AndAlso _
                      fullInput(lineIdx).Length > 0 AndAlso _
                      fullInput(lineIdx).Substring(0, 1) = "#"
                    ' Only lines whose very first character is "#" count as comments; a "#" line
                    ' indented by a space is read as a continuation of the line above.
                    lineIdx += 1
                End While

                ' Take current line and unify multiline content
                If lineIdx < fullInput.Length Then
                    ' A blank line is kept as an empty entry rather than dropped, because
                    ' import_ldif relies on blank entries to find record boundaries.
                    line = fullInput(lineIdx)
                    ' actualIdx saves the first physical line before folding moves lineIdx
                    ' forward, so lineMap points error messages at the line where the logical line
                    ' begins.
                    Dim actualIdx As Integer = lineIdx
                    i = lineIdx + 1
                    addingContent = True
                    While addingContent AndAlso i < fullInput.Length
                        ' A following line is folded in when it starts with a space and has other
                        ' content; the space is dropped, so "dn: cn=a,dc=ex" followed by " ample"
                        ' becomes "dn: cn=a,dc=example".
                        If fullInput(i).Length > 0 AndAlso _
                           fullInput(i).Substring(0, 1) = " " AndAlso _
                           fullInput(i).Trim.Length > 0 Then
                            ' Unify multiline content
                            line += fullInput(i).Substring(1)
                            ' i and lineIdx advance together, so after folding lineIdx sits on the
                            ' last continuation line and the increment at the end of the outer
                            ' loop steps past it.
                            i += 1
                            lineIdx += 1
                        Else
                            ' An empty line, a line starting with anything but a space, or a line
                            ' of spaces only ends folding; the last case keeps a spaced-out blank
                            ' line acting as a record separator.
                            addingContent = False
                        End If
                    End While

                    ' Copy the whole line to output array
                    ReDim Preserve result(result.Length)
                    ' Trim removes leading and trailing spaces, so later parsing sees e.g. "cn:"
                    ' rather than "cn: " and can treat it as an empty value.
                    result(result.Length - 1) = line.Trim()
                    ' Keys are zero-based result indexes and values zero-based physical line
                    ' indexes; the reporting helpers add 1 when printing.
                    lineMap.Add(result.Length - 1, actualIdx)

                Else
                    ' Reached when comment lines run to the end of the file, leaving nothing to
                    ' emit.
                    Exit While
                End If

                ' Steps off the current (or last folded) physical line to the start of the next
                ' logical line.
                lineIdx += 1

            End While

        Catch ex As Exception

            ' On any failure the progress widgets are hidden before the exception goes back to the
            ' caller.
            If output Then
                pgb.Visible = False
                lbl.Visible = False
                My.Application.DoEvents()
            End If

            ' The inner Try swallows a failing Close, including fStream still being Nothing when
            ' the open failed, so the exception rethrown is the original one.
            Try : fStream.Close() : Catch : End Try
            Throw ex

        End Try

        '***** Add info for output and cleanup
        If abort Then
            ' An abort discards everything read so far and returns an empty array; lineMap keeps
            ' the entries already added.
            ReDim result(-1)
        ElseIf output Then
            ' The count reported is the number of logical lines, blank separators included.
            boldline(txt, Now & " Successfully read LDIF content (" & result.Length & " pure LDIF lines)")
            pgb.Visible = False
            lbl.Visible = False
            My.Application.DoEvents()
        End If
        ' Reached on both the normal and the aborted path, so the reader is closed in both.
        fStream.Close()

    End Sub

    '////////////////////////////////////////////////////////////////////////////////////
    ' Imports content of an LDIF file (as array of string) into an LDAP directory
    ' Parameters:   parentLex   parent object containing the ldap connection
    '               ldif        Array of LDIF records (each containing one string line)
    '               lineMap     Hashtable which maps the ldif array line to its real
    '                           line number in input file
    '               ldifDirectory input file directory (for relative path names)
    '               output      Enables status and error reporting
    '               lax         Switch between strict and lax mode
    '////////////////////////////////////////////////////////////////////////////////////
    Public Sub import_ldif(ByVal parentLex As lex,
                           ByRef ldif() As String,
                           ByRef lineMap As Collections.Hashtable,
                           ByVal ldifDirectory As String,
                           ByVal fromDN As String,
                           ByVal toDN As String,
                           ByVal lax As Boolean,
                           ByVal output As Boolean,
                           ByVal txt As RichTextBox,
                           ByVal pgb As ProgressBar,
                           ByVal lbl As Label,
                           ByRef abort As Boolean)

        ' lineIdx indexes ldif throughout; the skip helpers take it ByRef and move it forward.
        Dim lineIdx As Integer = 0
        Dim dn As String
        ' dnLine keeps the index of the record's dn: line so LDAP failures, which concern the
        ' whole record, are reported at its start rather than wherever parsing stopped.
        Dim dnLine As Integer
        Dim valueHash As Collections.Hashtable
        Dim changeType As String
        Dim vs As String
        Dim addRecordValues() As DirectoryServices.Protocols.DirectoryAttribute
        Dim currentVal() As Object
        Dim attrType As String
        Dim attrValue As String
        Dim errorStr As String = Nothing
        Dim gotParam As Boolean
        Dim ctrlIsCritical As Boolean
        Dim ctrlValue() As Byte
        Dim ctrlString As String
        ' ctrl holds the controls of the current record only and is emptied again when each dn:
        ' line has been read.
        Dim ctrl() As DirectoryServices.Protocols.DirectoryControl = {}
        Dim newRDN As String
        Dim newParentDN As String
        Dim parseWarning As Boolean
        Dim deleteOldRdn As Boolean
        Dim response As DirectoryServices.Protocols.DirectoryResponse
        Dim ctrlRegEx As Text.RegularExpressions.Regex
        Dim ctrlRegExMatches As Text.RegularExpressions.Match
        Dim ctrlRegExString As String
        Dim ld As DirectoryServices.Protocols.LazyCommitControl

        Dim moddnValIdx As Integer
        Dim directoryAttrIdx As Integer

        Dim attrString As String
        Dim modifyAttributes As Collections.Hashtable
        Dim modList() As DirectoryServices.Protocols.DirectoryAttributeModification = {}
        Dim ldapMod As DirectoryServices.Protocols.DirectoryAttributeModification
        Dim modOp As String
        Dim modAttr As String
        Dim modNextLine As Boolean
        Dim addRequest As DirectoryServices.Protocols.AddRequest
        Dim deleteRequest As DirectoryServices.Protocols.DeleteRequest
        Dim moddnRequest As DirectoryServices.Protocols.ModifyDNRequest
        Dim modifyRequest As DirectoryServices.Protocols.ModifyRequest

        ' One LazyCommitControl instance is attached first to every request; being non-critical, a
        ' server that does not recognize it may ignore it instead of failing the operation.
        ld = New DirectoryServices.Protocols.LazyCommitControl
        ld.IsCritical = False
        ' The counters are module fields so the reporting helpers can increment them; resetting
        ' them here makes the final statistics cover this import only.
        countAdd = 0
        countDelete = 0
        countModdn = 0
        countModify = 0
        countErrLDAP = 0
        countErrSyntax = 0
        countWrnSyntax = 0

        Try

            '----------------------------
            If output Then
                ' The progress bar counts logical lines of ldif, not physical file lines.
                boldline(txt, Now & " Start parsing LDIF content..." & vbCrLf)
                pgb.Value = 0
                pgb.Maximum = ldif.Length
                pgb.Visible = True
                lbl.Text = "Data import in progress "
                lbl.Visible = True
                My.Application.DoEvents()
            End If

            ' Parse version and skip it
            If ldif(0).ToLower.StartsWith("version") Then
                ' Only the first entry is checked for a version line; a version line anywhere else
                ' fails the dn: check below.
                lineIdx += 1
                If output Then pgb.Value = lineIdx
            End If

            '----------------------------------------------------------------------------
            '               MAIN LOOP
            '----------------------------------------------------------------------------
            While lineIdx < ldif.Length AndAlso Not abort

                '------------------------------------------------------------------------
                ' Skip blank lines
                While lineIdx < ldif.Length AndAlso _
                      ldif(lineIdx).Trim.Length = 0
                    ' Any number of blank entries may separate records.
                    lineIdx += 1
                End While

                '------------------------------------------------------------------------
                ' Check if we have a record start now and produce DN
                If lineIdx >= ldif.Length Then
                    ' Exit Sub inside the Try still runs the Finally block, so the closing summary
                    ' and statistics are written.
                    Exit Sub
                ElseIf Not ldif(lineIdx).ToLower.StartsWith("dn:") Then
                    ' A record that does not start with dn: is reported and skipped up to the next
                    ' blank line; in strict mode syntaxpanic throws instead.
                    syntaxpanic(ldif, lineMap, lineIdx, output, txt, lax, _
                                    "Specifier ""dn:"" expected", "LDIF record")
                    skip_til_next_blankline(ldif, lineIdx)
                Else
                    ' Substring(3) drops the three characters of "dn:".
                    dn = ldif(lineIdx).Substring(3).Trim
                    dnLine = lineIdx
                    ' The replacement is a case-insensitive substring swap anywhere in the DN:
                    ' with fromDN "dc=old" and toDN "dc=new", "cn=a,DC=old" becomes "cn=a,dc=new".
                    If fromDN.Length > 0 Then dn = Replace(dn, fromDN, toDN, 1, -1, vbTextCompare).Trim
                    ' An empty DN, including one emptied by the replacement, rejects the whole
                    ' record.
                    If dn.Length = 0 Then
                        syntaxpanic(ldif, lineMap, lineIdx, output, txt, lax, _
                                    "Empty specifier ""dn:"" found", "LDIF record")
                        skip_til_next_blankline(ldif, lineIdx)
                    Else
                        lineIdx += 1

                        '------------------------------------------------------------------------
                        ' Control data (Record specific processing directives)
                        ' Parse multiple "control" record head modifiers and construct controls
                        ' The syntax for controls is: control: 2.16.840.1.113730.3.4.2 true::base64encodedControlValue
                        '                         or: control: 2.16.840.1.113730.3.4.2 true:<filereference>
                        ctrl = {}
                        ' Any number of control lines may follow dn:; each valid one adds a
                        ' DirectoryControl to ctrl.
                        While lineIdx < ldif.Length AndAlso ldif(lineIdx).ToLower.StartsWith("control:")
                            ctrlString = ldif(lineIdx)
                            ' The pattern captures an OID of digits and dots, an optional
                            ' criticality and an optional value after a colon; it is matched
                            ' case-sensitively, so only lower-case "control:", "true" and "false"
                            ' match.
                            ctrlRegExString = "^control: *(?<oid>\d[\d\.]*)( *(?<isCritical>true|false))?(:(?<value>.*))?$"
                            ctrlRegEx = New Text.RegularExpressions.Regex(ctrlRegExString, Text.RegularExpressions.RegexOptions.None)
                            ctrlRegExMatches = ctrlRegEx.Match(ldif(lineIdx))
                            ' An unreadable control line is only a warning: that line is dropped
                            ' and the record continues.
                            If Not ctrlRegExMatches.Success Then
                                syntaxwarn(ldif, lineMap, lineIdx, output, txt, _
                                            "Invalid ""control:"" directive found, Valid syntax: oid[ true| false][:value]", "directive")
                                lineIdx += 1
                                Continue While
                            End If

                            ctrlIsCritical = False
                            ctrlString = ""
                            ctrlValue = {}
                            Dim ctrl_oid As String = ctrlRegExMatches.Groups.Item("oid").Value
                            ' When no criticality is given the group is empty, so the control is
                            ' non-critical.
                            ctrlIsCritical = ctrlRegExMatches.Groups.Item("isCritical").Value.ToLower = "true"
                            ctrlString = ctrlRegExMatches.Groups.Item("value").Value.Trim
                            ' With no value, ctrlValue stays the empty array set above.
                            If ctrlString.Length > 0 Then
                                ' A control whose value cannot be decoded or read is dropped with
                                ' a warning; the record still goes ahead without it.
                                If Not get_control_value(ldifDirectory, ctrlString, ctrlValue, errorStr) Then
                                    syntaxwarn(ldif, lineMap, lineIdx, output, txt, _
                                                "Could not read value in ""control:"" directive [" & errorStr & "]", "directive")
                                    lineIdx += 1
                                    Continue While
                                End If
                            End If

                            ReDim Preserve ctrl(ctrl.Length)
                            ' The fourth constructor argument marks the control as server-side.
                            ctrl(ctrl.Length - 1) = New DirectoryServices.Protocols.DirectoryControl(ctrl_oid, ctrlValue, ctrlIsCritical, True)
                            lineIdx += 1
                        End While

                        '------------------------------------------------------------------------
                        ' Parse changetype specifier
                        If lineIdx >= ldif.Length OrElse Not ldif(lineIdx).ToLower.StartsWith("changetype:") Then
                            ' Records without an explicit changetype, such as plain content
                            ' records, are rejected here.
                            syntaxpanic(ldif, lineMap, lineIdx, output, txt, lax, _
                                        "Specifier ""changetype:"" expected", "LDIF record")
                            skip_til_next_blankline(ldif, lineIdx)
                        Else
                            ' Substring(11) drops the eleven characters of "changetype:"; the type
                            ' is lowercased before the branch below.
                            changeType = ldif(lineIdx).Substring(11).Trim.ToLower

                            Select Case changeType

                                '------------------------------------------------------------------------
                                Case "add"
                                    ' Parse the attrval-specs
                                    valueHash = New Collections.Hashtable
                                    ' attrval-spec lines run until the blank entry that ends the
                                    ' record.
                                    lineIdx += 1
                                    While lineIdx < ldif.Length AndAlso ldif(lineIdx).Trim.Length > 0
                                        ' Look for value separator char
                                        If Not ldif(lineIdx).Contains(":") Then
                                            ' In lax mode only this line is dropped and parsing
                                            ' continues with the record's next line.
                                            syntaxpanic(ldif, lineMap, lineIdx, output, txt, _
                                                        lax, "Valid attrval-spec expected, but no "":"" found", "attribute")
                                        Else
                                            ' Process one attribute line now to grab attribute value (and extract type and optional option(s))
                                            attrType = ldif(lineIdx).Substring(0, ldif(lineIdx).IndexOf(":"))
                                            If ldif(lineIdx).Length > ldif(lineIdx).IndexOf(":") + 1 Then
                                                attrValue = ldif(lineIdx).Substring(ldif(lineIdx).IndexOf(":") + 1)
                                            Else
                                                ' A line such as "cn:" gives an empty value, which
                                                ' get_attr_value turns into an empty byte array.
                                                attrValue = ""
                                            End If

                                            ' Attribute options after ";" are removed, so
                                            ' "cn;lang-de" is stored as "cn"; a bare trailing ";"
                                            ' as in "cn;" is removed too.
                                            If attrType.Contains(";") AndAlso _
                                               attrType.Length > attrType.IndexOf(";") + 1 Then
                                                ' Remove attribute type options
                                                attrString = attrType.Substring(attrType.IndexOf("+") + 1)
                                                attrType = attrType.Substring(0, attrType.IndexOf(";"))
                                            Else
                                                ' Remove semicolons without options (unneccessary)
                                                attrString = ""
                                                attrType = Replace(attrType, ";", "")
                                            End If

                                            ' Add value to hashtable
                                            If Not get_attr_value(parentLex, attrValue, ldifDirectory, _
                                                              fromDN, toDN, attrType, valueHash, errorStr) Then
                                                ' The failing value is not added; in lax mode the
                                                ' rest of the record is still parsed and sent.
                                                syntaxpanic(ldif, lineMap, lineIdx, output, txt, _
                                                            lax, errorStr, "attribute")
                                            End If
                                        End If

                                        ' Moves to the next attrval-spec line of the record.
                                        lineIdx += 1

                                    End While

                                    ' Reformat the value hashtable in an array of DirectoryAttribute objects for ADD operation
                                    addRecordValues = {}
                                    ' One DirectoryAttribute is built per hashtable key; Hashtable
                                    ' keys compare case-sensitively regardless of Option Compare
                                    ' Text, so values collect per exact spelling of the attribute
                                    ' name.
                                    directoryAttrIdx = 0
                                    ReDim addRecordValues(valueHash.Count - 1)
                                    For Each attrKey As String In valueHash.Keys
                                        ' Each value entry is an Object array built by
                                        ' get_attr_value, holding Strings and/or Byte arrays in
                                        ' file order.
                                        If valueHash(attrKey).Length = 1 Then
                                            addRecordValues(directoryAttrIdx) = New DirectoryServices.Protocols.DirectoryAttribute(attrKey, New Object() {valueHash(attrKey)(0)})
                                        Else
                                            currentVal = valueHash(attrKey)
                                            addRecordValues(directoryAttrIdx) = New DirectoryServices.Protocols.DirectoryAttribute(attrKey, currentVal)
                                        End If
                                        directoryAttrIdx += 1

                                    Next

                                    ' Construct the add request 
                                    Try
                                        ' An attrval-spec with errors in lax mode still leaves the
                                        ' record to be sent with the values that parsed.
                                        addRequest = New DirectoryServices.Protocols.AddRequest(dn, addRecordValues)
                                        ' The lazy-commit control goes first, then the record's
                                        ' own controls in file order; the same order is used for
                                        ' every request type.
                                        addRequest.Controls.Add(ld)
                                        For directoryAttrIdx = 0 To ctrl.Length - 1
                                            addRequest.Controls.Add(ctrl(directoryAttrIdx))
                                        Next
                                        ' SendRequest runs synchronously on the connection owned
                                        ' by the lex object.
                                        response = parentLex.ldapCon.SendRequest(addRequest)
                                        ' Failures arrive either as a non-success result code or
                                        ' as an exception; both paths report through ldappanic
                                        ' against the dn line.
                                        If response.ResultCode <> DirectoryServices.Protocols.ResultCode.Success Then ldappanic(ldif, lineMap, dnLine, _
                                                                                                                                output, txt, lax, _
                                                                                                                                "ADD", tidyError(response), "record", dn)
                                        countAdd += 1
                                    Catch ex As Exception
                                        ldappanic(ldif, lineMap, dnLine, _
                                                output, txt, lax, _
                                                "ADD", tidyError(ex), "record", dn)
                                    End Try

                                    '----------------------------------------------------------------------------
                                Case "delete"
                                    ' A delete record consists of dn, optional controls and
                                    ' changetype only.
                                    lineIdx += 1
                                    ' Extra lines after changetype: delete are warned about and
                                    ' skipped, and the delete is still sent.
                                    If lineIdx < ldif.Length AndAlso ldif(lineIdx).Trim.Length > 0 Then
                                        syntaxwarn(ldif, lineMap, lineIdx, output, txt, _
                                                "Changetype ""delete"" expected to be the last directive in the current record", "record")
                                        skip_til_next_blankline(ldif, lineIdx)
                                    End If

                                    ' Construct the delete request 
                                    Try
                                        ' Deletion targets the DN after any fromDN/toDN
                                        ' replacement.
                                        deleteRequest = New DirectoryServices.Protocols.DeleteRequest(dn)
                                        deleteRequest.Controls.Add(ld)
                                        For directoryAttrIdx = 0 To ctrl.Length - 1
                                            deleteRequest.Controls.Add(ctrl(directoryAttrIdx))
                                        Next
                                        response = parentLex.ldapCon.SendRequest(deleteRequest)
                                        If response.ResultCode <> DirectoryServices.Protocols.ResultCode.Success Then ldappanic(ldif, lineMap, dnLine, _
                                                                                                                                 output, txt, lax, _
                                                                                                                                 "DELETE", tidyError(response), "record", dn)
                                        countDelete += 1
                                    Catch ex As Exception
                                        ldappanic(ldif, lineMap, dnLine, _
                                                output, txt, lax, _
                                                "DELETE", tidyError(ex), "record", dn)

                                    End Try

                                    '----------------------------------------------------------------------------
                                Case "modrdn", "moddn"
                                    ' deleteOldRdn defaults to False, and parseWarning blocks
                                    ' sending only when deleteoldrdn has an invalid value.
                                    deleteOldRdn = False
                                    lineIdx += 1
                                    parseWarning = False

                                    ' Parse "newrdn" directive
                                    If lineIdx >= ldif.Length OrElse Not ldif(lineIdx).ToLower.StartsWith("newrdn:") Then
                                        ' Without newrdn the record is reported and skipped;
                                        ' nothing is sent.
                                        syntaxpanic(ldif, lineMap, lineIdx, output, txt, lax, _
                                                    "Invalid moddn record doesn't contain a ""newrdn"" specifier", "record")
                                        skip_til_next_blankline(ldif, lineIdx)
                                    ElseIf ldif(lineIdx).Length < 8 Then
                                        ' A length below 8 means nothing follows the seven
                                        ' characters of "newrdn:", since lines were trimmed on
                                        ' reading.
                                        syntaxpanic(ldif, lineMap, lineIdx, output, txt, lax, _
                                                "Invalid moddn record contains an empty ""newrdn"" specifier", "record")
                                        skip_til_next_blankline(ldif, lineIdx)
                                    Else
                                        ' The new RDN is taken as written; the fromDN/toDN
                                        ' replacement is applied only to the record's DN.
                                        newRDN = ldif(lineIdx).Substring(7).Trim
                                        lineIdx += 1

                                        ' Parse "deleteOldRdn" directive
                                        If lineIdx >= ldif.Length OrElse Not ldif(lineIdx).ToLower.StartsWith("deleteoldrdn:") OrElse ldif(lineIdx).Length < 14 Then
                                            ' A missing or empty deleteoldrdn line only warns;
                                            ' lineIdx is not advanced, so the same line is then
                                            ' tested as newSuperior.
                                            syntaxwarn(ldif, lineMap, lineIdx, output, txt, _
                                                        "Invalid moddn directive without ""deleteOldRdn"" parameter found, assuming ""deleteOldRdn:0""", "directive")
                                        Else
                                            ' Substring(13) drops the thirteen characters of
                                            ' "deleteoldrdn:"; only "0" and "1" are accepted.
                                            vs = ldif(lineIdx).Substring(13).ToLower.Trim
                                            If vs <> "1" AndAlso vs <> "0" Then
                                                syntaxpanic(ldif, lineMap, lineIdx, output, txt, lax, _
                                                        "Invalid moddn parameter ""deleteOldRdn"" found, only ""0"" or ""1"" allowed", "record")
                                                skip_til_next_blankline(ldif, lineIdx)
                                                ' Marks the record so the moddn request below is not
                                                ' sent.
                                                parseWarning = True
                                            Else
                                                ' "1" sets True, "0" leaves False; then the parser
                                                ' moves to the optional newsuperior line.
                                                deleteOldRdn = vs = "1"
                                                lineIdx += 1
                                            End If
                                        End If

                                        ' Parse "newSuperior" parameter
                                        newParentDN = ""
                                        ' newsuperior is optional: a blank entry or the end of
                                        ' data here means the entry keeps its parent.
                                        If lineIdx < ldif.Length AndAlso ldif(lineIdx).Trim.Length > 0 Then
                                            If Not ldif(lineIdx).ToLower.StartsWith("newsuperior:") Then
                                                syntaxwarn(ldif, lineMap, lineIdx, output, txt, _
                                                            "Unknown parameter found in moddn record, ignoring", "record")
                                                ' Any other directive in this position is ignored
                                                ' with the rest of the record, and the move is still
                                                ' sent without a new parent.
                                                skip_til_next_blankline(ldif, lineIdx)
                                            ElseIf ldif(lineIdx).Length < 13 Then
                                                syntaxwarn(ldif, lineMap, lineIdx, output, txt, _
                                                            "Empty ""newSuperior:"" paramater found, ignoring", "record")
                                                skip_til_next_blankline(ldif, lineIdx)
                                            Else
                                                ' Substring(12) drops the twelve characters of
                                                ' "newsuperior:"; the new parent DN is lowercased
                                                ' before it is sent.
                                                newParentDN = ldif(lineIdx).Substring(12).ToLower.Trim
                                                lineIdx += 1
                                            End If
                                        End If

                                        ' Construct the moddn request 
                                        If Not parseWarning Then
                                            Try
                                                ' The constructor takes the current DN, the new
                                                ' parent and the new RDN in that order.
                                                moddnRequest = New DirectoryServices.Protocols.ModifyDNRequest(dn, newParentDN, newRDN)
                                                ' An empty string is replaced by Nothing so no new
                                                ' superior is requested and the entry stays under
                                                ' its current parent.
                                                If newParentDN.Length = 0 Then moddnRequest.NewParentDistinguishedName = Nothing
                                                moddnRequest.DeleteOldRdn = deleteOldRdn
                                                moddnRequest.Controls.Add(ld)
                                                For moddnValIdx = 0 To ctrl.Length - 1
                                                    moddnRequest.Controls.Add(ctrl(moddnValIdx))
                                                Next
                                                response = parentLex.ldapCon.SendRequest(moddnRequest)
                                                If response.ResultCode <> DirectoryServices.Protocols.ResultCode.Success Then ldappanic(ldif, lineMap, dnLine, _
                                                                                                                                        output, txt, lax, _
                                                                                                                                        "MODDN", tidyError(response), "record", dn)
                                                countModdn += 1
                                            Catch ex As Exception
                                                ldappanic(ldif, lineMap, dnLine, _
                                                        output, txt, lax, _
                                                        "MODDN", tidyError(ex), "record", dn)

                                            End Try
                                        End If
                                    End If

                                    ' Steps over the record's terminating blank entry; this can
                                    ' leave lineIdx one past the end of ldif, which ends the main
                                    ' loop.
                                    lineIdx += 1
                                    '----------------------------------------------------------------------------
                                Case "modify"

                                    ' Process modify specifiers
                                    modifyAttributes = New Collections.Hashtable
                                    ' modList collects one DirectoryAttributeModification per
                                    ' correctly closed add:/delete:/replace: spec of this record.
                                    modList = {}
                                    lineIdx += 1
                                    ' A modify record with no spec lines is reported; nothing is
                                    ' sent and lineIdx stays on the blank entry.
                                    If lineIdx >= ldif.Length OrElse ldif(lineIdx).Trim.Length = 0 Then
                                        syntaxpanic(ldif, lineMap, lineIdx, output, txt, lax, _
                                                    "Invalid modify specifier, ""add:"", ""delete:"" or ""replace:"" expected", "record")
                                    Else
                                        ' Each pass handles one spec; the loop ends at the blank
                                        ' entry that closes the record.
                                        While lineIdx < ldif.Length AndAlso ldif(lineIdx).Trim.Length > 0
                                            If lineIdx >= ldif.Length OrElse _
                                                    Not ((ldif(lineIdx).ToLower.StartsWith("add:")) OrElse _
                                                         (ldif(lineIdx).ToLower.StartsWith("delete:")) OrElse _
                                                         (ldif(lineIdx).ToLower.StartsWith("replace:"))) Then
                                                ' A line that is not a spec header is warned about
                                                ' and skipped up to the next "-" or blank entry.
                                                syntaxwarn(ldif, lineMap, lineIdx, output, txt, _
                                                        "Invalid modify specifier, only ""add:"", ""delete:"" and ""replace:"" allowed", "record")
                                                skip_til_next_modifyrecord(ldif, lineIdx)
                                            ElseIf ldif(lineIdx).Length = ldif(lineIdx).IndexOf(":") + 1 Then
                                                syntaxwarn(ldif, lineMap, lineIdx, output, txt, _
                                                        "Invalid modify specifier, attribute description expected", "record")
                                                skip_til_next_modifyrecord(ldif, lineIdx)
                                            Else
                                                ' Initialize modify operation
                                                modOp = ldif(lineIdx).Substring(0, ldif(lineIdx).IndexOf(":")).Trim.ToLower
                                                modAttr = ldif(lineIdx).Substring(ldif(lineIdx).IndexOf(":") + 1).Trim.ToLower
                                                lineIdx += 1
                                                ' gotParam stays True until a "-" closes the spec;
                                                ' modNextLine turns False when a problem was already
                                                ' reported and skipped.
                                                gotParam = True
                                                modNextLine = True
                                                ' A fresh hashtable per spec means each modification
                                                ' carries only its own values.
                                                modifyAttributes = New Collections.Hashtable

                                                ' Parse the modify attrval-specs
                                                While lineIdx < ldif.Length AndAlso ldif(lineIdx).Trim.Length > 0
                                                    ' A "-" line closes the spec; its values are
                                                    ' complete.
                                                    If ldif(lineIdx).Trim = "-" Then
                                                        gotParam = False
                                                        Exit While
                                                    ElseIf Not ldif(lineIdx).ToLower.StartsWith(modAttr & ":") Then
                                                        ' Value lines must repeat the spec's attribute
                                                        ' followed by a colon; both sides are lowercased, so
                                                        ' differences in case are accepted.
                                                        syntaxwarn(ldif, lineMap, lineIdx, output, txt, _
                                                                "Invalid modify record found, should start with """ & modAttr & """", "record")
                                                        skip_til_next_modifyrecord(ldif, lineIdx)
                                                        modNextLine = False
                                                        Exit While
                                                    Else
                                                        If ldif(lineIdx).Length > ldif(lineIdx).IndexOf(":") + 1 Then
                                                            ' As in the add branch, the value keeps any ":" or
                                                            ' "<" marker for get_attr_value.
                                                            attrValue = ldif(lineIdx).Substring(ldif(lineIdx).IndexOf(":") + 1)
                                                        Else
                                                            attrValue = ""
                                                        End If

                                                        ' Options are removed from modAttr itself, so the
                                                        ' name sent to the server has no options.
                                                        If modAttr.Contains(";") AndAlso _
                                                           modAttr.Length > modAttr.IndexOf(";") + 1 Then
                                                            ' Remove attribute type options
                                                            attrString = modAttr.Substring(modAttr.IndexOf("+") + 1)
                                                            modAttr = modAttr.Substring(0, modAttr.IndexOf(";"))
                                                        Else
                                                            ' Remove semicolons without options (unneccessary)
                                                            attrString = ""
                                                            modAttr = Replace(modAttr, ";", "")
                                                        End If

                                                        ' All values of the spec are stored under the key
                                                        ' modAttr in modifyAttributes.
                                                        If Not get_attr_value(parentLex, attrValue, ldifDirectory, fromDN, toDN, modAttr, modifyAttributes, errorStr) Then
                                                            syntaxwarn(ldif, lineMap, lineIdx, output, txt, errorStr, "record")
                                                            skip_til_next_modifyrecord(ldif, lineIdx)
                                                            modNextLine = False
                                                            Exit While
                                                        End If
                                                    End If

                                                    ' Moves to the next value line, or to the "-" or
                                                    ' blank entry that ends the spec.
                                                    lineIdx += 1
                                                End While
                                                ' Only a spec closed by "-" becomes a modification:
                                                ' "replace: description", "description: one", "-"
                                                ' gives one Replace with value "one"; "delete:
                                                ' description", "-" gives a Delete with no values,
                                                ' which in LDAP removes the whole attribute.
                                                If Not gotParam Then
                                                    ' Construct the modification rule for the current attribute
                                                    Try
                                                        ldapMod = New DirectoryServices.Protocols.DirectoryAttributeModification
                                                        ldapMod.Name = modAttr
                                                        ' modOp can only be add, delete or replace here,
                                                        ' because the header check above rejected anything
                                                        ' else.
                                                        Select Case modOp
                                                            Case "add" : ldapMod.Operation = DirectoryServices.Protocols.DirectoryAttributeOperation.Add
                                                            Case "delete" : ldapMod.Operation = DirectoryServices.Protocols.DirectoryAttributeOperation.Delete
                                                            Case "replace" : ldapMod.Operation = DirectoryServices.Protocols.DirectoryAttributeOperation.Replace
                                                        End Select
                                                        ' Values are copied into the modification; an
                                                        ' unexpected value type throws and lands in the
                                                        ' Catch below.
                                                        put_values_to_mod(ldapMod, modifyAttributes)
                                                        ' UBound of the empty array is -1, so the first
                                                        ' modification goes to index 0.
                                                        ReDim Preserve modList(UBound(modList) + 1)
                                                        modList(UBound(modList)) = ldapMod
                                                    Catch ex As Exception
                                                        ' This is reported at the current line; Exit While
                                                        ' leaves the spec loop, and modifications collected
                                                        ' before it are still sent below.
                                                        ldappanic(ldif, lineMap, lineIdx, _
                                                            output, txt, lax, _
                                                            "MODIFY", "Attribute """ & modAttr & """ " & tidyError(ex), "LDIF record", dn)
                                                        skip_til_next_blankline(ldif, lineIdx)
                                                        Exit While
                                                    End Try
                                                ElseIf modNextLine Then
                                                    ' A spec that runs into the record's blank entry
                                                    ' without a closing "-" is an error and is not
                                                    ' added.
                                                    syntaxpanic(ldif, lineMap, lineIdx, output, txt, lax, _
                                                                "Invalid modify specifier, was not closed with <CRLF>""-""<CRLF>", "LDIF record")
                                                    skip_til_next_blankline(ldif, lineIdx)
                                                    Exit While

                                                End If

                                            End If ' check error conditions for beginning of modify directive

                                            ' After a closed spec lineIdx sits on the "-" line,
                                            ' and stepping over it starts the next header; on the
                                            ' blank entry it stays put, so the loop ends.
                                            If lineIdx < ldif.Length AndAlso ldif(lineIdx).Trim.Length > 0 Then lineIdx += 1
                                        End While


                                        ' Construct the modify request
                                        If modList.Length > 0 Then
                                            Try
                                                ' All modifications of a record travel in one
                                                ' request, in the order the specs appeared.
                                                modifyRequest = New DirectoryServices.Protocols.ModifyRequest(dn, modList)
                                                modifyRequest.Controls.Add(ld)
                                                For moddnValIdx = 0 To ctrl.Length - 1
                                                    modifyRequest.Controls.Add(ctrl(moddnValIdx))
                                                Next
                                                response = parentLex.ldapCon.SendRequest(modifyRequest)
                                                If response.ResultCode <> DirectoryServices.Protocols.ResultCode.Success Then ldappanic(ldif, lineMap, dnLine, _
                                                                                                                                    output, txt, lax, _
                                                                                                                                    "MODIFY", tidyError(response), "record", dn)
                                                countModify += 1
                                            Catch ex As Exception
                                                ldappanic(ldif, lineMap, dnLine, _
                                                        output, txt, lax, _
                                                        "MODIFY", tidyError(ex), "record", dn)
                                            End Try
                                        End If
                                    End If

                                    '----------------------------------------------------------------------------
                                Case Else
                                    ' Any changetype other than add, delete, modrdn, moddn or
                                    ' modify skips the record.
                                    syntaxpanic(ldif, lineMap, lineIdx, output, txt, lax, _
                                                "Unknown changetype """ & changeType & """ specifier found", "attribute")
                                    skip_til_next_blankline(ldif, lineIdx)
                            End Select
                        End If
                    End If
                End If

                ' lineIdx can pass ldif.Length (for example after the moddn branch), and
                ' ProgressBar throws when Value exceeds Maximum, so the bar is only updated within
                ' range.
                If output And lineIdx <= pgb.Maximum Then
                    pgb.Value = lineIdx
                    My.Application.DoEvents()
                End If

            End While

        Catch ex As Exception
            ' Strict-mode syntaxpanic and ldappanic throw an exception with message "LEX" after
            ' printing their report, so that message is not rethrown when output is on.
            If output And ex.Message = "LEX" Then
                ' OK (Error has already been reported in "syntaxpanic" / "ldappanic"
            Else
                ' A bare Throw rethrows the current exception, keeping its stack trace for the
                ' caller.
                Throw
            End If
        Finally
            If output Then
                ' The Finally runs on normal end, Exit Sub, abort and exceptions, so the
                ' statistics are always printed when output is on.
                boldline(txt, vbCrLf & Now & " Finished parsing LDIF content...")
                outputStats(txt, countAdd, countDelete, countModify, countModdn, _
                            countErrLDAP, countErrSyntax, countWrnSyntax)
                ' Moving the caret to the end and scrolling brings the summary into view.
                txt.Select(txt.Text.Length, 0)
                txt.ScrollToCaret()
                lbl.Visible = False
                pgb.Visible = False
                pgb.Value = 0
                My.Application.DoEvents()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Converts one raw attribute value into a String or Byte array and appends it to the entry for
    ''' attrName in attributes, creating the entry if needed. The leading marker decides the form:
    ''' ":" means base64, "&lt;" means a file reference relative to ldifDirectory, anything else is
    ''' a plain string. Any failure is caught and returned as False with the message in errStr,
    ''' leaving attributes unchanged.
    ''' </summary>
    Private Function get_attr_value(ByVal parentLex As lex, _
                                    ByVal valueString As String, _
                                    ByVal ldifDirectory As String, _
                                    ByVal fromDN As String, _
                                    ByVal toDN As String, _
                                    ByVal attrName As String, _
                                    ByRef attributes As Collections.Hashtable, _
                                    ByRef errStr As String) As Boolean

        Dim currentVal() As Object
        Dim attrValue As String = ""
        Dim nativeString As String = ""
        Dim currentValEntry As Object
        Dim fStream As IO.FileStream = Nothing
        Dim fileName As String
        Dim fileData() As Byte

        Try
            ' Process depending on specified marker ("<" or ":") 
            If valueString.Length = 0 Then
                ' An empty value becomes a zero-length byte array and bypasses the DN replacement
                ' below.
                currentValEntry = New Byte() {}
            Else
                ' The marker is the first character after trimming, matching the text that follows
                ' the first colon of the LDIF line.
                Select Case valueString.Trim.Substring(0, 1)
                    Case ":"
                        ' The decoded bytes are stored; the UTF-8 text in attrValue is only used
                        ' to test and apply the DN replacement.
                        currentValEntry = Convert.FromBase64String(valueString.Substring(1).Trim)
                        attrValue = Text.Encoding.UTF8.GetString(currentValEntry)
                    Case "<"
                        ' Read value from file reference (Return as binary value)
                        Try
                            fileName = Replace(valueString.Substring(1).Trim, "file://", "", 1, -1, vbTextCompare).Trim
                            fileName = My.Computer.FileSystem.CombinePath(ldifDirectory, fileName)
                            fStream = New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
                            fileData = {}
                            ' The buffer is sized to the file length and filled by one Read call.
                            ReDim fileData(fStream.Length - 1)
                            fStream.Read(fileData, 0, fStream.Length)
                            fStream.Close()
                            ' File contents are stored as bytes, like base64 values.
                            currentValEntry = fileData.Clone
                            attrValue = Text.Encoding.UTF8.GetString(currentValEntry)
                        Catch ex As Exception
                            ' The original error is kept as the inner exception; the outer Catch
                            ' turns the wrapper into errStr.
                            Try : fStream.Close() : Catch : End Try
                            Throw New Exception("Could not read data from input file: " & valueString.Substring(1).Trim, ex)
                        End Try
                    Case Else
                        ' Plain values are stored as trimmed strings.
                        currentValEntry = valueString.Trim
                        attrValue = currentValEntry
                End Select

                ' Replace "from" with "to"  (string pattern)
                If fromDN.Length > 0 AndAlso _
                    containsDN(Nothing, attrName, attrValue, parentLex.gotSchema, parentLex.schIdx, nativeString) Then
                    ' Only when fromDN is set and containsDN returns True is the value swapped
                    ' case-insensitively, and it is then stored as a String even if it came from
                    ' base64 or a file.
                    currentValEntry = Replace(attrValue, fromDN, toDN, 1, -1, vbTextCompare)
                End If
            End If

            ' Append value entry to value array
            If attributes.ContainsKey(attrName) Then
                ' An existing entry's array grows by one, so multi-valued attributes collect their
                ' values in file order.
                currentVal = attributes.Item(attrName)
                ReDim Preserve currentVal(UBound(currentVal) + 1)
                currentVal(UBound(currentVal)) = currentValEntry
                attributes.Item(attrName) = currentVal
            Else
                ' First value for this name: a one-element Object array.
                attributes.Add(attrName, New Object() {currentValEntry})
            End If

            errStr = ""
            Return True
        Catch ex As Exception
            ' Covers bad base64, unreadable files and conversion errors alike.
            errStr = tidyError(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies the values gathered for one modify spec into ldapMod, adding Strings and Byte arrays
    ''' in two separate groups. Any other value type throws, which import_ldif reports through
    ''' ldappanic. An empty hashtable adds no values.
    ''' </summary>
    Private Sub put_values_to_mod(ByRef ldapMod As DirectoryServices.Protocols.DirectoryAttributeModification, _
                                  ByVal valueHash As Collections.Hashtable)
        Dim vs() As Object = Nothing
        Dim vsByte As Byte()() = {}
        Dim vsString() As String = {}
        Dim i As Integer
        Dim attrKey As String

        If valueHash.Count > 0 Then
            ' Each modify spec fills its hashtable under the single key modAttr, so this loop
            ' leaves vs holding that key's values; Clone copies the array.
            For Each attrKey In valueHash.Keys
                vs = valueHash.Item(attrKey).Clone
            Next

            ' Values are sorted by runtime type into a String array and an array of Byte arrays.
            For i = 0 To vs.Length - 1
                If TypeOf vs(i) Is String Then
                    ReDim Preserve vsString(vsString.Length)
                    vsString(vsString.Length - 1) = vs(i)
                ElseIf TypeOf vs(i) Is Byte() Then
                    ReDim Preserve vsByte(vsByte.Length)
                    vsByte(vsByte.Length - 1) = vs(i)
                Else
                    ' get_attr_value only stores String or Byte arrays, so this is reached only
                    ' for values built some other way.
                    Throw New Exception("Parameter type mismatch while preparing the LDAP modifications")
                End If
            Next

            ' Strings are added before byte arrays, so a spec mixing both sends them grouped by
            ' type rather than in file order.
            If vsString.Length > 0 Then
                ldapMod.AddRange(vsString)
            End If

            If vsByte.Length > 0 Then
                ldapMod.AddRange(vsByte)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Turns the value text of a control line into bytes: ":" means base64, "&lt;" means a file
    ''' relative to ldifDirectory, anything else is the UTF-8 encoding of the trimmed text. Returns
    ''' False with the message in errStr on any failure; import_ldif calls it only with a non-empty
    ''' value.
    ''' </summary>
    Private Function get_control_value(ByVal ldifDirectory As String, _
                                       ByVal valueString As String, _
                                       ByRef valueData() As Byte, _
                                       ByRef errStr As String) As Boolean

        Dim fStream As IO.FileStream = Nothing
        Dim fileName As String
        Dim fileData() As Byte

        Try
            ' Process depending on specified marker ("<" or ":") 
            Select Case valueString.Trim.Substring(0, 1)
                Case ":"
                    ' Base64 text after the marker is decoded directly into the control value.
                    valueData = Convert.FromBase64String(valueString.Substring(1).Trim)
                Case "<"
                    ' Read value from file reference (Return as binary value)
                    Try
                        fileName = Replace(valueString.Substring(1).Trim, "file://", "", 1, -1, vbTextCompare).Trim
                        fileName = My.Computer.FileSystem.CombinePath(ldifDirectory, fileName)
                        fStream = New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
                        fileData = {}
                        ReDim fileData(fStream.Length - 1)
                        fStream.Read(fileData, 0, fStream.Length)
                        fStream.Close()
                        ' The bytes read from the file become the control value.
                        valueData = fileData.Clone
                    Catch ex As Exception
                        Try : fStream.Close() : Catch : End Try
                        ' The outer Catch turns this into errStr for the warning printed by
                        ' import_ldif.
                        Throw New Exception("Could not read data from input file: " & valueString.Substring(1).Trim, ex)
                    End Try
                Case Else
                    ' Plain text becomes its UTF-8 bytes.
                    valueData = Text.Encoding.UTF8.GetBytes(valueString.Trim)
            End Select

            errStr = ""
            Return True
        Catch ex As Exception
            ' The Boolean result plus errStr lets the caller warn and carry on without the
            ' control.
            errStr = tidyError(ex)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Moves idx forward to the next blank entry or to ldif.Length; the caller's loop then skips
    ''' the blanks and starts the next record.
    ''' </summary>
    Private Sub skip_til_next_blankline(ByRef ldif() As String, _
                                        ByRef idx As Integer)
        ' If idx is already on a blank entry, it does not move.
        While idx < ldif.Length AndAlso ldif(idx).Trim.Length > 0
            idx += 1
        End While
    End Sub

    ''' <summary>
    ''' Moves idx to the next "-" line, the next blank entry or ldif.Length, so a bad modify spec is
    ''' abandoned without leaving its record.
    ''' </summary>
    Private Sub skip_til_next_modifyrecord(ByRef ldif() As String, _
                                        ByRef idx As Integer)
        ' Stopping on "-" lets import_ldif step over the separator and continue with the next
        ' spec.
        While idx < ldif.Length AndAlso ldif(idx).Trim.Length > 0 AndAlso ldif(idx).Trim <> "-"
            idx += 1
        End While
    End Sub

    ''' <summary>
    ''' Appends the text and a line break to the RichTextBox and colors the appended text black.
    ''' </summary>
    Public Sub boldline(ByVal txt As RichTextBox, ByVal output As String)
        Dim countIdx As Integer
        Dim endIdx As Integer

        countIdx = txt.Text.Length
        txt.AppendText(output)
        endIdx = txt.Text.Length
        txt.AppendText(vbCrLf)
        ' The selection covers the appended text but not the line break after it.
        txt.Select(countIdx, endIdx - countIdx)
        txt.SelectionColor = Drawing.Color.Black

    End Sub

    ''' <summary>
    ''' Writes two summary lines, indented by ident, with per-operation success counts and error and
    ''' warning counts, then recolors each non-zero figure: successes black, errors and warnings
    ''' red.
    ''' </summary>
    Public Sub outputStats(ByVal txt As RichTextBox, ByVal countAdd As Integer, _
                    ByVal countDelete As Integer, ByVal countModify As Integer, ByVal countModdn As Integer, _
                    ByVal countErrLDAP As Integer, ByVal countErrSyntax As Integer, ByVal countWrnSyntax As Integer)
        Dim txtLen As Integer
        Dim txtStart As Integer
        Dim startPos As Integer
        Dim statsStart As Integer

        ' txtStart marks where the summary begins so the searches below cannot match earlier log
        ' text.
        txtStart = txt.Text.Length
        txt.AppendText(ident & "Successfull LDAP operations: add:" & countAdd & _
                                                "; delete:" & countDelete & _
                                                "; modify:" & countModify & _
                                                "; moddn:" & countModdn & vbCrLf)
        ' statsStart marks the start of the error line, whose first figure is the LDAP error
        ' count.
        statsStart = txt.Text.Length
        txt.AppendText(ident & "LDAP protocol errors:" & countErrLDAP & _
                        "; LDIF syntax errors:" & countErrSyntax & _
                        "; LDIF syntax warnings:" & countWrnSyntax & vbCrLf)

        If countAdd > 0 Then
            ' With countAdd 3 the first line holds "add:3; delete:..."; IndexOf("add:") finds the
            ' label and the length up to the next ";" selects exactly "add:3".
            startPos = txtStart + txt.Text.Substring(txtStart).IndexOf("add:")
            txtLen = txt.Text.Substring(startPos).IndexOf(";")
            txt.Select(startPos, txtLen)
            txt.SelectionColor = Drawing.Color.Black
        End If
        If countDelete > 0 Then
            startPos = txtStart + txt.Text.Substring(txtStart).IndexOf("delete:")
            txtLen = txt.Text.Substring(startPos).IndexOf(";")
            txt.Select(startPos, txtLen)
            txt.SelectionColor = Drawing.Color.Black
        End If
        If countModify > 0 Then
            startPos = txtStart + txt.Text.Substring(txtStart).IndexOf("modify:")
            txtLen = txt.Text.Substring(startPos).IndexOf(";")
            txt.Select(startPos, txtLen)
            txt.SelectionColor = Drawing.Color.Black
        End If
        If countModdn > 0 Then
            startPos = txtStart + txt.Text.Substring(txtStart).IndexOf("moddn:")
            ' moddn is the last figure on its line, so no ";" follows it; the selection runs to
            ' the first space, which lies in the indent of the next line.
            txtLen = txt.Text.Substring(startPos).IndexOf(" ")
            txt.Select(startPos, txtLen)
            txt.SelectionColor = Drawing.Color.Black
        End If
        If countErrLDAP > 0 Then
            ' The selection starts at the beginning of the error line, so the indent and "LDAP
            ' protocol errors:N" are colored together.
            startPos = statsStart
            txtLen = txt.Text.Substring(startPos).IndexOf(";")
            txt.Select(startPos, txtLen)
            txt.SelectionColor = Drawing.Color.Red
        End If
        If countErrSyntax > 0 Then
            startPos = txtStart + txt.Text.Substring(txtStart).IndexOf("LDIF syntax errors:")
            txtLen = txt.Text.Substring(startPos).IndexOf(";")
            txt.Select(startPos, txtLen)
            txt.SelectionColor = Drawing.Color.Red
        End If
        If countWrnSyntax > 0 Then
            startPos = txtStart + txt.Text.Substring(txtStart).IndexOf("LDIF syntax warnings:")
            ' Warnings are the last figure, so the selection runs to the end of the text.
            txtLen = txt.Text.Substring(startPos).Length
            txt.Select(startPos, txtLen)
            txt.SelectionColor = Drawing.Color.Red
        End If

    End Sub

    ''' <summary>
    ''' Counts a syntax warning and, when output is on, prints the message, the 1-based source line
    ''' and the offending LDIF line. It never throws, whatever the mode, so the caller always
    ''' decides how far to skip.
    ''' </summary>
    Private Sub syntaxwarn(ByRef ldif() As String, _
            ByRef lineMap As Collections.Hashtable, ByVal idx As Integer, _
            ByVal output As Boolean, ByVal txt As RichTextBox, ByVal errStr As String, _
            ByVal nextString As String)

        countWrnSyntax += 1
        If output Then
            ' lineMap turns the index into the physical line; when idx is at or past the end of
            ' ldif, no line number is printed.
            txt.AppendText("---> Syntax warning " & _
                           IIf(idx < ldif.Length, "in line " & lineMap(idx) + 1, "") & _
                            vbCrLf & "     " & _
                   Replace(Replace(errStr, vbCrLf, " "), vbLf, " ") & vbCrLf)
            If idx < ldif.Length Then
                txt.AppendText("     " & "Invalid LDIF line: " & ldif(idx) & vbCrLf & _
                               "     " & "Proceed to the next " & nextString & vbCrLf)
            Else
                txt.AppendText("     " & "End of LDIF file reached")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts a syntax error and, when output is on, prints the message in red and the offending
    ''' line in dark red with its 1-based source line. In strict mode it then throws an exception
    ''' with message "LEX", which import_ldif recognizes as already reported.
    ''' </summary>
    Private Sub syntaxpanic(ByRef ldif() As String, _
            ByRef lineMap As Collections.Hashtable, ByVal lineIdx As Integer, _
            ByVal output As Boolean, ByVal txt As RichTextBox, _
            ByVal lax As Boolean, ByVal errStr As String, ByVal nextString As String)

        Dim startPos As Integer
        Dim txtLen As Integer

        ' The counter goes up even when output is off, so the totals stay right.
        countErrSyntax += 1
        If output Then
            txt.AppendText("---> Syntax Error " & _
                           IIf(lineIdx < ldif.Length, "in line " & lineMap(lineIdx) + 1, "") & _
                            vbCrLf & "     ")

            startPos = txt.Text.Length
            txt.AppendText(Replace(Replace(errStr, vbCrLf, " "), vbLf, " "))
            txtLen = txt.Text.Length
            txt.AppendText(vbCrLf)
            ' Colors only the message text, not the prefix or the line break.
            txt.Select(startPos, txtLen - startPos)
            txt.SelectionColor = Drawing.Color.Red

            If lineIdx < ldif.Length Then
                ' LDIF data are available
                txt.AppendText("     " & _
                               "Invalid LDIF line: """)
                startPos = txt.Text.Length
                txt.AppendText(ldif(lineIdx))
                txtLen = txt.Text.Length
                txt.AppendText("""" & vbCrLf & _
                               IIf(lax, "     Proceed to the next " & nextString & vbCrLf, ""))
                txt.Select(startPos, txtLen - startPos)
                txt.SelectionColor = Drawing.Color.DarkRed
            Else
                ' No more LDIF data available
                txt.AppendText("     " & _
                               "End of LDIF file reached")
            End If
            txt.Select(txt.Text.Length, 0)
            txt.ScrollToCaret()

        End If

        ' The exception carries only "LEX" because the details were already printed.
        If Not lax Then
            Throw New Exception("LEX")
        End If

    End Sub

    ''' <summary>
    ''' Counts an LDAP failure and, when output is on, prints the operation, the 1-based source
    ''' line, the server's message in red and the affected DN in dark red. Like syntaxpanic, it
    ''' throws an exception with message "LEX" unless lax is set.
    ''' </summary>
    Private Sub ldappanic(ByRef ldif() As String, _
       ByRef lineMap As Collections.Hashtable, ByVal lineIdx As Integer, _
       ByVal output As Boolean, ByVal txt As RichTextBox, _
       ByVal lax As Boolean, _
       ByVal opStr As String, ByVal errStr As String, _
       ByVal nextString As String, ByVal dnStr As String)

        Dim startPos As Integer
        Dim endPos As Integer

        ' Counted in countErrLDAP, which outputStats reports as LDAP protocol errors.
        countErrLDAP += 1
        If output Then
            ' import_ldif passes the record's dn line for send failures, so the reported line is
            ' where the record starts.
            txt.AppendText("---> LDAP Error in " & opStr & " operation " & _
                           IIf(lineIdx < ldif.Length, "in line " & lineMap(lineIdx) + 1, "") & _
                           vbCrLf & "     ")

            startPos = txt.Text.Length
            txt.AppendText(Replace(Replace(errStr, vbCrLf, " "), vbLf, " "))
            endPos = txt.Text.Length
            txt.AppendText(vbCrLf)
            txt.Select(startPos, endPos - startPos)
            txt.SelectionColor = Drawing.Color.Red


            txt.AppendText("     " & _
                           "Object DN: """)
            startPos = txt.Text.Length
            txt.AppendText(dnStr)
            endPos = txt.Text.Length
            txt.AppendText("""" & vbCrLf & _
                           IIf(lax, "     Proceed to the next " & nextString & vbCrLf, ""))
            txt.Select(startPos, endPos - startPos)
            txt.SelectionColor = Drawing.Color.DarkRed
            txt.Select(txt.Text.Length, 0)
            txt.ScrollToCaret()

        End If

        ' In lax mode control returns to the caller, which moves on to the next record.
        If Not lax Then
            Throw New Exception("LEX")
        End If

    End Sub

    ' Counters for ldif import operations
    Dim countAdd As Integer
    ''' <summary>
    ''' Like countAdd, these are reset by import_ldif and incremented by it or by the reporting
    ''' helpers.
    ''' </summary>
    Dim countDelete As Integer
    Dim countModdn As Integer
    Dim countModify As Integer
    ''' <summary>
    ''' Incremented by ldappanic only.
    ''' </summary>
    Dim countErrLDAP As Integer
    ''' <summary>
    ''' Incremented by syntaxpanic; countWrnSyntax is incremented by syntaxwarn.
    ''' </summary>
    Dim countErrSyntax As Integer
    Dim countWrnSyntax As Integer
    ''' <summary>
    ''' One space more than the length of the current date-time text, so summary lines line up under
    ''' timestamped lines written with Now; it is computed once, when the module is first used.
    ''' </summary>
    Dim ident As String = StrDup(CStr(Now).Length + 1, " ")

End Module
