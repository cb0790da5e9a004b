Option Compare Text

Imports System.DirectoryServices.Protocols
Imports System.Security.Cryptography
Imports Microsoft.Win32

Public Module mod_helper

    '---------------------------------------------------------------------------'
    ' delegates for the Invoke calls of the background workers

    Public Delegate Sub delegate_integer(ByVal value As Integer)
    Public Delegate Sub delegate_string(ByVal value As String)
    Public Delegate Sub delegate_boolean(ByVal value As Boolean)
    Public Delegate Sub delegate_cursor(ByVal value As Cursor)
    Public Delegate Sub delegate_no_var()
    Public Delegate Sub delegate_label_string(ByVal lbl As Label, ByVal text As String)
    Public Delegate Sub delegate_striplabel_string(ByVal lbl As ToolStripStatusLabel, ByVal text As String, ByVal strip As ToolStrip)
    Public Delegate Sub delegate_striplabel_bool(ByVal lbl As ToolStripStatusLabel, ByVal value As Boolean, ByVal strip As ToolStrip)

    ''' <summary>
    ''' Win32 EditWordBreakProc, installed with EM_SETWORDBREAKPROC (208).
    ''' </summary>
    Public Delegate Function delegate_wordbreak_callback(ByVal lpch As IntPtr, ByVal ichCurrent As Integer, ByVal cch As Integer, ByVal code As Integer) As Integer

    '---------------------------------------------------------------------------'
    ' user32 - only on Windows. Elsewhere (Mono on Linux maps user32.dll to a stub library that
    ' has no GetScrollPos and whose SendMessage does nothing) the public wrappers below do the
    ' part the code needs with Windows Forms, so a dialog that calls them in Shown keeps working.

    Private Declare Auto Function user32_SendMessage Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As IntPtr
    Private Declare Auto Function user32_SendMessage Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As delegate_wordbreak_callback) As IntPtr
    Private Declare Function user32_GetScrollPos Lib "user32.dll" Alias "GetScrollPos" (ByVal hWnd As IntPtr, ByVal nBar As Integer) As Integer
    Private Declare Function user32_SetWindowPos Lib "user32.dll" Alias "SetWindowPos" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal flags As Integer) As Boolean

    Private Const WM_VSCROLL As Integer = 277
    Private Const SB_LINEUP As Integer = 0
    Private Const SWP_NOSIZE As Integer = 1
    Private Const SWP_NOZORDER As Integer = 4

    Private Function on_windows() As Boolean
        Return Environment.OSVersion.Platform = PlatformID.Win32NT
    End Function

    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As IntPtr
        If on_windows() Then Return user32_SendMessage(hWnd, msg, wParam, lParam)
        Return send_message_managed(hWnd, msg, wParam)
    End Function

    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
        Return SendMessage(hWnd, msg, wParam, New IntPtr(lParam))
    End Function

    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As delegate_wordbreak_callback) As IntPtr
        ' Elsewhere the text box keeps its own word wrap.
        If on_windows() Then Return user32_SendMessage(hWnd, msg, wParam, lParam)
        Return IntPtr.Zero
    End Function

    ''' <summary>
    ''' Vertical position (nBar 1 = SB_VERT) of a scroll bar. Off Windows a list view answers with
    ''' the index of its top row, which is what its scroll position counts.
    ''' </summary>
    Public Function GetScrollPos(ByVal hWnd As IntPtr, ByVal nBar As Integer) As Integer
        If on_windows() Then Return user32_GetScrollPos(hWnd, nBar)
        Return top_row(hWnd)
    End Function

    Private Function top_row(ByVal hWnd As IntPtr) As Integer
        Dim lv As ListView = TryCast(Control.FromHandle(hWnd), ListView)
        If IsNothing(lv) OrElse IsNothing(lv.TopItem) Then Return 0
        Return lv.TopItem.Index
    End Function

    ''' <summary>
    ''' The part of SendMessage the code needs off Windows: WM_VSCROLL line up / line
    ''' down on a list view (compare window scroll sync). Other messages do nothing.
    ''' </summary>
    Private Function send_message_managed(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer) As IntPtr
        If msg = WM_VSCROLL Then
            Dim lv As ListView = TryCast(Control.FromHandle(hWnd), ListView)
            If Not IsNothing(lv) AndAlso Not IsNothing(lv.TopItem) Then
                Dim idx As Integer = lv.TopItem.Index + IIf(wParam = SB_LINEUP, -1, 1)
                If idx >= 0 AndAlso idx < lv.Items.Count Then
                    lv.TopItem = lv.Items(idx)
                End If
            End If
        End If
        Return IntPtr.Zero
    End Function

    '---------------------------------------------------------------------------'
    ' word breaker for DN text boxes: ',' '=' and blanks end a word

    Private Function is_dn_break(ByVal c As Char) As Boolean
        Return c = ","c OrElse c = "="c OrElse Char.IsWhiteSpace(c)
    End Function

    ''' <summary>
    ''' EditWordBreakProc: code 0 (WB_LEFT) start of the word left of ichCurrent, 1 (WB_RIGHT)
    ''' start of the next word, 2 (WB_ISDELIMITER) whether the char is a break; the rich edit
    ''' codes 3 (WB_CLASSIFY), 4/6 (left) and 5/7 (right) are answered the same way.
    ''' </summary>
    Public Function editDN_wordbreaker(ByVal lpch As IntPtr, ByVal ichCurrent As Integer, ByVal cch As Integer, ByVal code As Integer) As Integer
        If cch <= 0 OrElse lpch = IntPtr.Zero Then Return 0
        Dim s As String = Runtime.InteropServices.Marshal.PtrToStringUni(lpch, cch)
        Dim i As Integer = Math.Max(0, Math.Min(ichCurrent, cch))
        Select Case code
            Case 0, 4, 6
                If i > 0 Then i -= 1
                Do While i > 0 AndAlso is_dn_break(s(i))
                    i -= 1
                Loop
                Do While i > 0 AndAlso Not is_dn_break(s(i - 1))
                    i -= 1
                Loop
                Return i
            Case 1, 5, 7
                Do While i < cch AndAlso Not is_dn_break(s(i))
                    i += 1
                Loop
                Do While i < cch AndAlso is_dn_break(s(i))
                    i += 1
                Loop
                Return i
            Case 2
                If i < cch AndAlso is_dn_break(s(i)) Then Return 1
                Return 0
            Case 3
                ' WBF_BREAKLINE
                If i < cch AndAlso is_dn_break(s(i)) Then Return &H20
                Return 0
        End Select
        Return 0
    End Function

    '---------------------------------------------------------------------------'
    ' comparer and compare helpers

    ''' <summary>
    ''' Case-insensitive key comparer for the Hashtables keyed by attribute or class names. A
    ''' property with no backing field, so it is ready while lexv's module fields initialise.
    ''' </summary>
    Public ReadOnly Property ciComparer() As IEqualityComparer
        Get
            Return StringComparer.OrdinalIgnoreCase
        End Get
    End Property

    ''' <summary>
    ''' True when two raw attribute values (String or Byte()) differ. Strings compare case
    ''' sensitive; a String against a Byte() compares its UTF-8 bytes.
    ''' </summary>
    Public Function values_different(ByVal a As Object, ByVal b As Object) As Boolean
        If IsNothing(a) OrElse IsNothing(b) Then Return Not (IsNothing(a) AndAlso IsNothing(b))
        If TypeOf a Is Byte() OrElse TypeOf b Is Byte() Then
            Dim x As Byte() = If(TypeOf a Is Byte(), a, System.Text.Encoding.UTF8.GetBytes(CStr(a)))
            Dim y As Byte() = If(TypeOf b Is Byte(), b, System.Text.Encoding.UTF8.GetBytes(CStr(b)))
            If x.Length <> y.Length Then Return True
            For i As Integer = 0 To x.Length - 1
                If x(i) <> y(i) Then Return True
            Next
            Return False
        End If
        Return Not String.Equals(CStr(a), CStr(b), StringComparison.Ordinal)
    End Function

    ''' <summary>
    ''' Adds the number of all nodes below node (its whole subtree, node itself not counted).
    ''' </summary>
    Public Sub countNodes(ByVal node As TreeNode, ByRef count As Integer)
        count += node.GetNodeCount(True)
    End Sub

    '---------------------------------------------------------------------------'
    ' message helpers

    ''' <summary>
    ''' Message text of an exception or a directory response as the dialogs show it:
    ''' "[result code] message", then the server's message.
    ''' </summary>
    Public Function tidyError(ByVal errObj As Object) As String
        If IsNothing(errObj) Then Return ""
        If TypeOf errObj Is DirectoryOperationException Then
            Dim dex As DirectoryOperationException = errObj
            If Not IsNothing(dex.Response) Then
                Return "[" & CInt(dex.Response.ResultCode) & "] " & Trim(dex.Message) & vbCrLf & vbCrLf & dex.Response.ErrorMessage
            End If
            Return Trim(dex.Message)
        ElseIf TypeOf errObj Is LdapException Then
            Dim ldex As LdapException = errObj
            Return "[" & ldex.ErrorCode & "] " & Trim(ldex.Message) & If(String.IsNullOrEmpty(ldex.ServerErrorMessage), "", vbCrLf & vbCrLf & ldex.ServerErrorMessage)
        ElseIf TypeOf errObj Is DirectoryResponse Then
            Dim resp As DirectoryResponse = errObj
            Return "[" & CInt(resp.ResultCode) & "] " & resp.ResultCode.ToString() & vbCrLf & vbCrLf & resp.ErrorMessage
        ElseIf TypeOf errObj Is Exception Then
            Return Trim(CType(errObj, Exception).Message)
        End If
        Return CStr(errObj)
    End Function

    ''' <summary>
    ''' Fits a long text (mostly a DN) into width pixels of a message line in the dialog font: the
    ''' text is returned unchanged when it fits, else cut and ended with "...".
    ''' </summary>
    Public Function tailorString(ByVal text As String, ByVal width As Integer) As String
        Const ellipsis As String = "..."
        If IsNothing(text) Then Return ""
        If text_width(text) <= width Then Return text
        Dim lo As Integer = 0
        Dim hi As Integer = text.Length
        ' largest cut that still fits together with the ellipsis
        Do While lo < hi
            Dim cut As Integer = (lo + hi + 1) \ 2
            If text_width(text.Substring(0, cut) & ellipsis) <= width Then lo = cut Else hi = cut - 1
        Loop
        Return text.Substring(0, lo) & ellipsis
    End Function

    Private Function text_width(ByVal text As String) As Integer
        Return TextRenderer.MeasureText(text, Control.DefaultFont, New Size(Short.MaxValue, Short.MaxValue), _
                                        TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine).Width
    End Function

    ''' <summary>
    ''' True when the program runs in a remote desktop session.
    ''' </summary>
    Public Function isInRDPSession() As Boolean
        Return SystemInformation.TerminalServerSession
    End Function

    '---------------------------------------------------------------------------'
    ' start programs, web pages and the help

    Private Function start_process(ByVal program As String, ByVal arguments As String, ByVal shell As Boolean, ByVal workDir As String) As Process
        Dim psi As New ProcessStartInfo(program, If(arguments, ""))
        psi.UseShellExecute = shell
        If Not String.IsNullOrEmpty(workDir) Then psi.WorkingDirectory = workDir
        Try
            Return Process.Start(psi)
        Catch ex As System.ComponentModel.Win32Exception When shell AndAlso Not on_windows() AndAlso _
                                                              (program.Contains("://") OrElse IO.File.Exists(program))
            ' Mono here does not hand a URL or document on to the desktop's opener; do it as it would.
            psi.FileName = "xdg-open"
            psi.Arguments = """" & program & """" & If(String.IsNullOrEmpty(arguments), "", " " & arguments)
            psi.UseShellExecute = False
            Return Process.Start(psi)
        End Try
    End Function

    ''' <summary>
    ''' Starts a program, or with shell a document or URL through the system. With wait it waits
    ''' for the end and returns the exit code, else 0. Throws when it cannot start.
    ''' </summary>
    Public Function run(ByVal program As String, ByVal arguments As String, ByVal shell As Boolean, ByVal wait As Boolean, ByVal workDir As String) As Integer
        Dim proc As Process = start_process(program, arguments, shell, workDir)
        If wait AndAlso Not IsNothing(proc) Then
            proc.WaitForExit()
            Return proc.ExitCode
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Like run, and moves the started program's window to x, y (screen) on Windows. Throws when
    ''' it cannot start.
    ''' </summary>
    Public Sub runAtPos(ByVal program As String, ByVal arguments As String, ByVal shell As Boolean, ByVal x As Integer, ByVal y As Integer)
        Dim proc As Process = start_process(program, arguments, shell, Nothing)
        If IsNothing(proc) Then Exit Sub
        If Not on_windows() Then Exit Sub
        Try
            proc.WaitForInputIdle(5000)
            If proc.MainWindowHandle <> IntPtr.Zero Then
                user32_SetWindowPos(proc.MainWindowHandle, IntPtr.Zero, x, y, 0, 0, SWP_NOSIZE Or SWP_NOZORDER)
            End If
        Catch ex As InvalidOperationException
            ' no window (a console program, or it has ended already)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help: topicId 0 (index) and 1 (search) open the help file, any other id (the
    ''' lexc.C_help_* context ids) opens that topic through HTML Help's -mapid. The help file is
    ''' LEX.chm beside the program; when it is missing the user is told so.
    ''' </summary>
    Public Sub online_help(ByVal owner As Form, ByVal topicId As Integer)
        Dim helpFile As String = IO.Path.Combine(Application.StartupPath, "LEX.chm")
        Try
            If Not IO.File.Exists(helpFile) Then
                Throw New IO.FileNotFoundException("The help file is not installed.", helpFile)
            End If
            If topicId > 1 Then
                run("hh.exe", "-mapid " & topicId & " """ & helpFile & """", False, False, Nothing)
            Else
                run(helpFile, "", True, False, Nothing)
            End If
        Catch ex As Exception
            Dim msg As New dlg_msgbox("LEX Help", "Could not open the help:", helpFile & vbCrLf & tidyError(ex), MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, owner, 425, 165, 28)
            msg.ShowDialog()
        End Try
    End Sub

    '---------------------------------------------------------------------------'
    ' connection profiles (LEXProfile-<name>.ini, v4 layout in dlg_profile_save.create_profile)
    ' Line 10 (password) of a v2-v4 profile is kept encrypted with lexc.C_cryptKey in the file;
    ' the profile text the code handles holds it in plain.

    Private Const C_profPassLine As Integer = 10

    Private Function prof_crypt_key() As Byte()
        Using sha As SHA256 = SHA256.Create()
            Return sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(lexc.C_cryptKey))
        End Using
    End Function

    Private Function encrypt_prof_pass(ByVal plain As String) As String
        If plain = "" Then Return ""
        Using aes As Aes = Aes.Create()
            aes.Key = prof_crypt_key()
            aes.GenerateIV()
            Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(plain)
            Using enc As ICryptoTransform = aes.CreateEncryptor()
                Dim cipher As Byte() = enc.TransformFinalBlock(data, 0, data.Length)
                Dim result(aes.IV.Length + cipher.Length - 1) As Byte
                aes.IV.CopyTo(result, 0)
                cipher.CopyTo(result, aes.IV.Length)
                Return Convert.ToBase64String(result)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' A line that is not in the form encrypt_prof_pass writes is returned as it is.
    ''' </summary>
    Private Function decrypt_prof_pass(ByVal stored As String) As String
        If stored = "" Then Return ""
        Try
            Dim data As Byte() = Convert.FromBase64String(stored)
            Using aes As Aes = Aes.Create()
                If data.Length <= aes.BlockSize \ 8 Then Return stored
                aes.Key = prof_crypt_key()
                Dim iv(aes.BlockSize \ 8 - 1) As Byte
                Array.Copy(data, iv, iv.Length)
                aes.IV = iv
                Using dec As ICryptoTransform = aes.CreateDecryptor()
                    Return System.Text.Encoding.UTF8.GetString(dec.TransformFinalBlock(data, iv.Length, data.Length - iv.Length))
                End Using
            End Using
        Catch ex As FormatException
            Return stored
        Catch ex As CryptographicException
            Return stored
        End Try
    End Function

    Private Function has_prof_pass_line(ByVal lines() As String) As Boolean
        Return lines.Length > C_profPassLine AndAlso _
            (lines(0) = lexc.C_profileHeaderv4 OrElse lines(0) = lexc.C_profileHeaderv3 OrElse lines(0) = lexc.C_profileHeaderv2)
    End Function

    ''' <summary>
    ''' Writes the profile text to filePath, the password line encrypted. Errors propagate.
    ''' </summary>
    Public Sub save_prof_data(ByVal profileText As String, ByVal filePath As String)
        Dim lines() As String = Split(profileText, vbCrLf)
        If has_prof_pass_line(lines) Then lines(C_profPassLine) = encrypt_prof_pass(lines(C_profPassLine))
        IO.File.WriteAllText(filePath, Join(lines, vbCrLf))
    End Sub

    ''' <summary>
    ''' Returns the profile text of filePath as save_prof_data got it (password line in plain).
    ''' </summary>
    Public Function read_prof_data(ByVal filePath As String) As String
        Dim lines() As String = Split(IO.File.ReadAllText(filePath), vbCrLf)
        If has_prof_pass_line(lines) Then lines(C_profPassLine) = decrypt_prof_pass(lines(C_profPassLine))
        Return Join(lines, vbCrLf)
    End Function

    ''' <summary>
    ''' Replaces the 0-based line lineIndex of profile profileName in storePath with value. A
    ''' missing profile, or one without that line, is left alone.
    ''' </summary>
    Public Sub update_profile(ByVal profileName As String, ByVal storePath As String, ByVal lineIndex As Integer, ByVal value As String)
        Dim filePath As String = storePath & lexc.C_profilePrefix & profileName & ".ini"
        If Not IO.File.Exists(filePath) Then Exit Sub
        Dim lines() As String = Split(read_prof_data(filePath), vbCrLf)
        If lineIndex < 0 OrElse lineIndex >= lines.Length Then Exit Sub
        lines(lineIndex) = value
        save_prof_data(Join(lines, vbCrLf), filePath)
    End Sub

    '---------------------------------------------------------------------------'
    ' licence

    ''' <summary>
    ''' STAND-IN: the licence decoder is not written. It refuses every licence string (always
    ''' throws) and makes no key, so the trial state stays in force.
    ''' </summary>
    Public Function lread(ByVal encoded As String) As String
        Throw New InvalidOperationException("The license is not valid.")
    End Function

    ''' <summary>
    ''' Activate existing License: the user picks a licence file; its text is stored in the
    ''' registry value License (read by load_settings), checked through lread, and the user is
    ''' told the result.
    ''' </summary>
    Public Sub lfile(ByVal parentLex As lex)
        Dim ofd As New OpenFileDialog
        Dim licText As String
        Dim licLines() As String
        Dim msg As dlg_msgbox

        ofd.Title = "Activate existing License"
        ofd.Filter = "All files (*.*)|*.*"
        If ofd.ShowDialog(parentLex) <> DialogResult.OK Then Exit Sub

        Try
            licText = IO.File.ReadAllText(ofd.FileName).Trim()
            ' Stored where load_settings reads it; lread throws on anything that is not a valid licence.
            Registry.SetValue(lexc.C_regRoot, "License", licText)
            licLines = Split(lread(licText), vbCrLf)
            If licLines(1) <> lexc.C_name OrElse licLines(5) <> "1" Then
                Throw New InvalidOperationException("The license is not valid.")
            End If
            msg = New dlg_msgbox("License Activation", "The license has been stored and is read at the next start.", "", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, False, False, parentLex, 325, 115, 45)
        Catch ex As Exception
            msg = New dlg_msgbox("License Activation", "The selected file does not contain a valid LEX license. LEX stays in trial mode.", ofd.FileName & vbCrLf & tidyError(ex), MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentLex, 425, 165, 45)
        End Try
        msg.ShowDialog()
    End Sub

End Module
