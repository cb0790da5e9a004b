Public NotInheritable Class splash_license

    ''' <summary>
    ''' Form used as the centering reference and passed to lfile; if it is still Nothing when the
    ''' splash becomes visible, it is looked up among the open forms.
    ''' </summary>
    Public parentLex As lex

    Private Sub splash_license_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Turns on double buffering and user painting to reduce flicker; any failure is
            ' ignored and the form stays as it was.
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            Me.SetStyle(ControlStyles.UserPaint, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub splash_license_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Try
                ' Searches from the last open form back to the first and takes the first lex
                ' found; if there is none, the next line throws, the Catch swallows it, and the
                ' default location is kept.
                If IsNothing(Me.parentLex) Then
                    Dim i As Integer
                    For i = My.Application.OpenForms.Count - 1 To 0 Step -1
                        If TypeOf (My.Application.OpenForms.Item(i)) Is lex Then
                            Me.parentLex = CType(My.Application.OpenForms.Item(i), lex)
                            Exit For
                        End If
                    Next
                End If
                ' Centers the splash over the parent, e.g. parent X=100, width 800, splash width
                ' 400 gives X = 100 + 400 - 200 = 300.
                Me.Location = New Point(Me.parentLex.Location.X + Me.parentLex.Width / 2 - Me.Width / 2, Me.parentLex.Location.Y + Me.parentLex.Height / 2 - Me.Height / 2)
            Catch ex As Exception
            End Try
            ' The labels sit outside the Try, so they are set each time the form becomes visible,
            ' even if centering failed.
            Me.lbl_version.Text = "Version 1.3"
            Me.lbl_build.Text = "Build 006"
        End If
    End Sub

    Private Sub splash_license_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            ' The purchase button shows first; timer_button swaps it for the next-time button
            ' later.
            Me.btn_nexttime.Visible = False
            Me.btn_purchase.Visible = True

            Me.TopMost = True
            Me.Opacity = 100
            ' The first tick comes after 12000 ms, or 13500 ms in an RDP session; timer_Tick then
            ' shortens it to run the fade.
            Me.timer.Interval = 12000 + IIf(mod_helper.isInRDPSession(), 1500, 0)
            Me.timer_button.Interval = 5000
            Me.Update()

            ' Lets the first paint finish before the overlay picture is hidden and the timers
            ' start.
            My.Application.DoEvents()

            Me.pic_overlay.Visible = False
            Me.Update()
            My.Application.DoEvents()
            Me.timer.Enabled = True
            Me.timer.Start()
            Me.timer_button.Enabled = True
            Me.timer_button.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lbl_cerrolink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbl_cerrolink.LinkClicked
        Try
            mod_helper.run("http://www.product-site.example", "", True, False, Nothing)
        Catch ex As Exception
            Dim dlg As dlg_msgbox = New dlg_msgbox("WebSite Launch Error", "Could not launch LEX website:", "http://www.product-site.example/en/support.htm", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 425, 165, 28)
            dlg.ShowDialog()
        End Try
    End Sub


    Private Sub btn_localregister_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_localregister.Click
        Dim newF As Form = Nothing
        Dim b_resume As Boolean = True
        ' Closes the splash first, then clears TopMost on a dlg_msgbox_ro so it cannot cover the
        ' lfile UI, and sets TopMost on newF again once lfile returns.
        Me.closeMe()
        For Each newF In My.Application.OpenForms
            If TypeOf newF Is dlg_msgbox_ro Then
                Try
                    newF.TopMost = False
                    Exit For
                Catch ex As Exception
                End Try
            End If
        Next
        lfile(Me.parentLex)
        If b_resume And Not IsNothing(newF) Then
            Try
                newF.TopMost = True
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub btn_purchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_purchase.Click
        Try
            mod_helper.run("http://www.product-site.example/en/purchase.htm", "", True, False, Nothing)
        Catch ex As Exception
            Dim dlg As dlg_msgbox = New dlg_msgbox("WebSite Launch Error", "Could not launch purchase website:", "http://www.product-site.example/en/support.htm", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 425, 165, 28)
            dlg.ShowDialog()
        End Try

    End Sub

    Private Sub btn_nexttime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_nexttime.Click
        ' Stops the fade timer so no further tick runs after the close.
        Me.timer.Stop()
        Me.timer.Enabled = False
        Me.closeMe()
    End Sub

    Private Sub timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer.Tick
        ' Under RDP the splash closes on its first tick with no fade, but the opacity steps below
        ' still run for that tick.
        If mod_helper.isInRDPSession() Then
            Me.timer.Stop()
            Me.timer.Enabled = False
            Me.closeMe()
        End If
        ' With a 20 ms interval and a 0.01 step, fading from full opacity takes about 100 ticks,
        ' or roughly 2 seconds.
        If Me.Opacity <= 0.01 Then
            Me.timer.Stop()
            Me.timer.Enabled = False

            Me.closeMe()
        End If
        Me.Opacity = Me.Opacity - 0.01
        Me.timer.Interval = 20
    End Sub

    Private Sub timer_button_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_button.Tick
        ' One-shot: after 5000 ms it turns itself off and swaps the purchase button for the
        ' next-time button.
        Me.timer_button.Enabled = False
        Me.timer_button.Stop()
        Me.btn_purchase.Visible = False
        Me.btn_nexttime.Visible = True
    End Sub

    Private Sub closeMe()

        ' In trial mode, each close path re-arms lexstart.timer_trial at 600000 ms (10 minutes)
        ' before the form closes.
        If lexc.C_trial Then
            lexstart.timer_trial.Interval = 600000
            lexstart.timer_trial.Enabled = True
            lexstart.timer_trial.Start()
        End If
        Me.Close()

    End Sub

End Class
