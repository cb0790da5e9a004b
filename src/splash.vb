' Shows a splash form over the lex form with version and licence details, then fades it out. On
' load it centres itself on parentLex when that is set and fills the labels from lexv globals.
' When shown it becomes topmost and starts the timer after timerInterval, plus 1500 ms in an RDP
' session. Each later tick lowers opacity every 20 ms until the form closes. Clicking the form
' closes it early.
Option Compare Text

Public NotInheritable Class splash

    Public parentLex As lex
    ''' <summary>
    ''' Delay in milliseconds before the first tick. It is read in splash_Shown, so it must be set
    ''' before the form is shown.
    ''' </summary>
    Public timerInterval = 5000

    Private Sub splash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' double buffering of form
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            Me.SetStyle(ControlStyles.UserPaint, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            Me.SetStyle(ControlStyles.DoubleBuffer, True)

            ' center the splash screen on the lex form
            If Not IsNothing(parentLex) Then
                ' With the parent at X 100 and width 800 and this form 400 wide, X = 100 + 400 -
                ' 200 = 300.
                Me.Location = New Point(parentLex.Location.X + (parentLex.Width / 2) - (Me.Width / 2), _
                                        parentLex.Location.Y + (parentLex.Height / 2) - (Me.Height / 2))
            End If

            lbl_version.Text = "Version 1.3"
            lbl_build.Text = "Build 006"

            lbl_user.Text = lexv.G_licuser
            lbl_mail.Text = lexv.G_licmail
            ' Adds the "License " prefix only when a number exists, so an empty number leaves the
            ' label empty.
            lbl_lic_number.Text = IIf(lexv.G_licnum.Length > 0, "License ", "") & lexv.G_licnum

            If lexv.G_licuser = "Trial and Evaluation Usage" Then
                lbl_user.ForeColor = Color.Tomato
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub splash_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If lbl_thankyou.Visible Then
            lbl_adsi.Visible = False
            lbl_cerrolink.Visible = False
        End If

        Me.TopMost = True
        Me.Opacity = 100

        ' The default 5000 becomes 6500 under RDP.
        timer.Interval = timerInterval + IIf(isInRDPSession(), 1500, 0)

        Me.Update()
        ' Pumping messages before and after hiding the overlay lets each state paint before the
        ' timer starts.
        My.Application.DoEvents()
        pic_overlay.Visible = False
        Me.Update()
        My.Application.DoEvents()
        timer.Enabled = True
        timer.Start()
    End Sub

    Private Sub splash_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Close()
    End Sub

    Private Sub splash_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbl_cerrolink.LinkClicked
        Try
            run("http://www.adsi-tutorial.example", "", True, False, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lbl_lexlink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbl_lexlink.LinkClicked
        Try
            run("http://www.lex-tool.example", "", True, False, Nothing)
        Catch ex As Exception
            Dim tmpDlg = New dlg_msgbox( _
                "WebSite Launch Error", _
                "Could not launch LEX website:", _
                "http://www.lex-tool.example/en/support.htm", _
                MsgBoxStyle.Critical, _
                MsgBoxStyle.OkOnly, _
                False, True, Me, 425, 165, 28)

            tmpDlg.ShowDialog()
        End Try
    End Sub

    Private Sub timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer.Tick
        ' Under RDP the first tick closes the form without fading.
        If isInRDPSession() Then timer.Stop() : timer.Enabled = False : Me.Close()
        ' At 0.01 per 20 ms tick, a fade from full opacity takes about 100 ticks, roughly two
        ' seconds.
        If Me.Opacity <= 0.01 Then timer.Stop() : timer.Enabled = False : Me.Close()

        timer.Interval = 20
        Me.Opacity -= 0.01
    End Sub

End Class
