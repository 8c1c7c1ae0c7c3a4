''' <summary>
''' Counts outstanding tasks under a lock and runs the supplied delegate once the final registration
''' has been made and the count is back to zero. Callers register each task, flag the last with
''' finalRegistration, and call CompleteTask as each one finishes. The action runs inside the lock,
''' and the flag is then cleared.
''' </summary>
Public Class CompletionTracker
    Private _lockObject As Object = New Object()
    Private _counter As Integer = 0
    Private _registrationComplete As Boolean
    Private _action As MethodToRun = Nothing


    Public Sub New(action As MethodToRun)
        _action = action
    End Sub

    Public Sub RegisterTask(Optional ByVal finalRegistration As Boolean = False)
        SyncLock _lockObject
            _counter += 1
            If finalRegistration Then
                _registrationComplete = True
            End If
        End SyncLock
    End Sub

    Public Sub CompleteTask()
        SyncLock _lockObject
            If _counter <> 0 Then
                _counter -= 1
            End If

            If _registrationComplete AndAlso _counter = 0 Then
                _action.Invoke()
                _registrationComplete = False
            End If
        End SyncLock
    End Sub

    Public Delegate Sub MethodToRun()
End Class
