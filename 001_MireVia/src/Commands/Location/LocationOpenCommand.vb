' Opens the location window for a location given either as a raw ID or as a TargetedObject of type
' Location. Execute resolves the owning client through objCache.LocationClientID and passes both
' the client ID and the location ID to the injected IOpenWindow, which shows the form.
Imports IxbeDor.Classes
Imports MireVia.ControlCenter

Namespace Commands.Location
    Public Class LocationOpenCommand
        Inherits CommandBase

#Region "Constructors"

        ''' <summary>
        ''' Creates a new instance of the LocationOpenCommand class.
        ''' </summary>
        ''' <param name="dal">The main ControlCenterDAL object.</param>
        ''' <param name="openWindow">The object that will handle opening windows for this command.</param>
        Public Sub New(dal As IControlCenterDAL, openWindow As IOpenWindow)
            _name = "Location Open"

            _openWindow = openWindow
            _dal = dal
        End Sub

#End Region

#Region "Properties"

        ''' <summary>The command name.</summary>
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Open Location"
            End Get
        End Property

        ''' <summary>The unique key for this command.</summary>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.LocationOpenCommandGuid
            End Get
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Any integer is accepted without checking the cache or permissions. A TargetedObject
        ''' qualifies only when its type is Location.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If TypeOf parameter Is Integer Then
                Return True
            ElseIf TypeOf parameter Is TargetedObject AndAlso DirectCast(parameter, TargetedObject).TargetType = EvvaLin.Interfaces.ManagedType.Location Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is Integer Then
                Dim locationId As Integer = CType(parameter, Integer)
                ' A location missing from the cache opens with client ID 0. For example, an ID of
                ' 12 that is unknown to the cache leads to LocationForm(0, 12).
                Dim clientId As Integer = If(objCache.LocationClientID.ContainsKey(locationId), objCache.LocationClientID(locationId), 0)
                _openWindow.LocationForm(clientId, locationId)
                Exit Sub
            End If
            ' TargetedObjects of any other type are ignored, which matches CanExecute.
            If TypeOf parameter Is TargetedObject Then
                Dim target = DirectCast(parameter, TargetedObject)
                Select Case target.TargetType
                    Case EvvaLin.Interfaces.ManagedType.Location
                        ' TargetId is converted implicitly to Integer, and the same cache fallback
                        ' to client ID 0 applies.
                        Dim locationId As Integer = target.TargetId
                        Dim clientId As Integer = If(objCache.LocationClientID.ContainsKey(locationId), objCache.LocationClientID(locationId), 0)
                        _openWindow.LocationForm(clientId, locationId)
                End Select
            End If
        End Sub

#End Region

    End Class
End Namespace
