Option Compare Text

Public Class dlg_export_extension
    ''' <summary>
    ''' Asks for the file extension of the per-attribute export files. The caller places the
    ''' dialog and reads txt.Text back when it closes with OK.
    ''' </summary>
    Public Sub New(ByVal extension As String)
        InitializeComponent()
        txt.Text = extension
    End Sub
End Class
