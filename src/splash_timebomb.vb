Option Compare Text

Public NotInheritable Class splash_timebomb

#Region "Declarations"
    ''' <summary>
    ''' Owning window; when set, the splash is centred over it on load.
    ''' </summary>
    Public parentLex As lex
    ''' <summary>
    ''' When True, the shown handler never starts timer_button, so the download button is never
    ''' swapped for the "next time" button.
    ''' </summary>
    Public onExit As Boolean = False
    ''' <summary>
    ''' Chooses the "period is over" wording in both labels instead of the days-left countdown.
    ''' </summary>
    Public over As Boolean = False
    ''' <summary>
    ''' Read on each timer tick, so setting it closes the form at the next tick instead of letting
    ''' the fade finish.
    ''' </summary>
    Public silentClose As Boolean = False
#End Region


    Private Sub splash_timebomb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True) 'control does its own double buffering of painting
            Me.SetStyle(ControlStyles.UserPaint, True) ' must be set to true or control will not draw
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True) ' no need for background drawn
            Me.SetStyle(ControlStyles.DoubleBuffer, True) ' enable double buffering

            If Not IsNothing(parentLex) Then
                ' Centres the splash on the parent: a parent at X=100 and 800 wide with a 400-wide
                ' splash gives X = 100 + 400 - 200 = 300.
                Me.Location = New Point(parentLex.Location.X + (parentLex.Width / 2) - (Me.Width / 2), parentLex.Location.Y + (parentLex.Height / 2) - (Me.Height / 2))
            End If

            lbl_version.Text = "Version " & "1.3"
            lbl_build.Text = "Build " & "006"

            ' Fix truncates the remaining days toward zero, so 3.9 days shows "3 days left"; IIf
            ' evaluates both branches, so the subtraction runs even when over is True.
            lbl_reminder.Text = IIf(over = True, _
                    "The evaluation period is over...", _
                    "You are working with a time limited Beta Version (" & _
                        Fix(C_period.Subtract(Now()).TotalDays) & _
                    " days left)")
            lbl1.Text = "The evaluation period for this LEX end" & IIf(over = True, "ed", "s") & " at " & C_period.Day & "/" & C_period.Month & "/" & C_period.Year & ". If you like what LEX can do, please support the author and check out the website for a licensed version:"
        Catch ex As Exception

        End Try
    End Sub

    Private Sub splash_timebomb_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            Me.TopMost = True
            Me.Opacity = 100%
            ' The first tick is the display delay (9 seconds, or 10.5 in a remote desktop
            ' session); the tick handler then shortens the interval for the fade.
            Me.timer.Interval = 9000 + IIf(isInRDPSession(), 1500, 0)
            Me.timer_button.Interval = 5000
            Me.Update()
            My.Application.DoEvents()
            ' The form is repainted before and after hiding the overlay, so the change is drawn
            ' before the timers start.
            Me.pic_overlay.Visible = False
            Me.Update()
            My.Application.DoEvents()
            Me.timer.Enabled = True
            Me.timer.Start()
            ' The button swap only happens when onExit is False.
            If onExit = False Then
                Me.timer_button.Enabled = True
                Me.timer_button.Start()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lbl_cerrolink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbl_cerrolink.LinkClicked
        Try
            ' Any exception from run shows the error dialog pointing to the support page.
            run("http://www.lex-site.example", "", True, False, Nothing)
        Catch ex As Exception
            Dim msgBox As New dlg_msgbox("WebSite Launch Error", "Could not launch LEX website:", "http://www.lex-site.example/en/support.htm", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 425, 165, 28)
            msgBox.ShowDialog()
        End Try
    End Sub

    Private Sub btn_download_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_download.Click
        Try
            run("http://www.lex-site.example/en/download.htm", "", True, False, Nothing)
        Catch ex As Exception
            Dim msgBox As New dlg_msgbox("WebSite Launch Error", "Could not launch download website:", "http://www.lex-site.example/en/support.htm", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 425, 165, 28)
            msgBox.ShowDialog()
        End Try
    End Sub

    Private Sub btn_nexttime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_nexttime.Click
        Me.timer.Stop()
        Me.timer.Enabled = False
        Me.Close()
    End Sub

    Private Sub timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer.Tick
        ' In a remote desktop session the form closes on the first tick without fading.
        If isInRDPSession() Then
            Me.timer.Stop()
            Me.timer.Enabled = False
            Me.Close()
        End If
        ' Fade ends once opacity reaches 0.01 or below, or when a silent close was requested.
        If Opacity <= 0.01 OrElse silentClose = True Then
            Me.timer.Stop()
            Me.timer.Enabled = False
            Me.Close()
        End If

        ' Each 20 ms tick lowers opacity by 0.01, so a fade from full opacity takes about 100
        ' ticks, roughly two seconds.
        Me.Opacity -= 0.01
        Me.timer.Interval = 20
    End Sub


    Private Sub timer_button_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_button.Tick
        ' Disabling itself makes this a one-shot: five seconds after showing, the download button
        ' is replaced by the "next time" button.
        Me.timer_button.Enabled = False
        Me.timer_button.Stop()
        Me.btn_download.Visible = False
        Me.btn_nexttime.Visible = True
    End Sub
End Class
