Imports System.Threading

''' <summary>
''' Shared by the tests: runs LEX's forms on one long-lived UI thread, starts main windows the way
''' lexstart_load does, waits while the message loop runs, and answers modal dialogs.
''' The OpenLDAP test server of tests/ldap (started by .ci/run) is at LEX_LDAP_PORT (3890).
''' </summary>
Public Module LexSession

    Public ReadOnly LdapServer As String = "127.0.0.1:" & If(Environment.GetEnvironmentVariable("LEX_LDAP_PORT"), "3890")
    Public ReadOnly LdapsServer As String = "127.0.0.1:" & If(Environment.GetEnvironmentVariable("LEX_LDAPS_PORT"), "6360")
    Public Const Base As String = "dc=lex,dc=test"
    Public Const Admin As String = "cn=admin,dc=lex,dc=test"
    Public Const AdminPass As String = "secret"

    Private uiThread As Thread
    Private pumpForm As Form
    Private initDone As Boolean

    ''' <summary>Runs body on the UI thread and rethrows what it throws.</summary>
    Public Sub OnUi(ByVal body As Action)
        If uiThread Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            uiThread = New Thread(Sub()
                                      pumpForm = New Form()
                                      Dim h As IntPtr = pumpForm.Handle
                                      ready.Set()
                                      Application.Run()
                                  End Sub)
            uiThread.IsBackground = True
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
            ready.WaitOne()
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        pumpForm.BeginInvoke(New MethodInvoker(Sub()
                                                   Try
                                                       body()
                                                   Catch ex As Exception
                                                       failure = ex
                                                   Finally
                                                       done.Set()
                                                   End Try
                                               End Sub))
        If Not done.WaitOne(120000) Then
            ' A modal dialog nobody answers: its message loop still runs posted calls, so close it
            ' from there and fail with its text instead of hanging the run.
            Dim texts As String = ""
            pumpForm.Invoke(New MethodInvoker(Sub()
                                                  For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                      If f.Modal Then
                                                          texts &= f.Text & ": " & AllText(f) & vbNewLine
                                                          f.Close()
                                                      End If
                                                  Next
                                              End Sub))
            done.WaitOne(30000)
            Throw New TimeoutException("the test did not finish; open dialogs: " & texts)
        End If
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>The start-up initialisers of lexstart_load, once per test run.</summary>
    Public Sub InitOnce()
        If initDone Then Exit Sub
        initDone = True
        Global.LEX.mod_helper_types.fill_LDAPAuthtypeValues()
        Global.LEX.mod_helper_types.fill_LDAPAuthtypeStrings()
        Global.LEX.mod_helper_types.fill_ClassIcons()
        Global.LEX.mod_helper_types.fill_LDAPSyntaxes()
        Global.LEX.mod_ldap.fill_StandardOperationals()
        Global.LEX.mod_helper_types.fill_LDAPExtendedControls()
        Global.LEX.mod_helper_types.fill_specialRDNLabels()
        Global.LEX.mod_helper_types.set_app_path()
        Global.LEX.lexv.G_mruListMax = Global.LEX.lexv.C_mruListMax
        Global.LEX.lexv.G_timeBias = Global.LEX.mod_helper_convert.getTimeBias()
    End Sub

    ''' <summary>
    ''' Creates a main window from command-line style parameters ("s", "127.0.0.1:3890", "b", ...),
    ''' as lexstart_load does after check_cli_params, shows it and connects.
    ''' </summary>
    Public Function OpenLex(ByVal ParamArray nameValues() As String) As Global.LEX.lex
        InitOnce()
        NewProgramRun()
        Dim cli As New Hashtable
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            cli.Add(nameValues(i), nameValues(i + 1))
        Next
        Dim w As New Global.LEX.lex(Nothing, False, False, Nothing, cli)
        ' As lexstart_load: the window starts marked as disconnected.
        w.disconnected = True
        w.Show()
        w.connect()
        Return w
    End Function

    ''' <summary>
    ''' Makes the next window the first of a program run again: CloseAll disposes windows without
    ''' counting G_lexNum down, and load_settings (run by a first window) adds to these lists.
    ''' </summary>
    Public Sub NewProgramRun()
        Global.LEX.lexv.G_lexNum = 0
        For Each list As Hashtable In {Global.LEX.lexv.G_MSDateTimeAttributesList, Global.LEX.lexv.G_MSIntervalAttributesList,
                                       Global.LEX.lexv.G_BinaryOptionAttributesList, Global.LEX.lexv.G_BitmapAttributesList,
                                       Global.LEX.lexv.G_GUIDAttributesList, Global.LEX.lexv.G_PasswordTextAttributesList,
                                       Global.LEX.lexv.G_PasswordBinaryAttributesList, Global.LEX.lexv.G_AttShortDNsList}
            list.Clear()
        Next
    End Sub

    ''' <summary>An admin connection to the OpenLDAP test server, waited for until the list is filled.</summary>
    Public Function OpenAdmin(ByVal ParamArray extra() As String) As Global.LEX.lex
        Dim args As New List(Of String)({"s", LdapServer, "b", Base, "u", Admin, "p", AdminPass})
        args.AddRange(extra)
        Dim w As Global.LEX.lex = OpenLex(args.ToArray())
        WaitFor(Function() w.trv.Nodes.Count > 0 AndAlso w.lst.VirtualListSize > 0)
        Return w
    End Function

    ''' <summary>Runs the message loop until cond holds; fails after timeoutMs.</summary>
    Public Sub WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 20000)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until cond()
            If sw.ElapsedMilliseconds > timeoutMs Then Throw New TimeoutException("condition not met in " & timeoutMs & " ms")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' True once the attribute pane of w holds the rows of its latest request. A superseded attribute
    ''' worker may still fill the pane and clear attWorking; only the current one sets the pane's
    ''' cursor back to Default.
    ''' </summary>
    Public Function AttSettled(ByVal w As Global.LEX.lex) As Boolean
        Return Not w.attWorking AndAlso w.att.Cursor = Cursors.Default AndAlso w.att.Items.Count > 0
    End Function

    ''' <summary>Runs the message loop for ms milliseconds.</summary>
    Public Sub Pump(ByVal ms As Integer)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' While action runs, every modal form that opens is handed to answer (which reads it and
    ''' closes it, e.g. by PerformClick on a button); returns the texts of the dialogs seen.
    ''' </summary>
    Public Function WithDialogs(ByVal action As Action, ByVal answer As Action(Of Form)) As List(Of String)
        Dim seen As New List(Of String)
        Dim known As New HashSet(Of Form)
        For Each f As Form In Application.OpenForms
            known.Add(f)
        Next
        Dim t As New Windows.Forms.Timer()
        t.Interval = 100
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If Not known.Contains(f) AndAlso f.Modal AndAlso f.Visible Then
                                       known.Add(f)
                                       seen.Add(f.Text & ": " & AllText(f))
                                       answer(f)
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>All control texts of a form, joined with " | ".</summary>
    Public Function AllText(ByVal c As Control) As String
        Dim parts As New List(Of String)
        For Each child As Control In c.Controls
            If child.Text <> "" Then parts.Add(child.Text)
            Dim inner As String = AllText(child)
            If inner <> "" Then parts.Add(inner)
        Next
        Return String.Join(" | ", parts)
    End Function

    ''' <summary>Closes every LEX form so the next test starts clean.</summary>
    Public Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f IsNot pumpForm Then f.Dispose()
        Next
    End Sub

    ''' <summary>Runs ldapsearch against the test server as admin and returns its LDIF output.</summary>
    Public Function LdapSearch(ByVal baseDn As String, ByVal filter As String, ByVal ParamArray attrs() As String) As String
        Dim psi As New ProcessStartInfo("ldapsearch", "-x -LLL -o ldif-wrap=no -H ldap://" & LdapServer & " -D " & Admin & " -w " & AdminPass & " -b """ & baseDn & """ """ & filter & """ " & String.Join(" ", attrs))
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        Using p As Process = Process.Start(psi)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

End Module
