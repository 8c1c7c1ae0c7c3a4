' A concurrent queue that holds at most MaxEnqueue items and allows at most ItemsAllotted
' successful dequeues in each Pertime interval. A timer fires at once and then every Pertime; it
' zeroes the count and sets DequeueRateEvent to release any consumer blocked in TryDequeue.
' EnqueueRestartEvent is set when an item arrives in an empty queue and reset when a dequeue
' empties it, so a consumer can wait until work appears.
Imports System.Collections.Concurrent
Imports System.Threading

Class RateLimitingQueue(Of Item) : Inherits ConcurrentQueue(Of Item)
    Implements IDisposable

    Public Property MaxEnqueue As Integer
    Public Property ItemsDequeued As Integer
    Public Property ItemsAllotted As Integer
    Public Property Pertime As TimeSpan
    Public Property EnqueueRestartEvent As New ManualResetEvent(False)

    Private EnqueueLock As New Object
    Private DequeueLock As New Object
    Private DequeueRateEvent As New ManualResetEvent(False)
    Private ResetTimer As System.Threading.Timer

    Public Sub New(ia As Integer, pt As TimeSpan, Optional max As Integer = 1000000)
        ItemsAllotted = ia
        Pertime = pt
        MaxEnqueue = max
        ResetTimer = New System.Threading.Timer(AddressOf ResetCycle, Nothing, New TimeSpan(0), pt)
    End Sub

    ''' <summary>
    ''' Hides the base Enqueue by name, so a call made through a ConcurrentQueue reference skips the
    ''' size cap; items past the cap are dropped without notice.
    ''' </summary>
    Public Sub Enqueue(i As Item)
        If Me.Count >= MaxEnqueue Then Exit Sub
        SyncLock EnqueueLock
            ' Checked again under the lock because another producer may have filled the queue
            ' after the first check.
            If Me.Count >= MaxEnqueue Then Exit Sub
            If Me.Count = 0 Then EnqueueRestartEvent.Set()
            MyBase.Enqueue(i)
        End SyncLock
    End Sub

    Public Overloads Function TryDequeue(ByRef i As Item) As Boolean
        ' With 10 allotted per second, the eleventh call in a cycle blocks here until the timer
        ' reset sets the event.
        If ItemsDequeued >= ItemsAllotted Then
            DequeueRateEvent.WaitOne()
            DequeueRateEvent.Reset()
        End If
        Dim rtn = MyBase.TryDequeue(i)
        If rtn Then
            SyncLock DequeueLock
                ItemsDequeued += 1
                If ItemsDequeued >= ItemsAllotted Then DequeueRateEvent.Reset()
            End SyncLock
            SyncLock EnqueueLock
                If Me.Count = 0 Then EnqueueRestartEvent.Reset()
            End SyncLock
        End If
        Return rtn
    End Function

    Private Sub ResetCycle(o As Object)
        SyncLock DequeueLock
            ItemsDequeued = 0
            DequeueRateEvent.Set()
        End SyncLock
    End Sub

    Private disposedValue As Boolean ' To detect redundant calls

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            DequeueRateEvent.Dispose()
            EnqueueRestartEvent.Dispose()

            Try
                If ResetTimer IsNot Nothing Then
                    ' Stops further ticks before the timer is disposed.
                    ResetTimer.Change(-1, -1)
                    ResetTimer.Dispose()
                End If
            Catch ode As ObjectDisposedException
            End Try
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
