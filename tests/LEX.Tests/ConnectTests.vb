Imports Microsoft.Win32
Imports LEX

' The connect dialog (dlg_connect), connection profiles and the start with a profile.
Public Class ConnectTests

    ''' <summary>
    ''' Host and Port come from splitting the shared LdapServer value at its colons. For example,
    ''' "srv:389" gives "srv" and "389". A value without a colon makes index 1 throw when the class
    ''' is first used.
    ''' </summary>
    Private Shared ReadOnly Host As String = LdapServer.Split(":"c)(0)
    Private Shared ReadOnly Port As String = LdapServer.Split(":"c)(1)

    ''' <summary>
    ''' A new start of the program: CloseAll disposes the windows without their FormClosing, which
    ''' would count them down, and load_settings (run once a program run) adds to the attribute
    ''' lists, so both are set back as at start.
    ''' </summary>
    Private Shared Sub NewStart()
        CloseAll()
        InitOnce()
        NewProgramRun()
    End Sub

    ''' <summary>A main window without a connection, as lexstart_load creates it without arguments.</summary>
    Private Shared Function OpenBare() As lex
        NewStart()
        Dim w As New lex(Nothing, False, False, Nothing, New Hashtable)
        ' The window starts with disconnected set to True. WaitConnected asserts that a successful
        ' connect clears it, and the failure test asserts it stays True.
        w.disconnected = True
        w.Show()
        Return w
    End Function

    ''' <summary>Connection > Connect, and the dialog it opens.</summary>
    Private Shared Function OpenDialog(ByVal w As lex) As dlg_connect
        ' The dialog is still open when PerformClick returns, so the menu shows it without
        ' blocking. Single throws if no dlg_connect, or more than one, is open.
        w.mnu_con_connect.PerformClick()
        Return Application.OpenForms.OfType(Of dlg_connect)().Single()
    End Function

    ''' <summary>Types server, port, base and user into "New connection".</summary>
    Private Shared Sub Fill(ByVal d As dlg_connect, ByVal server As String)
        ' Item 0 is selected before typing because selecting a list entry loads that entry's
        ' values into the fields, as the delete test shows with txt_server and ldapPass. The typed
        ' values then stand.
        d.prof.Items(0).Selected = True
        d.txt_server.Text = server
        d.cmb_port.Text = Port
        d.txt_base.Text = Base
        d.txt_user.Text = Admin
    End Sub

    ''' <summary>Answers the password dialog with pass, message boxes with their right (OK / No) or left (Yes) button.</summary>
    Private Shared Function Answer(ByVal pass As String, Optional ByVal yes As Boolean = False) As Action(Of Form)
        ' The returned action is applied to a form handed over by WithDialogs. Password prompts
        ' get the given text, message boxes get a button, and any other form is closed so the
        ' wrapped click can return.
        Return Sub(f)
                   If TypeOf f Is dlg_pass Then
                       CType(f, dlg_pass).txt_pass.Text = pass
                       CType(f, dlg_pass).btn_ok.PerformClick()
                   ElseIf TypeOf f Is dlg_msgbox Then
                       ' The delete confirmation needs yes=True, which clicks the left button.
                       ' Otherwise the right button (OK or No) is clicked.
                       If yes Then CType(f, dlg_msgbox).btn_left.PerformClick() Else CType(f, dlg_msgbox).btn_right.PerformClick()
                   Else
                       f.Close()
                   End If
               End Sub
    End Function

    Private Shared Sub WaitConnected(ByVal w As lex)
        ' The window counts as connected once the tree has at least one node and the list has a
        ' nonzero virtual size, meaning data has arrived in both.
        WaitFor(Function() w.trv.Nodes.Count > 0 AndAlso w.lst.VirtualListSize > 0)
        ' Data shown is not enough on its own; the window's disconnected flag must also be
        ' cleared.
        Assert.False(w.disconnected)
    End Sub

    Private Shared Function ProfilePath(ByVal name As String) As String
        ' G_storePath is joined by plain concatenation, so it must end with a separator. The file
        ' name pattern "LEXProfile-<name>.ini" also holds in the temporary directory of the last
        ' test.
        Return lexv.G_storePath & "LEXProfile-" & name & ".ini"
    End Function

    ''' <summary>A v4 profile of the test server as admin; pass "" stores none.</summary>
    Private Shared Sub WriteProfile(ByVal name As String, ByVal pass As String)
        ' Index 9 is "1" when pass is not empty and "0" otherwise, and index 10 holds pass itself.
        ' Other fields as this class reads them: 1 host, 2 port, 8 user, 11 base, 12 filter, 13
        ' the directory type. The trailing vbCrLf ends the last field.
        mod_helper.save_prof_data(String.Join(vbCrLf, {lexc.C_profileHeaderv4, Host, Port, "0", "1", "0", "0", "0", Admin,
                                                       If(pass = "", "0", "1"), pass, Base, "(objectClass=*)", "1", "", "", "0", "0"}) & vbCrLf,
                                  ProfilePath(name))
    End Sub

    ' --- connect --------------------------------------------------------------------------------

    <Fact>
    Public Sub Connect_opens_the_dialog_and_the_typed_fields_connect_and_show_the_tree()
        OnUi(Sub()
                 Try
                     Dim w = OpenBare()
                     Dim d = OpenDialog(w)
                     ' The main window stays disabled while its connect dialog is open, and is
                     ' enabled again after the connect.
                     Assert.False(w.Enabled)
                     Fill(d, Host)
                     ' seen holds one text per dialog met during the click. With valid values the
                     ' only one is the password prompt.
                     Dim seen = WithDialogs(Sub() d.btn_connect.PerformClick(), Answer(AdminPass))
                     Assert.Single(seen)   ' the password prompt
                     WaitConnected(w)
                     Assert.True(w.Enabled)
                     Assert.Equal(Admin, w.ldapConInfo.ldapUser)
                     ' The first root node must have a child named "people", so the test directory
                     ' must hold that entry under the base.
                     Assert.Contains("people", w.trv.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                     ' A successful connect closes the dialog.
                     Assert.Empty(Application.OpenForms.OfType(Of dlg_connect)())
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Empty_server_and_wrong_password_end_in_their_messages_and_the_dialog_stays_usable()
        OnUi(Sub()
                 ' The shared global timeout is saved here and restored in Finally. Setting it to
                 ' 1 keeps the attempt against an empty server brief.
                 Dim timeout As Integer = lexv.G_connectTimeout
                 Try
                     Dim w = OpenBare()
                     lexv.G_connectTimeout = 1
                     Dim d = OpenDialog(w)
                     Fill(d, "")
                     d.txt_user.Text = ""
                     Dim seen = WithDialogs(Sub() d.btn_connect.PerformClick(), Answer(AdminPass))
                     ' Exactly one dialog appears, the not-responding message with an empty server
                     ' in brackets and the typed port. No password prompt is met on this attempt.
                     Assert.Contains("LDAP Server  []  is not responding on TCP port <" & Port & ">", Assert.Single(seen))

                     ' the failed connect opens the dialog again with the values tried
                     d = Application.OpenForms.OfType(Of dlg_connect)().Single()
                     ' The reopened dialog keeps the port that was tried, so only server and user
                     ' need retyping.
                     Assert.Equal(Port, d.cmb_port.Text)
                     d.txt_server.Text = Host
                     d.txt_user.Text = Admin
                     seen = WithDialogs(Sub() d.btn_connect.PerformClick(), Answer("wrong"))
                     ' This time there are two entries: the password prompt answered with "wrong",
                     ' then the bind error as seen(1).
                     Assert.Equal(2, seen.Count)
                     Assert.Contains("Could not bind to LDAP base object", seen(1))
                     Assert.Contains("The supplied credential is invalid", seen(1))
                     Assert.True(w.disconnected)

                     ' After the bind error the dialog is open and enabled again with the failing
                     ' server and user, so a retry with the right password connects the same main
                     ' window.
                     d = Application.OpenForms.OfType(Of dlg_connect)().Single()
                     Assert.True(d.Enabled)
                     Assert.Equal(Host, d.txt_server.Text)
                     Assert.Equal(Admin, d.txt_user.Text)
                     WithDialogs(Sub() d.btn_connect.PerformClick(), Answer(AdminPass))
                     WaitConnected(w)
                 Finally
                     lexv.G_connectTimeout = timeout
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    ' --- profiles: save in the dialog, /prof, delete ----------------------------------------------

    <Fact>
    Public Sub Saved_profile_is_listed_and_a_new_start_with_prof_connects_with_it()
        ' A random six-character suffix keeps the profile file unique, so an earlier run's
        ' leftover cannot collide; Finally deletes the file either way.
        Dim name As String = "profsave" & Guid.NewGuid().ToString("N").Substring(0, 6)
        OnUi(Sub()
                 Try
                     Dim w = OpenBare()
                     Dim d = OpenDialog(w)
                     Fill(d, Host)
                     ' Save asks for the password the profile is to hold, then for the name
                     WithDialogs(Sub() d.btn_save_prof.PerformClick(), Answer(AdminPass))
                     ' Save first shows the password prompt, which WithDialogs answers. It then
                     ' leaves dlg_profile_save open and the connect dialog disabled until that
                     ' dialog closes.
                     Dim save = Application.OpenForms.OfType(Of dlg_profile_save)().Single()
                     Assert.False(d.Enabled)
                     save.cmb_prof.Text = name
                     ' After a password was entered at the prompt, the store-password box is
                     ' expected to be checked.
                     Assert.True(save.chk_prof_pass.Checked)
                     WithDialogs(Sub() save.btn_ok.PerformClick(), Answer(""))
                     Assert.True(d.Enabled)
                     Assert.Contains(name, d.prof.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                     ' Saving makes the new profile the dialog's current one and enables deleting
                     ' it.
                     Assert.Equal(name, d.currentProf)
                     Assert.True(d.btn_delete_prof.Enabled)

                     ' the directory type check writes type and linked-attribute flag into the profile
                     WaitFor(Function() w.dirTypeWorkerCount = 0)
                     ' The file is read only after dirTypeWorkerCount reaches 0, because the
                     ' directory type check writes into it afterwards.
                     Dim lines = Split(mod_helper.read_prof_data(ProfilePath(name)), vbCrLf)
                     ' read_prof_data returns the password in plain form at index 10. The raw file
                     ' text at that index must differ from it.
                     Assert.Equal({Host, Port, Admin, "1", AdminPass, Base}, {lines(1), lines(2), lines(8), lines(9), lines(10), lines(11)})
                     Assert.Equal("1", lines(13))   ' OpenLDAP
                     Assert.Equal("0", lines(17))   ' its linked-attribute default, as load_silent_profile reads it
                     Assert.NotEqual(AdminPass, Split(IO.File.ReadAllText(ProfilePath(name)), vbCrLf)(10))

                     ' NewStart resets the global state, so OpenLex with "prof" acts as a fresh
                     ' program start. dirType is expected to be 1, the value the profile holds at
                     ' index 13.
                     NewStart()
                     Dim w2 = OpenLex("prof", name)
                     WaitConnected(w2)
                     Assert.Equal(name, w2.currentProf)
                     Assert.Equal(Admin, w2.ldapConInfo.ldapUser)
                     Assert.Equal(1, w2.dirType)
                 Finally
                     CloseAll()
                     IO.File.Delete(ProfilePath(name))
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Deleting_a_profile_removes_its_file_and_its_list_entry()
        Dim name As String = "profdel" & Guid.NewGuid().ToString("N").Substring(0, 6)
        OnUi(Sub()
                 Try
                     Dim w = OpenBare()
                     ' The file is written before the dialog opens, so the dialog's list contains
                     ' the new profile.
                     WriteProfile(name, AdminPass)
                     Dim d = OpenDialog(w)
                     ' Selecting the entry loads its server and stored password into the dialog.
                     d.prof.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = name).Selected = True
                     Assert.Equal(Host, d.txt_server.Text)
                     Assert.Equal(AdminPass, d.ldapPass)
                     ' Answer with yes=True clicks the left button of the delete confirmation, so
                     ' deletion goes ahead.
                     Dim seen = WithDialogs(Sub() d.btn_delete_prof.PerformClick(), Answer("", True))
                     Assert.Contains("Delete the connection profile " & name, Assert.Single(seen))
                     Assert.False(IO.File.Exists(ProfilePath(name)))
                     Assert.DoesNotContain(name, d.prof.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                     ' After deletion no profile is current and the delete button is disabled.
                     Assert.Equal("", d.currentProf)
                     Assert.False(d.btn_delete_prof.Enabled)
                 Finally
                     CloseAll()
                     ' File.Delete does not throw for a missing file, so this cleanup also runs
                     ' after the test has already deleted it.
                     IO.File.Delete(ProfilePath(name))
                 End Try
             End Sub)
    End Sub

    ' --- auto-connect at start, a profile without a password -------------------------------------

    <Fact>
    Public Sub Start_connects_to_the_last_profile_and_asks_for_the_password_it_does_not_hold()
        Dim name As String = "profauto" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim key As String = lexc.C_regRoot & "LDAP\"
        OnUi(Sub()
                 ' Registry.GetValue returns the given default, Nothing, when the value is absent.
                 ' The Finally block then falls back to 1 and "".
                 Dim oldLast As Object = Registry.GetValue(key, "AutoLogonLast", Nothing)
                 Dim oldProf As Object = Registry.GetValue(key, "AutoLogonProfile", Nothing)
                 Try
                     NewStart()
                     ' Both values are set after NewStart and before the window is created,
                     ' because the first window reads the settings. The assertion below checks
                     ' that G_autoLogonLast became True.
                     Registry.SetValue(key, "AutoLogonLast", 1)
                     Registry.SetValue(key, "AutoLogonProfile", name)
                     ' as lexstart_load: the first window reads the settings, then connects when auto-logon is on
                     Dim w As New lex(Nothing, False, False, Nothing, New Hashtable)
                     w.disconnected = True
                     w.Show()
                     ' The profile is written after Show and before connect, with pass "" so index
                     ' 9 is "0" and index 10 is empty. The connect therefore has to ask for the
                     ' password.
                     WriteProfile(name, "")
                     Assert.True(lexv.G_autoLogonLast)
                     ' connect is called directly, as lexstart_load does when auto-logon is on.
                     ' The only dialog expected is the prompt naming the profile's user.
                     Dim seen = WithDialogs(Sub() w.connect(), Answer(AdminPass))
                     Assert.StartsWith("Set password for: " & Admin, Assert.Single(seen))
                     WaitConnected(w)
                     Assert.Equal(name, w.currentProf)
                 Finally
                     CloseAll()
                     Registry.SetValue(key, "AutoLogonLast", If(oldLast, 1))
                     Registry.SetValue(key, "AutoLogonProfile", If(oldProf, ""))
                     ' The in-memory global is restored as well, since the window read the
                     ' registry value into it.
                     lexv.G_autoLogonProfile = CStr(If(oldProf, ""))
                     IO.File.Delete(ProfilePath(name))
                 End Try
             End Sub)
    End Sub

    ' --- command line connection with automatic logon off -----------------------------------------

    <Fact>
    Public Sub Start_with_a_command_line_connection_connects_with_automatic_logon_off()
        Dim key As String = lexc.C_regRoot & "LDAP\"
        OnUi(Sub()
                 ' The program's My.Application (one per thread), whose command line lexstart reads.
                 Dim app As Object = GetType(lex).Assembly.GetType("LEX.My.MyProject").GetProperty("Application", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing, Nothing)
                 ' setArgs replaces that command line with a read-only wrapper over args.
                 Dim setArgs = Sub(args() As String) app.GetType().GetProperty("InternalCommandLine", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(app, Array.AsReadOnly(args), Nothing)
                 Dim oldLast As Object = Registry.GetValue(key, "AutoLogonLast", Nothing)
                 Try
                     NewStart()
                     ' lexstart_load fills these tables once per program run.
                     For Each table In {mod_helper_types.classIcons, mod_helper_types.LDAPSyntax, mod_helper_types.LDAPExtendedControl, mod_ldap.StandardOperationals}
                         table.Clear()
                     Next
                     ' Automatic logon is switched off in the registry, so the connect must come
                     ' from the /s, /b, /u and /p arguments. The assertion after Show checks that
                     ' the global read 0 as False.
                     Registry.SetValue(key, "AutoLogonLast", 0)
                     setArgs({"/s:" & LdapServer, "/b:" & Base, "/u:" & Admin, "/p:" & AdminPass})
                     Dim start As New lexstart()
                     start.Show()
                     Assert.False(lexv.G_autoLogonLast)
                     WaitConnected(Application.OpenForms.OfType(Of lex)().Single())
                 Finally
                     ' The empty command line is restored before CloseAll, so later starts in this
                     ' thread see no arguments.
                     setArgs({})
                     CloseAll()
                     Registry.SetValue(key, "AutoLogonLast", If(oldLast, 1))
                 End Try
             End Sub)
    End Sub

    ' --- new window, save from the main window -------------------------------------------------

    <Fact>
    Public Sub New_LEX_opens_a_second_window_with_its_own_connect_dialog()
        OnUi(Sub()
                 Try
                     NewStart()
                     Dim w = OpenAdmin()
                     Dim seen = WithDialogs(Sub()
                                                w.mnu_con_new.PerformClick()
                                                ' The click stays wrapped while pumping, so any
                                                ' dialog raised during the status timer's ticks
                                                ' would land in seen. Assert.Empty requires that
                                                ' none appears.
                                                Pump(1300)   ' the status timer ticks while the dialog waits
                                            End Sub, Answer(""))
                     Assert.Empty(seen)
                     ' The second window is the one that is not w. It starts disconnected and
                     ' disabled while its own connect dialog is open.
                     Dim w2 = Application.OpenForms.OfType(Of lex)().Single(Function(x) x IsNot w)
                     Assert.True(w2.disconnected)
                     Assert.False(w2.Enabled)
                     Dim d = Application.OpenForms.OfType(Of dlg_connect)().Single()
                     Fill(d, Host)
                     WithDialogs(Sub() d.btn_connect.PerformClick(), Answer(AdminPass))
                     WaitConnected(w2)
                     ' Connecting the new window leaves the first window connected.
                     Assert.False(w.disconnected)
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Save_from_the_main_window_writes_the_live_connection_as_a_profile()
        Dim name As String = "profmain" & Guid.NewGuid().ToString("N").Substring(0, 6)
        OnUi(Sub()
                 Try
                     NewStart()
                     Dim w = OpenAdmin()
                     ' No WithDialogs wraps this click, so no prompt is expected before
                     ' dlg_profile_save appears. The main window stays disabled while that dialog
                     ' is open.
                     w.mnu_con_save.PerformClick()
                     Dim save = Application.OpenForms.OfType(Of dlg_profile_save)().Single()
                     Assert.False(w.Enabled)
                     save.cmb_prof.Text = name
                     WithDialogs(Sub() save.btn_ok.PerformClick(), Answer(""))
                     Assert.True(w.Enabled)
                     Assert.Equal(name, w.currentProf)
                     Dim lines = Split(mod_helper.read_prof_data(ProfilePath(name)), vbCrLf)
                     ' The live connection's header, host, port, user, password flag, password and
                     ' base land at indexes 0, 1, 2, 8, 9, 10 and 11.
                     Assert.Equal({lexc.C_profileHeaderv4, Host, Port, Admin, "1", AdminPass, Base},
                                  {lines(0), lines(1), lines(2), lines(8), lines(9), lines(10), lines(11)})
                 Finally
                     CloseAll()
                     IO.File.Delete(ProfilePath(name))
                 End Try
             End Sub)
    End Sub

    ' --- the profile file -----------------------------------------------------------------------

    <Fact>
    Public Sub Profile_password_line_is_stored_encrypted_and_reads_back_exactly()
        ' A per-test temporary directory with a trailing separator is used, because update_profile
        ' receives the directory and the file name is built by concatenation.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "profdir" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        Try
            ' The password mixes a space, @, ;, =, a tab and non-ASCII characters, so the round
            ' trip is checked on awkward input.
            Dim pass As String = "p@ss wörd;=" & vbTab & "€"
            ' There are 19 fields, and the last one is empty, so the joined text ends with vbCrLf
            ' just as WriteProfile's output does.
            Dim lines() As String = {lexc.C_profileHeaderv4, "ldap.example", "389", "0", "1", "0", "0", "0", "cn=u", "1", pass, "dc=x", "(objectClass=*)", "1", "", "", "0", "0", ""}
            Dim file As String = dir & "LEXProfile-p.ini"
            mod_helper.save_prof_data(String.Join(vbCrLf, lines), file)

            ' Splitting the raw file checks that only index 10 differs from what was given.
            Dim stored() As String = Split(IO.File.ReadAllText(file), vbCrLf)
            Assert.NotEqual("", stored(10))
            Assert.DoesNotContain("p@ss", stored(10))
            ' Where with an index skips position 10, so every other line must be stored verbatim.
            Assert.Equal(lines.Where(Function(l, i) i <> 10), stored.Where(Function(l, i) i <> 10))
            ' read_prof_data returns the exact joined text, including the trailing empty field.
            Assert.Equal(String.Join(vbCrLf, lines), mod_helper.read_prof_data(file))

            ' update_profile rewrites one line; the password line stays encrypted
            mod_helper.update_profile("p", dir, 10, "new pass")
            mod_helper.update_profile("p", dir, 1, "other.example")
            Dim back() As String = Split(mod_helper.read_prof_data(file), vbCrLf)
            Assert.Equal("new pass", back(10))
            Assert.Equal("other.example", back(1))
            Assert.Equal(lines(8), back(8))
            Assert.DoesNotContain("new pass", IO.File.ReadAllText(file))
        Finally
            ' Deleting recursively removes the temporary directory together with the profile file.
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

End Class
