Imports System.Diagnostics

Namespace Modeling

''' <summary>
''' Times nested passes: Enter starts a named pass, Exit ends the innermost one and, when asked,
''' prints its name and the time it took, indented by its nesting depth.
''' </summary>
Public Class Timer
    Private _entries As New Stack(Of KeyValuePair(Of String, Stopwatch))

    Public Sub Enter(ByVal name As String)
        SyncLock _entries
            _entries.Push(New KeyValuePair(Of String, Stopwatch)(name, Stopwatch.StartNew()))
        End SyncLock
    End Sub

    Public Sub [Exit](ByVal print As Boolean)
        SyncLock _entries
            Dim entry As KeyValuePair(Of String, Stopwatch) = _entries.Pop()
            entry.Value.Stop()
            If print Then
                Console.WriteLine("{0}{1}: {2} ms", New String(" "c, _entries.Count * 2), entry.Key, entry.Value.ElapsedMilliseconds)
            End If
        End SyncLock
    End Sub
End Class

End Namespace
