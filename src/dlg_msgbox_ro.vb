Public Class dlg_msgbox_ro

    Public Sub New(ByVal parentLex As lex)

        ' Dieser Aufruf ist für den Designer erforderlich.
        Call Me.InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        Me.Location = New Point(parentLex.Location.X + ((parentLex.Width / 2) - (Me.Width / 2)), parentLex.Location.Y + ((parentLex.Height / 2) - (Me.Height / 2)))

    End Sub

    ''' <summary>
    ''' No AcceptButton is set, so focusing this makes Enter keep read-only mode.
    ''' </summary>
    Private Sub dlg_msgbox_ro_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Me.btn_readonly.Select()

    End Sub

    ''' <summary>
    ''' Runs on every close, whichever button was used; a checked box stores False.
    ''' </summary>
    Private Sub dlg_msgbox_ro_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' readonly inform aus- oder einschalten
        lexv.G_readOnlyInform = Not Me.chk_warning.Checked

    End Sub

    ''' <summary>
    ''' Both buttons return DialogResult.Cancel, so callers learn the choice only from
    ''' lexv.G_readonlyLEX.
    ''' </summary>
    Private Sub btn_readonly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_readonly.Click

        ' readonly mode einschalten
        lexv.G_readonlyLEX = True
        Me.Close()

    End Sub

    Private Sub btn_write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_write.Click

        ' readonly mode ausschalten
        lexv.G_readonlyLEX = False
        Me.Close()

    End Sub

End Class
