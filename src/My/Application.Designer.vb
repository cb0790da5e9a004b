Option Strict On
Option Explicit On


Namespace My

    ' Start of the program (MyType WindowsForms): the compiler's My template supplies Sub Main,
    ' which calls Run on this class.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            ' lexstart closes itself once it has created the first lex window, so the program ends
            ' only when its last form is closed.
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LEX.lexstart
        End Sub
    End Class

End Namespace
