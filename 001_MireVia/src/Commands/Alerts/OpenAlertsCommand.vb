' Opens the alerts window for a client or a location. It accepts a TargetedObject carrying an
' integer id and a managed type, or EvvaLin client and location models, either singly or as a
' one-element collection. CanExecute gates the same shapes that Execute handles. Execute reduces
' each shape to an integer id plus an AlertType and passes them to the injected IOpenWindow.
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports IxbeDor.Classes
Imports MireVia.ControlCenter

Namespace Commands.Alerts
    Public Class OpenAlertsCommand
        Inherits CommandBase

        Private ReadOnly _windowOpener As IOpenWindow

        ''' <summary>
        ''' Model types that the shared CommandHelpers check accepts for parameters that are not
        ''' TargetedObjects; only Client and Location are listed, matching the model branches in
        ''' Execute.
        ''' </summary>
        Private ReadOnly _acceptableModels As New Dictionary(Of CommandHelpers.ModelType, Boolean) _
            From {
                {CommandHelpers.ModelType.Client, False},
                {CommandHelpers.ModelType.Location, False}
            }

        Public Sub New(windowOpener As IOpenWindow)
            _windowOpener = windowOpener
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Open Alerts"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.OpenAlertsCommandGuid
            End Get
        End Property

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' A TargetedObject passes only if its TargetId is boxed as an Integer and it targets a
            ' client or a location; any other TargetedObject returns False without reaching the
            ' model-type check below.
            If TypeOf parameter Is TargetedObject Then
                Dim param = DirectCast(parameter, TargetedObject)
                Return (TypeOf param.TargetId Is Integer AndAlso
                        (param.TargetType = ManagedType.Client OrElse param.TargetType = ManagedType.Location))
            End If

            ' Every non-TargetedObject parameter is judged by the shared helper against the Client
            ' and Location entries, with the command name passed along.
            Return CommandHelpers.IsParameterAnAcceptableModel(parameter, CommandName, _acceptableModels)
        End Function

        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is TargetedObject Then
                Dim param = DirectCast(parameter, TargetedObject)
                ' A TargetedObject whose type is neither Client nor Location falls through both
                ' branches and nothing is opened.
                If param.TargetType = ManagedType.Client Then
                    OpenAlerts(DirectCast(param.TargetId, Integer), modEnums.AlertType.Client)
                ElseIf param.TargetType = ManagedType.Location Then
                    OpenAlerts(DirectCast(param.TargetId, Integer), modEnums.AlertType.Location)
                End If
            ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
                OpenAlerts(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Client).Id), modEnums.AlertType.Client)
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Client) Then
                ' Single throws unless the collection holds exactly one client, so a
                ' multi-selection never opens a window here; the Location branch below behaves the
                ' same.
                OpenAlerts(Convert.ToInt32(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Client)).Single().Id), modEnums.AlertType.Client)
            ElseIf TypeOf parameter Is EvvaLin.Models.Location Then
                OpenAlerts(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Location).Id), modEnums.AlertType.Location)
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Location) Then
                OpenAlerts(Convert.ToInt32(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Location)).Single().Id), modEnums.AlertType.Location)
            End If

        End Sub

        Private Sub OpenAlerts(id As Integer, alertType As modEnums.AlertType)
            _windowOpener.Alerts(id, alertType)
        End Sub
    End Class
End Namespace
