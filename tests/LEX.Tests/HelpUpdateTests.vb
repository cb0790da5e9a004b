Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading
Imports Microsoft.Win32

' Help > About, Online Support, Check for Updates (menu and at start) and licence activation.
' The update check downloads its fixed https URL through the proxy that http_proxy names (Mono reads
' it into WebRequest.DefaultWebProxy); here that proxy is a loopback server that answers the tunnel
' with TLS as the update host, whose certificate the test home trusts, and every GET with the
' checkupdate.txt it is given. Web links end in stubs/browser/xdg-open, first on PATH.
Public Class HelpUpdateTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run before the constructor body, so the listener is already bound and its
    ''' Port known when http_proxy is set. The test framework builds a new instance for each test,
    ''' so every test gets its own server and its own Requests list.
    ''' </summary>
    Private ReadOnly server As New UpdateServer()
    ''' <summary>
    ''' Each old value is read during construction, before the constructor body changes anything,
    ''' and Dispose writes each one back so later tests see the state they started with.
    ''' </summary>
    Private ReadOnly oldProxy As IWebProxy = WebRequest.DefaultWebProxy
    Private ReadOnly oldHttpProxy As String = Environment.GetEnvironmentVariable("http_proxy")
    Private ReadOnly oldPath As String = Environment.GetEnvironmentVariable("PATH")
    Private ReadOnly oldBrowserLog As String = Environment.GetEnvironmentVariable("LEX_BROWSER_LOG")
    ''' <summary>
    ''' GetTempFileName creates the file empty, so WaitBrowser can read its lines before the browser
    ''' stub has written any.
    ''' </summary>
    Private ReadOnly browserLog As String = Path.GetTempFileName()
    ''' <summary>
    ''' The three update-check settings are global; the start-up check test changes them and Dispose
    ''' restores them after every test.
    ''' </summary>
    Private ReadOnly oldCheck As Boolean = Global.LEX.lexv.G_checkUpdates
    Private ReadOnly oldFrequency As Integer = Global.LEX.lexv.G_checkUpdateFrequency
    Private ReadOnly oldLast As Date = Global.LEX.lexv.G_checkUpdateLast

    Public Sub New()
        ' As a start with http_proxy set: the system proxy becomes the default one.
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & server.Port)
        ' The proxy built here comes from http_proxy as it stands at this call, so it must follow
        ' setting the variable; in the other order the outer proxy would stay in place.
        WebRequest.DefaultWebProxy = WebRequest.GetSystemWebProxy()
        Dim stub As String = AppDomain.CurrentDomain.BaseDirectory
        ' Climbs from the test binaries' directory toward the root until a directory holding
        ' stubs/browser/xdg-open is found. TrimEnd is needed because GetDirectoryName of a path
        ' ending in a separator returns that same directory, so without it the first step would
        ' never move up.
        Do Until File.Exists(Path.Combine(stub, "stubs", "browser", "xdg-open"))
            stub = Path.GetDirectoryName(stub.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        ' Prepending puts the stub ahead of any real xdg-open, so addresses the program opens
        ' reach the stub and not a browser.
        Environment.SetEnvironmentVariable("PATH", Path.Combine(stub, "stubs", "browser") & Path.PathSeparator & oldPath)
        ' The stub is pointed at browserLog through this variable; WaitBrowser then looks for a
        ' whole line equal to the expected address.
        Environment.SetEnvironmentVariable("LEX_BROWSER_LOG", browserLog)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the listener first ends the Serve loop before the proxy settings that point at
        ' it are undone.
        server.Dispose()
        WebRequest.DefaultWebProxy = oldProxy
        Environment.SetEnvironmentVariable("http_proxy", oldHttpProxy)
        Environment.SetEnvironmentVariable("PATH", oldPath)
        Environment.SetEnvironmentVariable("LEX_BROWSER_LOG", oldBrowserLog)
        File.Delete(browserLog)
        Global.LEX.lexv.G_checkUpdates = oldCheck
        Global.LEX.lexv.G_checkUpdateFrequency = oldFrequency
        Global.LEX.lexv.G_checkUpdateLast = oldLast
    End Sub

    ''' <summary>
    ''' The program's first main window as lexstart creates it, not connected.
    ''' </summary>
    Friend Shared Function OpenWindow() As Global.LEX.lex
        InitOnce()
        NewProgramRun()
        Dim w As New Global.LEX.lex(Nothing, False, False, Nothing, New Hashtable)
        w.disconnected = True
        w.Show()
        Return w
    End Function

    Private Shared Function OpenForm(Of T As Form)() As T
        ' LastOrDefault picks the most recently opened form of type T and gives Nothing when none
        ' is open, which the first test relies on after its second check.
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>Waits until the browser stand-in has been handed url.</summary>
    Private Sub WaitBrowser(ByVal url As String)
        ' Polls because the stub runs as its own process and may write after the click has
        ' returned; Contains compares whole lines, so an address that merely starts with url does
        ' not count.
        WaitFor(Function() File.ReadAllLines(browserLog).Contains(url), 5000)
    End Sub

    <Fact>
    Public Sub Check_for_updates_shows_a_newer_version_or_says_there_is_none()
        OnUi(Sub()
                 Try
                     Dim w = OpenWindow()
                     ' The About test shows the running program as version 1.3 build 006, so a
                     ' [1.4] section with build 001 is newer. The line under each section header
                     ' holds build;address.
                     server.Body = "[1.4]" & vbCrLf & "001;http://www.updates.example/lex-1.4.zip" & vbCrLf
                     w.mnu_help_updates.PerformClick()
                     ' Only one request line is recorded: the CONNECT that opens the tunnel to
                     ' port 443. The GET for the file travels inside TLS, and Serve does not
                     ' record it.
                     Assert.Equal("CONNECT www.updates.example:443 HTTP/1.1", server.Requests.Single())
                     ' The update dialog is still open after the click returns, so it is found
                     ' among the open forms; cancelling it keeps it out of the later null check.
                     Dim upd = OpenForm(Of Global.LEX.dlg_msgbox_update)()
                     Assert.Equal("Version 1.4.001", upd.lbl_version.Text)
                     upd.btn_cancel.PerformClick()

                     ' Version 1.3 build 006 equals the running one, so instead of the update
                     ' dialog a single message box is expected.
                     server.Body = "[1.3]" & vbCrLf & "006;http://www.updates.example/lex-1.3.zip" & vbCrLf
                     ' The second lambda answers each dialog shown during the click by pressing
                     ' its right-hand button; seen holds one text per dialog, as the assertions
                     ' read it.
                     Dim seen = WithDialogs(Sub() w.mnu_help_updates.PerformClick(),
                                            Sub(f) CType(f, Global.LEX.dlg_msgbox).btn_right.PerformClick())
                     Assert.Single(seen)
                     Assert.StartsWith("LEX Update: There is no update available on the web.", seen(0))
                     Assert.Null(OpenForm(Of Global.LEX.dlg_msgbox_update)())
                 Finally
                     ' Runs even when an assertion fails, so no window is left open for the next
                     ' test.
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Update_website_button_opens_the_offered_address_and_closes_every_window()
        OnUi(Sub()
                 Try
                     Dim w = OpenWindow()
                     server.Body = "[1.4]" & vbCrLf & "001;http://www.updates.example/lex-1.4.zip" & vbCrLf
                     w.mnu_help_updates.PerformClick()
                     ' The test expects the update button to hand the offered zip address to the
                     ' browser stub and then leave no main window open.
                     OpenForm(Of Global.LEX.dlg_msgbox_update)().btn_update.PerformClick()
                     WaitBrowser("http://www.updates.example/lex-1.4.zip")
                     Assert.Empty(Application.OpenForms.OfType(Of Global.LEX.lex)())
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Update_check_counts_only_a_newer_version_or_build_and_fails_quietly()
        Dim url As String = Nothing, version As String = Nothing
        ' Worked case: [1.2] build 009 has the higher build but an older version than 1.3, so it
        ' does not count; [1.3] build 007 has the same version and a newer build than 006, so it
        ' is offered as "1.3.007".
        server.Body = "[1.2]" & vbCrLf & "009;http://old" & vbCrLf & "[1.3]" & vbCrLf & "007;http://build7" & vbCrLf
        ' url and version are filled by reference; the first argument False is the menu form of
        ' the check, and True, the start-up form, is tested next.
        Assert.True(Global.LEX.mod_update.webupdate_available(False, url, version))
        Assert.Equal({"http://build7", "1.3.007"}, {url, version})
        ' A newer version wins despite a lower build: 2.0 build 001 beats the running 1.3 build
        ' 006.
        server.Body = "[1.2]" & vbCrLf & "009;http://old" & vbCrLf & "[2.0]" & vbCrLf & "001;http://two" & vbCrLf
        Assert.True(Global.LEX.mod_update.webupdate_available(False, url, version))
        Assert.Equal({"http://two", "2.0.001"}, {url, version})
        ' An equal version and build, and an older version with any build, give False.
        server.Body = "[1.3]" & vbCrLf & "006;http://same" & vbCrLf & "[1.2]" & vbCrLf & "999;http://old" & vbCrLf
        Assert.False(Global.LEX.mod_update.webupdate_available(False, url, version))
        ' With the listener stopped the connection is refused, and the check is expected to return
        ' False rather than throw.
        server.Dispose()
        Assert.False(Global.LEX.mod_update.webupdate_available(False, url, version))
    End Sub

    <Fact>
    Public Sub Update_check_at_start_follows_the_setting_and_its_frequency()
        Dim url As String = Nothing, version As String = Nothing
        server.Body = "[1.4]" & vbCrLf & "001;http://www.updates.example/lex-1.4.zip" & vbCrLf
        Global.LEX.lexv.G_checkUpdates = True
        Global.LEX.lexv.G_checkUpdateFrequency = 1                ' week
        ' Two days since the last check is inside a weekly period, so the start-up check must
        ' return False with no request reaching the server.
        Global.LEX.lexv.G_checkUpdateLast = Now.AddDays(-2)
        Assert.False(Global.LEX.mod_update.webupdate_available(True, url, version))
        Assert.Empty(server.Requests)

        ' Eight days is past a week: the check runs, returns the 1.4.001 offer and stores the
        ' current time as its last check.
        Global.LEX.lexv.G_checkUpdateLast = Now.AddDays(-8)
        Assert.True(Global.LEX.mod_update.webupdate_available(True, url, version))
        Assert.Equal("1.4.001", version)
        Assert.Single(server.Requests)
        Assert.True(Now.Subtract(Global.LEX.lexv.G_checkUpdateLast).TotalMinutes < 1)

        Global.LEX.lexv.G_checkUpdateFrequency = 0                ' day
        ' With a daily frequency two days is past due, so a second request is made.
        Global.LEX.lexv.G_checkUpdateLast = Now.AddDays(-2)
        Assert.True(Global.LEX.mod_update.webupdate_available(True, url, version))

        Global.LEX.lexv.G_checkUpdates = False                    ' Options: no update check
        ' With the setting off, even a last check 400 days old gives False, and the request count
        ' stays at the two made above.
        Global.LEX.lexv.G_checkUpdateLast = Now.AddDays(-400)
        Assert.False(Global.LEX.mod_update.webupdate_available(True, url, version))
        Assert.Equal(2, server.Requests.Count)
    End Sub

    <Fact>
    Public Sub About_shows_version_build_and_trial_user_and_its_links_open_the_browser()
        OnUi(Sub()
                 Try
                     Dim w = OpenWindow()
                     w.mnu_help_about.PerformClick()
                     ' The About box is the splash form, left open and visible after the menu
                     ' click.
                     Dim about = OpenForm(Of Global.LEX.splash)()
                     Assert.True(about.Visible)
                     Assert.Equal("Version 1.3", about.lbl_version.Text)
                     Assert.Equal("Build 006", about.lbl_build.Text)
                     Assert.Equal("Trial and Evaluation Usage", about.lbl_user.Text)
                     ' OnLinkClicked is protected, so reflection calls it directly with the first
                     ' link area, raising LinkClicked as a mouse click would.
                     For Each link As LinkLabel In {about.lbl_lexlink, about.lbl_cerrolink}
                         GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic) _
                             .Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
                     Next
                     ' The two waits pass in either order, since each only looks for its own line
                     ' in the log.
                     WaitBrowser("http://www.lex-tool.example")
                     WaitBrowser("http://www.adsi-tutorial.example")
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Online_support_and_the_licence_window_purchase_button_open_the_browser()
        OnUi(Sub()
                 Try
                     Dim w = OpenWindow()
                     w.mnu_help_onlinesupport.PerformClick()
                     WaitBrowser("http://www.support.example/en/support.htm")
                     ' The licence window that a trial start shows beside the main window.
                     Dim nag = OpenForm(Of Global.LEX.splash_license)()
                     ' In trial mode the purchase button is expected to be visible, and clicking
                     ' it hands the purchase page to the browser stub.
                     Assert.True(nag.btn_purchase.Visible)
                     nag.btn_purchase.PerformClick()
                     WaitBrowser("http://www.product-site.example/en/purchase.htm")
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Help_index_and_search_open_the_help_file_and_F1_opens_each_places_topic()
        ' The blank help file the build puts beside LEX.exe, here beside the program running the tests.
        Dim helpFile As String = Path.Combine(Application.StartupPath, "LEX.chm")
        ' placed records whether the test itself copies the file, so the cleanup deletes only a
        ' file it added and never one already beside the program.
        Dim placed As Boolean = Not File.Exists(helpFile)
        If placed Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LEX.chm"), helpFile)
        Dim helpLog As String = Path.GetTempFileName()
        ' LEX_HELP_LOG names the file whose lines are read below, one per F1 press.
        Environment.SetEnvironmentVariable("LEX_HELP_LOG", helpLog)
        OnUi(Sub()
                 Try
                     Dim w = OpenWindow()
                     w.mnu_help_index.PerformClick()
                     w.mnu_help_search.PerformClick()
                     ' Index and Search both hand the help file path itself to the browser stub,
                     ' so two whole lines equal to helpFile are awaited.
                     WaitFor(Function() File.ReadAllLines(browserLog).Count(Function(l) l = helpFile) = 2, 5000)
                     ' F1 on the main window and in the connect dialog: hh.exe with their topic ids.
                     Dim m = GetType(Global.LEX.lex).GetMethod("lex_Key", BindingFlags.Instance Or BindingFlags.NonPublic)
                     m.Invoke(w, New Object() {w, New KeyEventArgs(Keys.F1)})
                     ' A connect dialog is opened and its own private KeyDown handler gets F1, so
                     ' a second, different topic is requested.
                     Dim con As New Global.LEX.dlg_connect(w)
                     con.Show()
                     m = GetType(Global.LEX.dlg_connect).GetMethod("dlg_connect_KeyDown", BindingFlags.Instance Or BindingFlags.NonPublic)
                     m.Invoke(con, New Object() {con, New KeyEventArgs(Keys.F1)})
                     WaitFor(Function() File.ReadAllLines(helpLog).Length = 2, 5000)
                     ' Sorted because the two help processes may write in either order; each line
                     ' pairs a -mapid topic number with the help file path.
                     Assert.Equal({"-mapid 101020000 " & helpFile, "-mapid 106010000 " & helpFile}, File.ReadAllLines(helpLog).OrderBy(Function(l) l))
                 Finally
                     CloseAll()
                     If placed Then File.Delete(helpFile)
                     File.Delete(helpLog)
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Activate_existing_license_refuses_the_picked_file_and_stays_in_trial()
        Dim licFile As String = Path.GetTempFileName()
        ' Six lines shaped like a licence file; the helper tests show lread refuses every licence,
        ' so this one is refused too.
        File.WriteAllText(licFile, "0815" & vbCrLf & "LEX - The LDAP Explorer" & vbCrLf & "Someone" & vbCrLf & "x" & vbCrLf & "a@b.c" & vbCrLf & "1")
        OnUi(Sub()
                 Try
                     Dim w = OpenWindow()
                     Dim seen = WithDialogs(Sub() w.mnu_help_license.PerformClick(),
                                            Sub(f)
                                                ' Message boxes are answered with the right-hand
                                                ' button; the only other dialog expected is the file
                                                ' picker.
                                                If TypeOf f Is Global.LEX.dlg_msgbox Then
                                                    CType(f, Global.LEX.dlg_msgbox).btn_right.PerformClick()
                                                Else
                                                    ' The file dialog: type the name and press Open.
                                                    Dim controls = AllControls(f)
                                                    ' The editable DropDown combo is the file name box;
                                                    ' the Open button is matched with its mnemonic
                                                    ' ampersand removed.
                                                    controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = licFile
                                                    controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                                End If
                                            End Sub)
                     ' Two texts are expected, and the refusal is the second one.
                     Assert.Equal(2, seen.Count)
                     Assert.StartsWith("License Activation: ", seen(1))
                     Assert.Contains("The selected file does not contain a valid LEX license. LEX stays in trial mode.", seen(1))
                     Assert.True(Global.LEX.lexc.C_trial)
                     ' The picked file's text is expected under the License registry value even
                     ' though it was refused and trial mode stays on.
                     Assert.Equal(File.ReadAllText(licFile), Registry.GetValue(Global.LEX.lexc.C_regRoot, "License", Nothing))
                 Finally
                     CloseAll()
                     ' Removes that value afterwards; OpenSubKey gives Nothing when the key is
                     ' missing, and DeleteValue with False does not throw when the value is
                     ' absent.
                     Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(Global.LEX.lexc.C_regRootShort, True)
                         If key IsNot Nothing Then key.DeleteValue("License", False)
                     End Using
                     File.Delete(licFile)
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' Depth-first, each control before its children, so controls nested inside containers of the
    ''' file dialog are found too.
    ''' </summary>
    Friend Shared Function AllControls(ByVal c As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each child As Control In c.Controls
            all.Add(child)
            all.AddRange(AllControls(child))
        Next
        Return all
    End Function

    ''' <summary>
    ''' A loopback HTTP server used as the proxy: every GET, also one in a CONNECT tunnel, is
    ''' answered with Body; the request lines sent to the proxy are kept.
    ''' </summary>
    Private NotInheritable Class UpdateServer
        Implements IDisposable

        ''' <summary>
        ''' Port 0 lets the system pick a free loopback port, read back through Port once the
        ''' listener has started.
        ''' </summary>
        Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)

        ''' <summary>
        ''' A self-signed certificate for www.updates.example, made once with openssl and put into
        ''' the trust store of Mono in the test home.
        ''' </summary>
        Private Shared ReadOnly hostCert As X509Certificate2 = MakeHostCert()

        Private Shared Function MakeHostCert() As X509Certificate2
            ' One directory per process id keeps test processes that run at the same time from
            ' sharing key files.
            Dim dir As String = Path.Combine(Path.GetTempPath(), "lex-update-" & Process.GetCurrentProcess().Id)
            Dim trust As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".config", ".mono", "new-certs", "Trust")
            Directory.CreateDirectory(dir)
            Directory.CreateDirectory(trust)
            ' Makes a key and a certificate valid for two days, packs both into cert.pfx with an
            ' empty password, and copies the PEM into Mono's trust directory under its subject
            ' hash with the suffix .0.
            Dim psi As New ProcessStartInfo("bash", "-c ""cd '" & dir & "' && openssl req -x509 -newkey rsa:2048 -nodes -days 2 -subj /CN=www.updates.example -addext subjectAltName=DNS:www.updates.example -keyout key.pem -out cert.pem 2>/dev/null && openssl pkcs12 -export -in cert.pem -inkey key.pem -out cert.pfx -passout pass: -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 && cp cert.pem '" & trust & "'/$(openssl x509 -in cert.pem -noout -subject_hash).0""")
            psi.UseShellExecute = False
            Using p As Process = Process.Start(psi)
                ' Waiting makes sure the files exist before cert.pfx is loaded below with the same
                ' empty password.
                p.WaitForExit()
            End Using
            Return New X509Certificate2(Path.Combine(dir, "cert.pfx"), "")
        End Function

        ''' <summary>
        ''' One entry per connection, the first line read on the plain socket; Serve adds to it from
        ''' its own thread under a lock on this list.
        ''' </summary>
        Public ReadOnly Requests As New List(Of String)
        ''' <summary>
        ''' Read again for each connection, so a test may change it between clicks and the next
        ''' request gets the new text.
        ''' </summary>
        Public Property Body As String = ""

        Public Sub New()
            ' Starting before the thread lets Port be read at once and queues any connection made
            ' before Serve begins accepting.
            listener.Start()
            Dim t As New Thread(AddressOf Serve)
            ' As a background thread it does not keep the test process alive when Dispose is not
            ' reached.
            t.IsBackground = True
            t.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(listener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        Private Sub Serve()
            ' Stop in Dispose makes the blocked AcceptTcpClient throw, and the Catch then ends the
            ' thread; any other exception, such as a failed handshake, ends serving in the same
            ' way.
            Try
                Do
                    ' Both are disposed after each response, closing the connection as the
                    ' Connection: close header announces, and connections are handled one at a
                    ' time.
                    Using client As TcpClient = listener.AcceptTcpClient(), plain As NetworkStream = client.GetStream()
                        Dim stream As Stream = plain
                        Dim reader As New StreamReader(stream, Text.Encoding.ASCII)
                        ' For a tunnelled request this is the CONNECT line; for a plain proxied
                        ' request it is the GET carrying the full address.
                        Dim line As String = reader.ReadLine()
                        SyncLock Requests
                            Requests.Add(line)
                        End SyncLock
                        ' Skips the remaining headers up to the blank line; ReadLine giving
                        ' Nothing at the end of the stream also ends the loop.
                        Do While Not String.IsNullOrEmpty(reader.ReadLine())
                        Loop
                        ' After CONNECT a client sends nothing until it gets the 200 reply, so the
                        ' plain reader has not buffered any TLS bytes and the handshake can run on
                        ' the same socket.
                        If line.StartsWith("CONNECT ") Then
                            Dim ok As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                            plain.Write(ok, 0, ok.Length)
                            Dim tls As New Security.SslStream(plain)
                            tls.AuthenticateAsServer(hostCert)
                            stream = tls
                            ' A new reader is needed because the first one reads the plain socket;
                            ' it skips the inner request's lines, which are not recorded.
                            reader = New StreamReader(stream, Text.Encoding.ASCII)
                            Do While Not String.IsNullOrEmpty(reader.ReadLine())
                            Loop
                        End If
                        ' Content-Length is the byte count of the ASCII encoding, so it matches
                        ' what is written even if Body held non-ASCII characters, which that
                        ' encoding turns into question marks.
                        Dim data As Byte() = Text.Encoding.ASCII.GetBytes(Body)
                        Dim head As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: " & data.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                        stream.Write(head, 0, head.Length)
                        stream.Write(data, 0, data.Length)
                    End Using
                Loop
            Catch ex As Exception
                ' stopped
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' After Stop, new connections are refused, which the quiet-failure test relies on.
            listener.Stop()
        End Sub
    End Class

End Class
