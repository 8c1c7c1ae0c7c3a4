Imports System.Windows.Input

Namespace Controls.MonitorTile.Classes
    ''' <summary>
    ''' The state whose data point was clicked ("Fail", "Warning", "Success", "Installing").
    ''' </summary>
    Public Class StateDataPointClickedEventArgs
        Inherits EventArgs

        Public Sub New(stateName As String)
            Me.StateName = stateName
        End Sub

        Public ReadOnly Property StateName As String
    End Class
End Namespace

Namespace Controls.MonitorTile.Interfaces
    ''' <summary>
    ''' The monitor counts of a computer by state, as the monitors tile charts them; clicking a
    ''' data point raises DataPointClicked with its state.
    ''' </summary>
    Public Interface IStateDataPointsViewModel
        Event DataPointClicked As EventHandler(Of Classes.StateDataPointClickedEventArgs)
    End Interface
End Namespace

Namespace Controls.MonitorTile.ViewModels
    ''' <summary>
    ''' One data point per state with its count; DataPointClickCommand takes the state name.
    ''' </summary>
    Public Class StateDataPointsViewModel
        Inherits ViewModelBase
        Implements Interfaces.IStateDataPointsViewModel

        Public Event DataPointClicked As EventHandler(Of Classes.StateDataPointClickedEventArgs) Implements Interfaces.IStateDataPointsViewModel.DataPointClicked

        Public Sub New(failCount As Integer, warningCount As Integer, successCount As Integer, installingCount As Integer)
            DataPoints = New List(Of KeyValuePair(Of String, Integer)) From {
                New KeyValuePair(Of String, Integer)("Fail", failCount),
                New KeyValuePair(Of String, Integer)("Warning", warningCount),
                New KeyValuePair(Of String, Integer)("Success", successCount),
                New KeyValuePair(Of String, Integer)("Installing", installingCount)}
            DataPointClickCommand = New RelayCommand(Sub(param) RaiseEvent DataPointClicked(Me, New Classes.StateDataPointClickedEventArgs(CStr(param))))
        End Sub

        Public ReadOnly Property DataPoints As IList(Of KeyValuePair(Of String, Integer))

        Public ReadOnly Property DataPointClickCommand As ICommand
    End Class
End Namespace
