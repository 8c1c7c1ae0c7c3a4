Imports System.Threading

''' <summary>
''' Base of the user controls that load and save on a background thread: tasks are queued with
''' AddTask and run one after the other by StartAsyncTasks while the control shows it is busy;
''' a control already busy refuses new tasks (ShowAsyncWaitDialog tells the user).
''' </summary>
Public Class AsyncUIBaseControl
    Inherits UserControl

    Private ReadOnly m_Tasks As New List(Of Tuple(Of Action(Of Object), Object, Action(Of Object)))
    Private ReadOnly m_Lock As New Object
    Private m_Running As Boolean

    ''' <summary>
    ''' True while queued tasks run.
    ''' </summary>
    Public ReadOnly Property TasksRunning As Boolean
        Get
            Return m_Running
        End Get
    End Property

    ''' <summary>
    ''' Queues a task with its argument, and optionally an action that runs on the control's
    ''' thread with the same argument once the task has finished; False (nothing queued) while
    ''' tasks are running.
    ''' </summary>
    Protected Function AddTask(task As Action(Of Object), state As Object, Optional completed As Action(Of Object) = Nothing) As Boolean
        SyncLock m_Lock
            If m_Running Then Return False
            m_Tasks.Add(Tuple.Create(task, state, completed))
            Return True
        End SyncLock
    End Function

    ''' <summary>
    ''' Runs the queued tasks on a background thread, in the order queued; the control shows a
    ''' wait cursor meanwhile. An exception of a task is logged and the next task runs.
    ''' </summary>
    Protected Sub StartAsyncTasks()
        Dim tasks As List(Of Tuple(Of Action(Of Object), Object, Action(Of Object)))
        SyncLock m_Lock
            If m_Running OrElse m_Tasks.Count = 0 Then Return
            m_Running = True
            tasks = New List(Of Tuple(Of Action(Of Object), Object, Action(Of Object)))(m_Tasks)
            m_Tasks.Clear()
        End SyncLock
        RunInvokeOrNot(Sub() Me.Cursor = Cursors.WaitCursor)
        Dim worker As New Thread(Sub()
                                     For Each t As Tuple(Of Action(Of Object), Object, Action(Of Object)) In tasks
                                         Try
                                             t.Item1.Invoke(t.Item2)
                                             If t.Item3 IsNot Nothing Then RunInvokeOrNot(Sub() t.Item3.Invoke(t.Item2))
                                         Catch ex As Exception
                                             LogEvent("Error in background task of " & Me.Name & ": " & ex.Message)
                                         End Try
                                     Next
                                     SyncLock m_Lock
                                         m_Running = False
                                     End SyncLock
                                     RunInvokeOrNot(Sub() Me.Cursor = Cursors.Default)
                                 End Sub)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Protected Sub ShowAsyncWaitDialog(Optional message As String = "Please wait for the current task to complete and try again.")
        ShowThreadSafeDialog(message, "Please wait")
    End Sub

    ''' <summary>
    ''' Runs an action on the control's thread (directly when already there or before the control
    ''' has a handle).
    ''' </summary>
    Protected Sub RunInvokeOrNot(action As Action)
        If Me.IsHandleCreated AndAlso Me.InvokeRequired Then
            Me.Invoke(action)
        Else
            action()
        End If
    End Sub

    Protected Sub ShowThreadSafeDialog(message As String, Optional title As String = "")
        RunInvokeOrNot(Sub() MessageBox.Show(Me, message, title))
    End Sub
End Class
