Imports System.IO

Namespace Modeling.Languages

''' <summary>
''' Reports errors and warnings as "file(line,col): error: text" on a writer (standard error for
''' Standard), and counts the errors. Safe to use from several parsing threads.
''' </summary>
Public Class ErrorReporter
    Private Shared ReadOnly _standard As New ErrorReporter(Nothing)

    Private _writer As TextWriter
    Private _errorCount As Integer

    ''' <summary>A reporter writing to writer; Nothing means the console's standard error.</summary>
    Public Sub New(ByVal writer As TextWriter)
        _writer = writer
    End Sub

    Public Shared ReadOnly Property Standard() As ErrorReporter
        Get
            Return _standard
        End Get
    End Property

    Public Property ErrorCount() As Integer
        Get
            Return _errorCount
        End Get
        Set(ByVal value As Integer)
            _errorCount = value
        End Set
    End Property

    ''' <summary>Writes "file(line,col): error: message" and counts it.</summary>
    Public Sub ReportError(ByVal fileName As String, ByVal line As Integer, ByVal column As Integer, ByVal message As String)
        Write(fileName, line, column, "error", message, True)
    End Sub

    ''' <summary>Writes "file(line,col): warning: message"; warnings are not counted.</summary>
    Public Sub ReportWarning(ByVal fileName As String, ByVal line As Integer, ByVal column As Integer, ByVal message As String)
        Write(fileName, line, column, "warning", message, False)
    End Sub

    Private Sub Write(ByVal fileName As String, ByVal line As Integer, ByVal column As Integer, ByVal kind As String, ByVal message As String, ByVal count As Boolean)
        SyncLock Me
            Dim writer As TextWriter = If(_writer, Console.Error)
            writer.WriteLine(fileName & "(" & line & "," & column & "): " & kind & ": " & message)
            If count Then _errorCount += 1
        End SyncLock
    End Sub
End Class

End Namespace
