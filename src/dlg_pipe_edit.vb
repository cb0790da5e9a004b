' Provides the dialog for adding or editing one pipe script entry in the parent dlg_pipe tree, and
' turns the typed command into an executable, its arguments, a working folder and an icon. A
' Nothing node puts the dialog in add mode; otherwise the fields are filled from the node's Tag.
' On OK the text is split into a path and parameters, resolved through the application folder,
' PATH and PATHEXT, then rewritten by file type. Batch files go through the command interpreter,
' and other extensions go through their registered open command. The icon is appended to
' G_pipeIcons, and the node stores that last index plus a five-element Tag array.
Option Compare Text
Imports System.IO
Imports System.Windows.Forms

Public Class dlg_pipe_edit
    ''' <summary>
    ''' Owner form: disabled while this dialog is open; btn_ok reads its trv selection.
    ''' </summary>
    Dim parentPipe As dlg_pipe
    ''' <summary>
    ''' Nothing means add mode; btn_ok sets it to either a matched existing node or a newly added
    ''' one.
    ''' </summary>
    Public pipeNode As TreeNode

    Public Sub New(ByVal parentControlVar As Form, ByVal pipeNodeVar As TreeNode)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        parentPipe = parentControlVar
        pipeNode = pipeNodeVar

        If IsNothing(pipeNodeVar) Then
            Me.Text = "Add new pipe script definition"
        Else
            Me.Text = "Edit pipe script definition"
            txt_name.Text = pipeNode.Text
            ' Tag(0) holds the script text as typed and Tag(4) the working folder, matching the
            ' array written in btn_ok.
            txt_script.Text = pipeNode.Tag(0)
            txt_folder.Text = pipeNode.Tag(4)
        End If
    End Sub

#Region "Events"
    Private Sub dlg_tree_browse_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Centers this dialog over the parent form.
        Me.Location = New Point(parentPipe.Location.X + parentPipe.Width / 2 - Me.Width / 2, parentPipe.Location.Y + parentPipe.Height / 2 - Me.Height / 2)
        parentPipe.Enabled = False
        parentPipe.childDlg = Me
        ' Setting TopMost and then clearing it brings the dialog to the front without leaving it
        ' always on top.
        Me.TopMost = True
        Me.TopMost = False
    End Sub

    Private Sub dlg_pipe_edit_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If IsNothing(pipeNode) Then
            txt_script.Select()
            txt_script.Focus()
        End If
    End Sub

    Private Sub dlg_tree_browse_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Undoes the Load handler's changes so the parent becomes usable again on any close, OK or
        ' Cancel.
        parentPipe.Enabled = True
        parentPipe.childDlg = Nothing
        parentPipe.Focus()
    End Sub

    Public Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Dim tmpNode As TreeNode = Nothing
        Dim overwriteNode As Boolean = False
        Dim inpExec As String = Nothing
        Dim execPath As String
        Dim execParams As String = ""
        Dim execWorkDir As String = ""
        ' In add mode the selected node is the parent, and duplicate names are checked only among
        ' its direct children.
        Dim selNode As TreeNode = parentPipe.trv.SelectedNode
        Dim MyDlgMsgBox As dlg_msgbox

        'check if there is a pipe with the same name
        If IsNothing(pipeNode) Then
            For Each tmpNode In selNode.Nodes
                ' Children whose ImageIndex is 0 never count as a name clash.
                If tmpNode.Text.ToLower = txt_name.Text.ToLower And tmpNode.ImageIndex <> 0 Then
                    overwriteNode = True
                    Exit For
                End If
            Next
            If overwriteNode = True Then
                MyDlgMsgBox = New dlg_msgbox("Pipe Factory", "There is another pipe with this name." & vbCrLf & vbCrLf & "Do you want to overwrite this pipe?", "", vbExclamation, vbYesNo, False, False, Me, 385, 130, 80)
                If MyDlgMsgBox.ShowDialog() = Windows.Forms.DialogResult.No Then
                    Return
                Else
                    ' On Yes the existing node is reused, so its text, icon and Tag are replaced
                    ' instead of a second node being added.
                    pipeNode = tmpNode
                End If
            Else
                pipeNode = New TreeNode()
                ' The node joins the tree before the script is parsed.
                selNode.Nodes.Add(pipeNode)
            End If
        End If

        'process the script and find the command line
        Try
            ' The whole input is lowercased, so execPath and execParams are stored in lowercase;
            ' only Tag(0) keeps the original text.
            inpExec = txt_script.Text.ToLower.Trim

            'determine the command line for our script
            If inpExec.StartsWith("""") Then
                execPath = inpExec
                Do While execPath.StartsWith("""")
                    execPath = execPath.Substring(1)
                Loop
                If Not execPath.Contains("""") Then
                    Throw New Exception("Invalid executable string" & inpExec)
                End If
                execParams = execPath.Substring(execPath.IndexOf("""") + 1).Trim
                execPath = execPath.Substring(0, execPath.IndexOf(""""))
            ElseIf inpExec.Contains(" ") Then
                ' Unquoted input is split at the first space, so a path containing spaces must be
                ' quoted.
                execPath = Split(inpExec, " ")(0)
                execParams = inpExec.Substring(inpExec.IndexOf(" ") + 1)
            Else
                execPath = inpExec
                execParams = ""
            End If
            ' Resolves the bare path to an existing file, or throws, which leads to the error box
            ' and return.
            inpExec = expand_to_fullpath(execPath).ToLower
            normalize_command(inpExec, execPath, execParams, execWorkDir)
            ' A folder chosen by the user overrides the one derived by normalize_command; the
            ' quotes added by btn_dir are stripped.
            If txt_folder.Text.Length > 0 Then execWorkDir = txt_folder.Text.Trim(""""c)

            'add the icon to the list of pipe icons
            Try
                ' If no icon can be found, a stock resource image is added instead, so exactly one
                ' image is appended either way.
                G_pipeIcons.Images.Add(get_icon(inpExec))
            Catch ex As Exception
                G_pipeIcons.Images.Add(My.Resources.Obj_Config)
            End Try

        Catch ex As Exception
            MyDlgMsgBox = New dlg_msgbox("Pipe Factory", "Pipe could not be created" & vbCrLf & vbCrLf & "Error message:", txt_script.Text & vbCrLf & tidyError(ex), vbExclamation, vbOKOnly, False, True, Me, 385, 190, 60)
            MyDlgMsgBox.ShowDialog()
            Return
        End Try

        'Save the new node to the global list of pipe scripts
        pipeNode.Text = txt_name.Text
        ' The image just appended is the last one, so Count - 1 is its index.
        pipeNode.ImageIndex = G_pipeIcons.Images.Count - 1
        pipeNode.SelectedImageIndex = G_pipeIcons.Images.Count - 1
        pipeNode.Tag = New Object() {txt_script.Text, execPath, execParams, pipeNode.ImageIndex, execWorkDir}
        selNode.Expand()
        parentPipe.trv.SelectedNode = pipeNode

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btn_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browse.Click
        If dlg_file.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The path is wrapped in quotes so the quoted branch in btn_ok keeps any spaces.
            txt_script.Text = """" & dlg_file.FileName & """"
        End If
    End Sub

    Private Sub btn_dir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_dir.Click
        If dlg_folder.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_folder.Text = """" & dlg_folder.SelectedPath & """"
        End If
    End Sub

    Private Sub txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_name.TextChanged, txt_script.TextChanged
        btn_ok.Enabled = (txt_name.Text.Length > 0 And txt_script.Text.Length > 0)
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Rewrites execPath, execParams and execWorkDir by file type. .exe and .com run directly; .cmd
    ''' and .bat run through the command interpreter; any other extension runs through its
    ''' registered open command. The working folder is always the script's own folder.
    ''' </summary>
    Public Sub normalize_command(ByVal fullPath As String, ByRef execPath As String, ByRef execParams As String, ByRef execWorkDir As String)
        Dim tmpString1 As String = Nothing
        Dim tmpString2 As String = Nothing

        'determine the work dir
        execWorkDir = get_parent_folder(fullPath)

        If fullPath.EndsWith(".exe") OrElse fullPath.EndsWith(".com") Then
            execPath = fullPath
            'execParams already set
        ElseIf fullPath.EndsWith(".cmd") OrElse fullPath.EndsWith(".bat") Then
            Try
                ' If COMSPEC is unset, the variable is left unexpanded and the lookup throws, so
                ' the code falls back to searching for cmd.
                execPath = expand_to_fullpath("%comspec%").ToLower
            Catch
                Try
                    execPath = expand_to_fullpath("cmd").ToLower
                Catch
                    Throw New Exception("No %COMSPEC% on this machine")
                End Try
            End Try
            ' This replaces execParams, e.g. /c call "c:\tools\run.bat".
            execParams = "/c call """ & fullPath & """"
        Else
            tmpString1 = fullPath.Substring(fullPath.LastIndexOf("."))
            execPath = find_executable(tmpString1)
            execPath = expand_to_fullpath(execPath)
            If fullPath.Contains(" ") AndAlso Not fullPath.StartsWith("""") Then
                ' Example: c:\my docs\a.py with params x becomes "c:\my docs\a.py" x, passed to
                ' the .py handler.
                execParams = """" & fullPath & """ " & execParams
            Else
                execParams = Trim(fullPath & " " & execParams)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks an icon by file type. An .exe uses its own first icon. .com, .cmd and .bat use the
    ''' command interpreter's icon. Other extensions follow the registry's DefaultIcon entry for the
    ''' extension's class.
    ''' </summary>
    Public Function get_icon(ByVal fullPath As String) As Icon
        Dim tmpIconIndex As Integer
        Dim execPath As String = Nothing
        Dim tmpString1 As String
        If fullPath.EndsWith(".exe") Then
            get_icon = extract_icon(fullPath, 0)
        ElseIf fullPath.EndsWith(".com") OrElse fullPath.EndsWith(".cmd") OrElse fullPath.EndsWith(".bat") Then
            Try
                execPath = expand_to_fullpath("%comspec%").ToLower
            Catch
                Try
                    execPath = expand_to_fullpath("cmd").ToLower
                Catch
                    Throw New Exception("No %COMSPEC% on this machine")
                End Try
            End Try
            get_icon = extract_icon(execPath, 0)
        Else
            If Not fullPath.Contains(".") OrElse fullPath.EndsWith(".") Then
                Throw New Exception("Invalid script command")
            End If
            tmpString1 = fullPath.Substring(fullPath.LastIndexOf("."))

            Dim str1 As String = Nothing
            Dim str2 As String = Nothing
            ' Two-step lookup: the extension's default value names a class, and that class's
            ' DefaultIcon default value names the icon source.
            If Not get_reg_str("HKEY_CLASSES_ROOT\" & tmpString1, "", str1) OrElse _
            Not get_reg_str("HKEY_CLASSES_ROOT\" & str1 & "\DefaultIcon", "", str2) Then
                Throw New Exception("Could not find icon definition for file extension " & tmpString1.ToUpper)
            End If

            ' Example: "c:\x\app.exe",2 gives path c:\x\app.exe and icon index 2.
            If str2.Contains(",") AndAlso Not str2.EndsWith(",") Then
                execPath = Split(str2, ",")(0).Trim(""""c)
                ' A non-numeric index fails this conversion; the caller catches it and uses the
                ' stock icon.
                tmpIconIndex = Split(str2, ",")(1)
            ElseIf str2.StartsWith("%") OrElse _
            str2.Trim(""""c).StartsWith("%") Then
                execPath = find_executable(tmpString1)
                tmpIconIndex = 0
            Else
                execPath = str2
                tmpIconIndex = 0
            End If

            execPath = execPath.Trim(""""c, "'"c)
            get_icon = extract_icon(execPath, tmpIconIndex)
        End If
    End Function

    ''' <summary>
    ''' Returns the full path of the first existing file matching the command, after expanding
    ''' environment variables. A name without a dot is tried with each PATHEXT suffix in order. A
    ''' command without a colon is tried under G_appPath and then under each PATH folder. It throws
    ''' if nothing matches.
    ''' </summary>
    Public Function expand_to_fullpath(ByVal command As String) As String
        Dim pathExt() As String
        Dim tmpString1 As String = Nothing
        Dim tmpString2 As String
        Dim extensions() As String = New String() {}
        Dim path() As String = New String() {}
        Dim i As Integer

        command = System.Environment.ExpandEnvironmentVariables(command)
        If command.Contains("\") Then
            If command.LastIndexOf("\") = command.Length - 1 Then Throw New Exception("Invalid Command [ends with ""\""]")
            tmpString2 = command.Substring(command.LastIndexOf("\") + 1)
        Else
            tmpString2 = command
        End If

        ' Example: cmd becomes cmd.COM, cmd.EXE, and so on, using the fallback list when PATHEXT
        ' is unset.
        If Not tmpString2.Contains(".") Then
            tmpString1 = Environment.GetEnvironmentVariable("pathext")
            If IsNothing(tmpString1) Then tmpString1 = ".COM;.EXE;.BAT;.CMD;.VBS"
            pathExt = Split(tmpString1.Trim(), ";")
            ReDim extensions(pathExt.Length - 1)
            For i = 0 To pathExt.Length - 1
                extensions(i) = command & pathExt(i)
            Next
        Else
            extensions = {command}
        End If

        For i = 0 To extensions.Length - 1
            extensions(i) = System.Environment.ExpandEnvironmentVariables(extensions(i))

            ' Commands with no drive colon, including relative paths with backslashes, are joined
            ' to G_appPath and then to each PATH entry.
            If Not command.Contains(":") Then
                If File.Exists(G_appPath & extensions(i)) Then
                    Return G_appPath & extensions(i)
                End If
                tmpString1 = Environment.GetEnvironmentVariable("path")
                If IsNothing(tmpString1) Then Throw New Exception("Invalid Command [no PATH var found in environment]")
                path = Split(tmpString1.Trim(), ";")

                For tmpInt As Integer = 0 To path.Length - 1
                    If Not path(tmpInt).EndsWith("\") Then
                        path(tmpInt) &= "\"
                    End If
                    If File.Exists(path(tmpInt) & extensions(i)) Then
                        Return path(tmpInt) & extensions(i)
                    End If
                Next
            ElseIf File.Exists(extensions(i)) Then
                Return extensions(i)
            End If
        Next

        Throw New Exception("Invalid Command [file not found]")
    End Function

    ''' <summary>
    ''' Reads the extension's class from HKEY_CLASSES_ROOT and then that class's shell\open\command.
    ''' It returns only the first token of that command: the quoted part if it is quoted, otherwise
    ''' everything before the first space, with environment variables expanded.
    ''' </summary>
    Public Function find_executable(ByVal extension As String) As String
        Dim tmpString1 As String = Nothing
        Dim execPath As String = Nothing

        If Not extension.StartsWith(".") Then
            extension = "." & extension
        End If

        If Not get_reg_str("HKEY_CLASSES_ROOT\" & extension, "", tmpString1) OrElse _
           Not get_reg_str("HKEY_CLASSES_ROOT\" & tmpString1 & "\shell\open\command", "", execPath) Then
            Throw New Exception("Could not find executable for file extension " & extension.ToUpper)
        End If

        Try
            execPath = execPath.Trim
            If execPath.StartsWith("""") Then
                Do While execPath.StartsWith("""")
                    execPath = execPath.Substring(1)
                Loop
                If Not execPath.Contains("""") Then
                    Throw New Exception("Invalid executable for file extension " & extension.ToUpper)
                End If
                execPath = execPath.Substring(0, execPath.IndexOf(""""))
            ElseIf execPath.Contains(" ") Then
                execPath = Split(execPath, " ")(0).Trim()
            End If
            execPath = execPath.Trim
            execPath = System.Environment.ExpandEnvironmentVariables(execPath)
            Return execPath

        Catch ex As Exception
            Throw New Exception("Invalid executable for file extension " & extension.ToUpper)
        End Try
    End Function

    Public Function get_parent_folder(ByVal fullPath As String) As String
        Dim tmpString1 As String

        ' Returns everything before the last backslash; a path with no backslash makes Substring
        ' throw.
        tmpString1 = fullPath.Substring(0, fullPath.LastIndexOf("\"))
        Return tmpString1
    End Function

#End Region
End Class
