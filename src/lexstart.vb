' Startup form that turns the command line into a lowercase-keyed hashtable, validates it, loads
' the lookup tables, and creates the first lex window with those parameters. It can then show an
' update dialog and start a connection, after which it closes itself. Control leaves through one
' of two labels: done for normal or help exits, and errSub to show a usage error dialog. Option
' Compare Text makes the string Select Case tests case-insensitive, but the hashtable keys stay
' case-sensitive.
Option Compare Text

Public NotInheritable Class lexstart

    ''' <summary>
    ''' Holds the lex window created during load; this form closes afterwards while that window
    ''' stays open.
    ''' </summary>
    Private firstLex As lex
    Private Sub lexstart_load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim cliParamsHash As New Collections.Hashtable
        Dim argN As String
        Dim invalidCliValue As Boolean = False

        Dim errMsg1 As String = "Invalid command line parameter:"
        Dim errMsg2 As String = ""
        '
        ' If there is a command line argument use it !
        '
        fill_LDAPAuthtypeValues()
        ' These run before any argument parsing, so they happen even when the load ends on an
        ' error path.
        fill_LDAPAuthtypeStrings()

        If My.Application.CommandLineArgs.Count > 0 Then

            For Each argN In My.Application.CommandLineArgs

                Select Case UCase(argN)
                    ' Help skips every remaining argument, all validation and the whole startup,
                    ' then closes through done without an error dialog.
                    Case "/?", "-?", "?"
                        splash_usage.Visible = True
                        GoTo done
                    Case Else
                        ' check is cli argument is present
                        errMsg2 = argN
                        ' errMsg2 already holds the raw argument, so the error dialog shows
                        ' exactly what was typed.
                        If Not argN.StartsWith("/") AndAlso Not argN.StartsWith("-") Then
                            splash_usage.Visible = True
                            GoTo errSub
                        Else
                            ' The leading / or - is dropped. Only the first colon splits name from
                            ' value, so "/s:host:389" gives name "s" and value "host:389".
                            Dim cliParam As String = argN.Substring(1)
                            Dim cliValue As String = ""
                            If cliParam.Contains(":") Then
                                ' A colon as the last character, as in "/s:", counts as an error
                                ' rather than an empty value.
                                If cliParam.IndexOf(":") >= (cliParam.Length - 1) Then
                                    splash_usage.Visible = True
                                    GoTo errSub
                                End If
                                ' Surrounding spaces and quotes are trimmed, so "/b:'dc=x'" stores
                                ' dc=x.
                                cliValue = cliParam.Substring(cliParam.IndexOf(":") + 1).Trim(" "c, """"c, "'"c)
                                cliParam = cliParam.Substring(0, cliParam.IndexOf(":"))
                            End If
                            ' Keys are lowercased because Hashtable lookups are case-sensitive,
                            ' and check_cli_params looks keys up in lowercase.
                            cliParam = cliParam.ToLower
                            Select Case cliParam
                                Case "b", "s", "f", "u", "p", "auth", "page", "ia", "xa", "col", "prof" 'params with text value
                                    ' A repeated parameter is also rejected here, though the
                                    ' message only mentions a missing value.
                                    If cliParamsHash.ContainsKey(cliParam) OrElse cliValue = "" Then
                                        errMsg2 = "Parameter " & argN & " need a value"
                                        splash_usage.Visible = True
                                        GoTo errSub
                                    Else
                                        cliParamsHash.Add(cliParam, cliValue)
                                    End If
                                ' Switches are stored with an empty value; only their presence
                                ' matters to later checks.
                                Case "a", "c", "ssl", "udp", "lah", "cei", "ro", "force"  'params as switch / no value.
                                    If cliParamsHash.ContainsKey(cliParam) OrElse cliValue <> "" Then
                                        errMsg2 = "Parameter " & argN & " cannot have a value, it is a switch"
                                        splash_usage.Visible = True
                                        GoTo errSub
                                    Else
                                        cliParamsHash.Add(cliParam, cliValue)
                                    End If
                                Case Else
                                    errMsg2 = argN
                                    splash_usage.Visible = True
                                    GoTo errSub
                            End Select
                        End If
                End Select
            Next
        End If
        ' Validation runs only when something was parsed; with no arguments the program starts
        ' plainly.
        If cliParamsHash.Count > 0 Then
            If Not check_cli_params(cliParamsHash, errMsg1, errMsg2) Then
                splash_usage.Visible = True
                GoTo errSub
            End If
        End If
        '
        ' if all fine do all stuff needed for starting...
        '
        fill_ClassIcons()
        fill_LDAPSyntaxes()
        fill_StandardOperationals()
        fill_LDAPExtendedControls()
        fill_specialRDNLabels()
        set_app_path()

        G_mruListMax = C_mruListMax  ' transfer config values to global 'working' values
        G_timeBias = getTimeBias()

        '
        'create the firstLex window. If there is no command line parameter given, it only create a background !
        '
        firstLex = New lex(Nothing, False, False, Nothing, cliParamsHash)
        firstLex.disconnected = True

        Dim actVers As String = Nothing
        Dim actAdress As String = Nothing

        ' actVers and actAdress are passed ByRef so the call can fill them for the update dialog.
        If webupdate_available(True, actVers, actAdress) Then
            delay(1)
            Dim upDlg As New dlg_msgbox_update(firstLex, actVers, actAdress)
            upDlg.Update()
            upDlg.Visible = True
        End If

        internal_updates()

        ' if there is an mru connection and it is to autoconnect, or the command line names a
        ' connection or a profile, and there is no shutdown flag set and no shift key is pressed
        ' -- try to connect
        If (G_autoLogonLast OrElse cliParamsHash.Count > 0) AndAlso
                Not IsNothing(firstLex) AndAlso
                Not firstLex.isOnShutDown AndAlso
                ModifierKeys <> Keys.Shift Then
            ' ModifierKeys must equal Shift alone to suppress this; Shift held together with Ctrl
            ' still connects.
            firstLex.connect()
        End If

        ' all done, close the background window.
done:
        ' Reached by normal completion and by the help argument.
        TopMost = False
        Me.Close()
        Exit Sub

errSub:
        ' errMsg1 may have been replaced by check_cli_params through its ByRef parameter.
        Dim errD As New dlg_msgbox("LEX Command Line Error", errMsg1, errMsg2, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, splash_usage, 325, 140, 34)
        errD.ShowDialog()
        TopMost = False
        Me.Close()

    End Sub

    ' add your CLI parameter checking here to get a chance for a suiteable  error message.

    Private Function check_cli_params(ByVal cliParams As Collections.Hashtable,
                                      ByRef errS1 As String, ByRef errS2 As String) As Boolean

        ' /prof may only be combined with /ro and /force, and it skips every later check. For
        ' example, /prof:x /ro passes, but /prof:x /s:h fails on key "s".
        If cliParams.ContainsKey("prof") Then
            For Each key As String In cliParams.Keys
                Select Case key
                    Case "prof", "ro", "force"
                    Case Else
                        errS2 = "Parameter /" & key & " cannot be used together with /prof"
                        Return False
                End Select
            Next
            'if a valid param found - return true
            Return True
        End If

        ' Without /prof, both /s and /b are required.
        If Not cliParams.ContainsKey("s") OrElse
            Not cliParams.ContainsKey("b") Then
            errS1 = "There are mandatory parameters missing:"
            errS2 = "The parameters /s and /b are mandatory"
            Return False
        End If
        ' At least one way of binding must be named: anonymous, current credentials or a user.
        If Not cliParams.ContainsKey("a") AndAlso
            Not cliParams.ContainsKey("c") AndAlso
            Not cliParams.ContainsKey("u") Then
            errS1 = "There are mandatory parameters missing:"
            errS2 = "You have to use one of /a, /c or /u"
            Return False
        End If
        If cliParams.ContainsKey("a") Then
            If cliParams.ContainsKey("u") OrElse
                cliParams.ContainsKey("p") Then
                errS2 = "Anonymous bind (/a) is not supported together with /u and /p"
                Return False
            End If
        End If

        If cliParams.ContainsKey("a") AndAlso cliParams.ContainsKey("auth") Then
            errS2 = "Anonymous bind (/a) is not supported together with /auth"
            Return False
        End If

        If cliParams.ContainsKey("c") Then
            If cliParams.ContainsKey("u") OrElse
                cliParams.ContainsKey("p") Then
                errS2 = "Current credential bind (/c) is not supported together with /u and /p"
                Return False
            End If
        End If

        If cliParams.ContainsKey("page") Then
            Try
                ' Assigning the stored string to an Integer forces a conversion. "50" passes,
                ' while "abc" throws and is reported here.
                Dim dummy As Integer = cliParams.Item("page")
            Catch ex As Exception
                errS2 = "Pagesize parameter /page has to be an numeric value"
                Return False
            End Try
        End If

        If cliParams.ContainsKey("auth") Then
            Dim authTypeFound As Boolean = False
            ' The auth name is matched case-insensitively against the keys of C_AuthTypeValue.
            For Each authKey As String In C_AuthTypeValue.Keys
                If authKey.ToLower = cliParams.item("auth").Tolower Then
                    authTypeFound = True
                    Exit For
                End If
            Next
            If Not authTypeFound Then
                errS2 = "Given auth type """ & cliParams.item("auth") & """ is not supported"
                Return False
            Else
                ' Choosing auth type anonymous is held to the same exclusion of /u and /p as the
                ' /a switch.
                If cliParams.item("auth").Tolower = "anonymous" Then
                    If cliParams.ContainsKey("u") OrElse
                        cliParams.ContainsKey("p") Then
                        errS2 = "Auth type ""Anonymous"" is not supported together with /u and /p"
                        Return False
                    End If
                End If
            End If
        End If

        ' all fine -> return true !
        Return True
    End Function

    Private Sub timer_trial_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_trial.Tick
        ' Stopping and disabling the timer first means each enabling shows the license dialog at
        ' most once.
        timer_trial.Stop()
        timer_trial.Enabled = False
        If C_trial Then
            ' parentLex is cleared so the dialog is shown without an owning lex window.
            splash_license.parentLex = Nothing
            splash_license.ShowDialog()
        End If


    End Sub

End Class
