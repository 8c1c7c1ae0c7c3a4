' Builds the plugin tab pages for one computer through a hidden helper form.
' GetTabsForComputerAsync hands the ITabs plugins and a TaskCompletionSource to the form and shows
' it. The form's Load handler completes that source. It first runs each plugin's initialization
' concurrently. It then calls ComputerInit again on the form's thread to gather the pages.
Imports System.Threading.Tasks
Imports System.Windows.Forms
Imports EvvaLin.Interfaces

Namespace ComputerScreen.Classes
    Public NotInheritable Class LegacyPluginHelper
        Private Sub New()
        End Sub

        Private Class PluginHelperForm
            Inherits Form

            Private ReadOnly _tabs As IEnumerable(Of ITabs)
            Private ReadOnly _computerId As Integer
            ''' <summary>
            ''' Completed once by the Load handler, either with the page list or with the exception;
            ''' callers await its Task.
            ''' </summary>
            Private ReadOnly _taskSource As TaskCompletionSource(Of IEnumerable(Of TabPage))

            Sub New(computerId As Integer, tabs As IEnumerable(Of ITabs), taskSource As TaskCompletionSource(Of IEnumerable(Of TabPage)))
                ' The zero size and missing taskbar entry keep the form unobtrusive; it exists so
                ' that Load runs on the thread that showed it.
                Me.Width = 0
                Me.Height = 0
                Me.ShowInTaskbar = False
                Me.Visible = False

                _tabs = tabs
                _computerId = computerId
                _taskSource = taskSource
            End Sub

            Private Async Sub PluginHelperForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
                Dim lst As New List(Of TabPage)
                If _tabs Is Nothing Then
                    _taskSource.SetResult(lst)
                    Exit Sub
                End If

                Try
                ' The pages returned by these concurrent calls are discarded; the loop below
                ' builds the list from fresh ComputerInit calls.
                Await Task.WhenAll(_tabs.Select(Function(t) InitTabPage(t, _computerId)))

                For Each t As ITabs In _tabs
                    Dim theTab = t.ComputerInit(_computerId)

                    If theTab IsNot Nothing Then
                        ' A page with Text "Disks" and no Name gets Name "Disks".
                        If String.IsNullOrEmpty(theTab.Name) Then
                            theTab.Name = theTab.Text
                        End If

                        lst.Add(theTab)
                    End If
                Next
                Catch ex As Exception
                    ' A failure in either stage faults the task instead of returning a partial
                    ' list.
                    _taskSource.SetException(ex)
                    Me.Close()
                    Exit Sub
                End Try

                _taskSource.SetResult(lst)

                Me.Close()

            End Sub

            Private Shared Async Function InitTabPage(tab As ITabs, computerId As Integer) As Task(Of TabPage)

                Dim dispatcherPage As TabPage

                Try
                    ' If ComputerInit throws on a thread-pool thread, it is retried on the WPF
                    ' application dispatcher.
                    Return Await Task.Run(Function() tab.ComputerInit(computerId))
                Catch
                End Try

                dispatcherPage = Nothing
                Await System.Windows.Application.Current.Dispatcher.BeginInvoke(Sub() dispatcherPage = tab.ComputerInit(computerId))

                Return dispatcherPage
            End Function

        End Class

        Public Shared Function GetTabsForComputerAsync(computerId As Integer) As Task(Of IEnumerable(Of TabPage))
            Dim ts As New TaskCompletionSource(Of IEnumerable(Of TabPage))()
            ' Only plugins implementing ITabs are passed to the form.
            Dim pluginForm As New PluginHelperForm(computerId, objPlugin.TabPlugin.OfType(Of ITabs), ts)
            pluginForm.Show()

            Return ts.Task
        End Function
    End Class
End Namespace
