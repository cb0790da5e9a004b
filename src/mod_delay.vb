' Pauses without freezing the UI by sleeping in 100 ms slices and handling pending events between
' them, either until a number of seconds passes or for a set count of slices.
Option Compare Text
Option Explicit On
Option Strict On

Imports System.Threading


Module mod_delay
    Public Sub delay(ByVal secs As Long)
        Dim start As Long
        Dim elapsed As TimeSpan
        start = DateAndTime.Now.Ticks
        elapsed = New TimeSpan(DateAndTime.Now.Ticks - start)
        ' A secs of zero or less exits before any sleep.
        Do Until elapsed.TotalSeconds >= secs
            Thread.Sleep(100)
            My.Application.DoEvents()
            elapsed = New TimeSpan(DateAndTime.Now.Ticks - start)
        Loop
    End Sub

    Public Sub delay100(ByVal times As Integer)
        Dim i As Integer
        ' Five passes take about half a second.
        For i = 1 To times
            Thread.Sleep(100)
            My.Application.DoEvents()
        Next

    End Sub

End Module
