' Shows a notice for an available version and, when the user confirms, runs the stored url through
' mod_helper.run and then closes every open form, newest first. The constructor stores the parent
' lex form, url and version, which Load uses to centre the dialog and fill the label.
Option Compare Text
Option Strict On
Option Explicit On
Option Infer Off

Public Class dlg_msgbox_update
    Private url As String
    Private version As String
    Private parentLex As lex

    Public Sub New(ByVal parentLexVar As lex, ByVal urlVar As String, ByVal versionVar As String)
        MyBase.New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        url = urlVar
        version = versionVar
        parentLex = parentLexVar
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_update.Click
        mod_helper.run(url, "", True, False, Nothing)
        Try
            Dim tmpFormIndex As Integer
            ' Counts down because each Close removes a form from OpenForms, so counting up would
            ' skip forms.
            For tmpFormIndex = My.Application.OpenForms.Count - 1 To 0 Step -1
                If TypeOf My.Application.OpenForms.Item(tmpFormIndex) Is lex Then
                    ' The flag is set before Close so it is already in place while that form
                    ' closes.
                    CType(My.Application.OpenForms.Item(tmpFormIndex), lex).silentClose = True
                ElseIf TypeOf My.Application.OpenForms.Item(tmpFormIndex) Is splash_timebomb Then
                    CType(My.Application.OpenForms.Item(tmpFormIndex), splash_timebomb).silentClose = True
                End If
                My.Application.OpenForms.Item(tmpFormIndex).Close()
            Next
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dlg_msgbox_update_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lbl_version.Text = "Version " & version
        ' Centres over the parent: for X 100, parent width 800 and dialog width 400, X becomes 100
        ' + 400 - 200 = 300.
        Me.Location = New Point(CInt(parentLex.Location.X + parentLex.Width / 2 - Me.Width / 2), CInt(parentLex.Location.Y + parentLex.Height / 2 - Me.Height / 2))
        Me.Update()
        ' Paints the dialog at once, before pending events are handled.
        My.Application.DoEvents()
    End Sub
End Class
