Imports System.Threading

Namespace Modeling

''' <summary>
''' Runs jobs on ThreadCount threads. Each thread has its own context from CreateContext; under a
''' lock it takes the next batch of jobs from BatchJobIterator, runs BatchWorker on each job of the
''' batch and hands each result to BatchResultHandler, again under the lock. A handler that returns
''' True stops the dispatch of further batches. Run returns when every thread is done.
''' </summary>
Public MustInherit Class BatchConcurrentDispatcher(Of TContext, TJob, TResult)
    Private _threadCount As Integer
    Private _lock As New Object
    Private _stopped As Boolean
    Private _exception As Exception

    Public Sub New(ByVal threadCount As Integer)
        _threadCount = Math.Max(1, threadCount)
    End Sub

    Public ReadOnly Property ThreadCount() As Integer
        Get
            Return _threadCount
        End Get
    End Property

    Protected MustOverride Function CreateContext() As TContext
    Protected MustOverride Function BatchJobIterator(ByRef jobs As List(Of TJob)) As Boolean
    Protected MustOverride Function BatchWorker(ByVal context As TContext, ByVal job As TJob) As TResult
    Protected MustOverride Function BatchResultHandler(ByVal job As TJob, ByVal result As TResult) As Boolean

    Public Sub Run()
        Dim threads As New List(Of Thread)
        For i As Integer = 1 To _threadCount
            Dim t As New Thread(AddressOf Work)
            threads.Add(t)
            t.Start()
        Next
        For Each t As Thread In threads
            t.Join()
        Next
        If _exception IsNot Nothing Then
            Throw New InvalidOperationException(_exception.Message, _exception)
        End If
    End Sub

    Private Sub Work()
        Try
            Dim context As TContext = CreateContext()
            Do
                Dim batch As List(Of TJob) = Nothing
                SyncLock _lock
                    If _stopped OrElse Not BatchJobIterator(batch) Then Return
                End SyncLock
                For Each job As TJob In batch
                    Dim result As TResult = BatchWorker(context, job)
                    SyncLock _lock
                        If BatchResultHandler(job, result) Then _stopped = True
                    End SyncLock
                Next
            Loop
        Catch ex As Exception
            SyncLock _lock
                _stopped = True
                If _exception Is Nothing Then _exception = ex
            End SyncLock
        End Try
    End Sub
End Class

End Namespace
