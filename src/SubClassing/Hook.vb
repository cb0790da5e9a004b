Option Compare Text
Option Strict On
Option Explicit On
Namespace SubClassing
''' <summary>
''' Wraps an existing window handle; while subClass is True, each incoming message goes to
''' CallBackProc handlers by reference before default processing.
''' </summary>
Public Class Hook
    Inherits NativeWindow

    Public Event CallBackProc(ByRef m As Message)
    Private m_subClassed As Boolean = False

    Public Sub New(ByVal handle As IntPtr)
        AssignHandle(handle)
    End Sub

    Public Property subClass() As Boolean
        Get
            Return m_subClassed
        End Get

        Set(ByVal value As Boolean)
            m_subClassed = value
        End Set

    End Property

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub WndProc(ByRef m As Message)
        If m_subClassed Then
            RaiseEvent CallBackProc(m)
        End If
        ' Runs after the event, so handlers may change m first; messages are forwarded whether
        ' subclassing is on or off.
        MyBase.WndProc(m)
    End Sub
End Class
End Namespace
