' Shows a splash-style window that reports the version, build and license holder and lists the
' command-line syntax. On load it centres itself over the owning window and, while the trial flag
' is set, tries to turn a license string read from the registry into the shared license fields.
' When shown it becomes opaque and hides an overlay picture. Each timer tick fades it out, and it
' closes when it is nearly transparent or when the helper reports a remote desktop session. Option
' Compare Text makes every string "=" in this file case-insensitive, including the license checks.
Option Compare Text

Public NotInheritable Class splash_usage

    'common variables
    Public parentLex As lex

    ''' <summary>
    ''' Fills every label and the usage text in one pass. The outer Try discards any exception, so
    ''' an error part-way leaves the later labels at their designer values.
    ''' </summary>
    Private Sub splash_usage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'local vars
        Dim regstr As String = ""
        ' Starts empty and is filled only when a license string is decoded, so the index checks
        ' below run only on split data.
        Dim regstr_Arr() As String = {}

        Try
            'enable double buffer
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            ' Together with the double-buffer flags, these make the control paint itself in
            ' WM_PAINT into a back buffer, which reduces flicker during the fade.
            Me.SetStyle(ControlStyles.UserPaint, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            Me.SetStyle(ControlStyles.DoubleBuffer, True)

            'center form
            If Not IsNothing(parentLex) Then
                ' Centres this form on parentLex and is skipped when no parent was assigned. For
                ' example, a parent at X=100 with width 800 and a form width of 400 gives 100 +
                ' 400 - 200 = 300. Odd widths give half values, which are converted to integers
                ' when the Point is built.
                Me.Location = New Point(parentLex.Location.X + (parentLex.Width / 2) _
                                        - (Me.Width / 2), parentLex.Location.Y + (parentLex.Height / 2) _
                                        - (Me.Height / 2))
            End If

            'write main info
            lbl_version.Text = "Version 1.3"
            lbl_build.Text = "Build 006"

            'write registration info
            If mod_global_settings.get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "License", regstr) Then
                ' Decoding runs only while the trial flag is still set. Once it is cleared, later
                ' loads skip this block and show the license fields already held in lexv.
                If lexc.C_trial Then
                    ' Any failure, such as a decoded text with fewer than six lines, is swallowed
                    ' here. The trial flag then stays set and the current lexv values are kept.
                    Try
                        'if no exception is thrown the license is valid
                        regstr_Arr = Split(mod_helper.lread(regstr), vbNewLine)

                        If regstr_Arr(1) = "LEX - The LDAP Explorer" _
                            AndAlso regstr_Arr(5) = "1" Then

                            lexv.G_licuser = regstr_Arr(2)
                            lexv.G_licmail = regstr_Arr(4)
                            lexv.G_licnum = regstr_Arr(0)
                            lexc.C_trial = False
                        End If

                    Catch ex As Exception
                    End Try
                End If
            End If

            ' The labels show whatever lexv holds, whether it came from the decode above or was
            ' set elsewhere.
            lbl_user.Text = lexv.G_licuser
            lbl_mail.Text = lexv.G_licmail
            ' The prefix is added only when a number exists. For example, "123" becomes "License
            ' 123", and an empty number leaves the label empty.
            lbl_lic_number.Text = IIf(lexv.G_licnum.Length > 0, "License ", "") & lexv.G_licnum

            ' The fixed trial user text is matched case-insensitively and then highlighted in red.
            If lexv.G_licuser = "Trial and Evaluation Usage" Then
                lbl_user.ForeColor = Color.Tomato
            End If

            txt_usage.Text = "LEX  /s:<Server> /b:<Base DN>" & vbNewLine & _
                             "     /u:<Username> [/p:<Password>] | /c | /a" & vbNewLine & _
                             "     [/ssl] [/auth:<AuthType>] [/page:<PageSize>] [/udp] [/lah] [/cei]" & vbNewLine & _
                             "     [/ia:<AttributeList | /xa:<AttributeList>] [/col:<AttributeList]" & vbNewLine & _
                             "     [/ro] [/force]" & vbNewLine & vbNewLine & _
                             "LEX  /prof:<LDAPProfile> /ro /force" & vbNewLine & vbNewLine & vbNewLine & _
                             "  /s      The name/adress of an LDAP server to contact. An LDAP port can be" & vbNewLine & _
                             "          configured with 'server:port'." & vbNewLine & _
                             "  /base   The distinguished name for the LDAP base to connect. For example:" & vbNewLine & _
                             "             DC=corp,DC=example" & vbNewLine & _
                             "  /user   The user credential which is used to bind to the LDAP server." & vbNewLine & _
                             "          Depending on the LDAP environment, the following name notations" & vbNewLine & _
                             "          could be correct:" & vbNewLine & _
                             "             jdoe" & vbNewLine & _
                             "             LEX\JDOE" & vbNewLine & _
                             "             uid=jdoe" & vbNewLine & _
                             "             jane.doe@corp.example" & vbNewLine & _
                             "             cn=jdoe,ou=USR,o=SampleOrg" & vbNewLine & _
                             "  /pass  The user password which is used to bind to the LDAP server." & vbNewLine & _
                             "  /a     Authenticate as Anonymous." & vbNewLine & _
                             "  /c     Authenticate with your current credentials." & vbNewLine & _
                             "  /ssl   The LDAP connection is established with SSL. Probably you have to set" & vbNewLine & _
                             "         another connection port in the /s parameter (i.E. the default SSL port" & vbNewLine & _
                             "         636). Most servers cannot prozess /c and /ssl together." & vbNewLine & _
                             "  /auth  The authentication method which is used for the LDAP connection. The" & vbNewLine & _
                             "         following methods are supported:" & vbNewLine & _
                             "             anonymous    Bind without credentials" & vbNewLine & _
                             "             basic        Simple Bind / Celeartext (better use SSL)" & vbNewLine & _
                             "             digest       Digest MD5 auth" & vbNewLine & _
                             "             dpa          Distributed PAssword Authentication" & vbNewLine & _
                             "             external     API-based external authentication, requires additional" & vbNewLine & _
                             "                          auth drivers, for example in a token card solution" & vbNewLine & _
                             "             kerberos     GSSAPI Kerberos auth for non AD environments" & vbNewLine & _
                             "             msn          Proprietary MSN based authentication" & vbNewLine & _
                             "             negotiate    GSS-SPNEGO auth for AD environments. The auth process" & vbNewLine & _
                             "                          will negotiate Kerberos (for modern servers) or NTLM" & vbNewLine & _
                             "             ntlm         NT LanManager auth" & vbNewLine & _
                             "             sicily       Proprietary Microsoft auth, similar to NTLM" & vbNewLine & _
                             "         If this parameter is ommited, LEX tries to do <negotiate> auth first. If" & vbNewLine & _
                             "         this fails, <basic> auth is performed." & vbNewLine & _
                             "         This parameter cannot be used together with /a" & vbNewLine & _
                             "  /page  The page size value for paged results LDAP searches. If this parameter is" & vbNewLine & _
                             "         ommited, LEX tries to evaluate the max page size value in AD environments, " & vbNewLine & _
                             "         otherwise no paged result searches are done" & vbNewLine & _
                             "  /udp   The LDAP connection is done over UDP instead of TCP." & vbNewLine & _
                             "  /lah   LEX uses linked attribute handling." & vbNewLine & _
                             "  /cei   LEX ignores certificate errors (in SSL connections)." & vbNewLine & _
                             "  /ia    LEX shows only the given attributes in the attribute list. For example:" & vbNewLine & _
                             "             /ia:uid,displayName,description" & vbNewLine & _
                             "  /xa    LEX shows all attributes except the given ones in the attribute list." & vbNewLine & _
                             "         For example:" & vbNewLine & _
                             "             /xa:uid,displayName,description" & vbNewLine & _
                             "  /col   LEX shows the given attributes as object list columns. For example:" & vbNewLine & _
                             "             /col:ObjectType,displayName,mail,telephoneNumber" & vbNewLine & _
                             "  /prof  LEX starts with the given LDAP profile. If the profile name contains" & vbNewLine & _
                             "         blanks, use /prof:""name"" or /prof:'name'" & vbNewLine & _
                             "  /ro    LEX starts in read-only mode. You can enforce this mode by using it" & vbNewLine & _
                             "         together with /force." & vbNewLine & _
                             "  /force The settings given for the LDAP connection. The user cannot open" & vbNewLine & _
                             "         another LDAP connection or cannot change an enforced RO mode." & vbNewLine & _
                             "          "
            ' Puts the caret at the start so the text shows from the top, then moves focus to the
            ' title so the text box is not left focused.
            txt_usage.Select(0, 0)
            txt_usage.ScrollToCaret()
            lbl_title.Select()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs once the form is first displayed, after Load has filled the labels.
    ''' </summary>
    Private Sub splash_usage_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Form opacity runs from 0 to 1. The setter treats values above 1 as fully opaque, so this
        ' resets any earlier fade.
        Opacity = 100

        'update
        Me.Update()
        ' Update and DoEvents force the opaque form to paint before the overlay is hidden, and
        ' again afterwards, so both states actually reach the screen.
        My.Application.DoEvents()

        pic_overlay.Visible = False

        'update
        Me.Update()
        My.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Closes the form on a double-click on the form itself or on the cancel button.
    ''' </summary>
    Private Sub splash_usage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick, btn_cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Double-clicks on the text box do not raise the form's DoubleClick, so the text box needs its
    ''' own close handler.
    ''' </summary>
    Private Sub txt_usage_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txt_usage.MouseDoubleClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each tick lowers the opacity by 0.01. Starting from 1.0, it takes 99 ticks to reach 0.01,
    ''' about two seconds at 20 ms per tick. A remote desktop session closes the form on the next
    ''' tick instead of fading it.
    ''' </summary>
    Private Sub timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timer.Tick

        If mod_helper.isInRDPSession() Then
            timer.Stop()
            timer.Enabled = False
            Me.Close()
        End If

        ' The threshold is 0.01, not 0, so the form closes just before it would become fully
        ' invisible.
        If Opacity <= 0.01 Then
            timer.Stop()
            timer.Enabled = False
            Me.Close()
        End If

        ' The first tick uses whatever interval the timer already had. Every tick after that comes
        ' 20 ms apart.
        timer.Interval = 20
        Opacity = Opacity - 0.01

    End Sub


End Class
