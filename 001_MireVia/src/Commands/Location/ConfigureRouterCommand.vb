' Opens a location's router web interface in the default browser. Each accepted parameter shape is
' reduced to a location id; computers are mapped to their location. OpenRouterConfiguration reads
' one row of router data and checks the address and port fields. It then builds an http or https
' URL, hands it to the window opener and audits the action through the data layer. Failed checks
' and exceptions are logged and end the attempt without opening anything.
Imports EvvaLinCommon

Namespace Commands.Location
Public Class ConfigureRouterCommand
    Inherits CommandBase

    Public Sub New(dal As IControlCenterDAL, windowOpener As ControlCenter.IOpenWindow)
        ' _name labels the command in log messages and in the audit text.
        _name = "Configure Router"
        _dal = dal
        _windowOpener = windowOpener
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Configure Router"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.ConfigureRouterCommandGuid
        End Get
    End Property

    ''' <summary>
    ''' A bare Integer is accepted whatever its value; OpenRouterConfiguration throws on negatives
    ''' later.
    ''' </summary>
    Public Overrides Function CanExecute(parameter As Object) As Boolean
        If TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            Dim targeted As IxbeDor.Classes.TargetedObject = DirectCast(parameter, IxbeDor.Classes.TargetedObject)

            If (targeted.TargetType = EvvaLin.Interfaces.ManagedType.Computer OrElse
                    targeted.TargetType = EvvaLin.Interfaces.ManagedType.Location) AndAlso TypeOf targeted.TargetId Is Integer Then
                Return True

            Else
                Return False

            End If

        ElseIf TypeOf parameter Is Integer Then
            Return True

        ElseIf TypeOf parameter Is EvvaLin.Models.Location Then
            Return DirectCast(parameter, EvvaLin.Models.Location).Id > 0

        ElseIf TypeOf parameter Is EvvaLin.Models.Computer Then
            With DirectCast(parameter, EvvaLin.Models.Computer)
                ' A computer qualifies only through its Location, which must be set and have a
                ' positive Id.
                Return (.Location IsNot Nothing AndAlso .Location.Id > 0)

            End With

        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            With DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
                Return .Count() = 1 AndAlso .First.Location IsNot Nothing AndAlso .First.Location.Id > 0

            End With
        Else
            Return False

        End If
    End Function

    Public Overrides Sub Execute(parameter As Object)
        If objCache Is Nothing Then
            g_Logger.LogEvent(String.Format("Unable to perform command '{0}': objConfig is Nothing.", _name), EventLogEntryType.Error, 1, False)
        End If

        If TypeOf parameter Is Integer Then
            OpenRouterConfiguration(CType(parameter, Integer))

        ElseIf TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            Dim tgObj As IxbeDor.Classes.TargetedObject = DirectCast(parameter, IxbeDor.Classes.TargetedObject)
            Select Case tgObj.TargetType
                Case EvvaLin.Interfaces.ManagedType.Computer
                    Dim computerId As Integer = DirectCast(tgObj.TargetId, Integer)

                    ' A computer target is converted to its location id by getLocationID.
                    OpenRouterConfiguration(getLocationID(computerId, Nothing))
                Case EvvaLin.Interfaces.ManagedType.Location
                    OpenRouterConfiguration(DirectCast(tgObj.TargetId, Integer))
            End Select

            Return
        ElseIf TypeOf parameter Is EvvaLin.Models.Location Then
            OpenRouterConfiguration(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Location).Id))

        ElseIf TypeOf parameter Is EvvaLin.Models.Computer Then
            OpenRouterConfiguration(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Computer).Location.Id))

        ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            OpenRouterConfiguration(Convert.ToInt32(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer)).First.Location.Id))

        End If
    End Sub

    Private Sub OpenRouterConfiguration(locationId As Integer)
        ' The throw sits outside the Try below, so it reaches the caller instead of being logged.
        If locationId < 0 Then
            Throw New ArgumentException("OpenRouterConfiguration in ConfigureRouterCommand recieved a Location Id less than 1.")
        End If

        Dim EvvaLinConnectionFactory As New EvvaLinConnection.EvvaLinConnectionFactory
        Using db As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
            Try
                Dim sPort As String
                Dim sRouterAddress As String
                Dim sRouterPort As String
                Dim sConnectionType As String
                Dim sURL As String

                ' Picks one row from computers at this location, joined to the location's router
                ' and to Routers. Rows with bit 16 of FLAGS set come first, then the latest
                ' LastContact. Columns are read by position: RouterAddress, Locations.Router,
                ' RouterPort, then Routers.Port as ConnectionType.
                Using ds As DataSet = db.ExecuteQuery(String.Format("SELECT DISTINCT `Computers`.`RouterAddress`, `Locations`.`Router`, `Locations`.`RouterPort`, `Routers`.`Port` AS `ConnectionType` " &
                                     "FROM `Computers`, `Locations`, `Routers` " &
                                     "WHERE `Computers`.`LocationID` = {0} AND `Locations`.`LocationID` = `Computers`.`LocationID` AND `Locations`.`Router` = `Routers`.`RouterID` " &
                                     "ORDER BY FLAGS&16 DESC,LastContact DESC LIMIT 1", locationId))

                    If IsDataSetEmpty(ds) Then
                        g_Logger.LogEvent(String.Format("Unable to open router configuration for ({0}) {1}: Unable to get any router information for this location.", locationId, getLocationName(locationId, "Not Selected")), EventLogEntryType.Information, 1, False)
                        Return
                    End If

                    ' A database NULL arrives as DBNull, whose ToString is empty, so missing
                    ' fields become empty strings that the checks below reject.
                    sRouterAddress = If(ds.Tables(0).Rows(0)(0) IsNot Nothing, ds.Tables(0).Rows(0)(0).ToString(), String.Empty)
                    sPort = If(ds.Tables(0).Rows(0)(1) IsNot Nothing, ds.Tables(0).Rows(0)(1).ToString(), String.Empty)
                    sRouterPort = If(ds.Tables(0).Rows(0)(2) IsNot Nothing, ds.Tables(0).Rows(0)(2).ToString(), String.Empty)
                    sConnectionType = If(ds.Tables(0).Rows(0)(3) IsNot Nothing, ds.Tables(0).Rows(0)(3).ToString(), String.Empty)
                End Using

                If String.IsNullOrWhiteSpace(sRouterAddress) OrElse IsNumeric(sRouterAddress) Then
                    g_Logger.LogEvent(String.Format("Unable to open router configuration for ({0}) {1}: Router Adress for computers at this location is invalid.", locationId, getLocationName(locationId, "Not Selected")), EventLogEntryType.Error, 1, False)
                    Return
                End If

                ' RouterPort and sPort must both be numeric and 0 or more. A numeric string too
                ' large for Int32 makes Convert.ToInt32 throw, and the Catch below logs it.
                If String.IsNullOrWhiteSpace(sRouterPort) OrElse Not IsNumeric(sRouterPort) OrElse Convert.ToInt32(sRouterPort) < 0 Then
                    g_Logger.LogEvent(String.Format("Unable to open router configuration for ({0}) {1}: Router Port for location is invalid.", locationId, getLocationName(locationId, "Not Selected")), EventLogEntryType.Error, 1, False)
                    Return
                End If

                If String.IsNullOrWhiteSpace(sPort) OrElse Not IsNumeric(sPort) OrElse Convert.ToInt32(sPort) < 0 Then
                    g_Logger.LogEvent(String.Format("Unable to open router configuration for ({0}) {1}: Router for location is invalid.", locationId, getLocationName(locationId, "Not Selected")), EventLogEntryType.Error, 1, False)
                    Return
                End If

                If sConnectionType IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(sConnectionType) AndAlso sConnectionType.ToLowerInvariant().Equals("https") Then
                    sURL = String.Format("https://{0}:{1}", sRouterAddress, sRouterPort)
                Else
                    sURL = String.Format("http://{0}:{1}", sRouterAddress, sRouterPort)
                End If

                _windowOpener.WebsiteInDefaultBrowser(sURL)
                ' The audit runs only if the browser call returns without throwing, and it records
                ' the location id.
                _dal.AuditAction(String.Format("{0} Command Accomplished For Location", _name), MireVia.AuditActionType.ControlCenter, locationId, "")
            Catch ex As Exception
                ' Failures in the query, conversions or browser launch are logged at Information
                ' level and not rethrown; Using still disposes the connection.
                g_Logger.LogEvent(String.Format("Unable to open router configuration for ({0}) {1}: {2}", locationId, getLocationName(locationId, "Not Selected"), ex.Message), EventLogEntryType.Information, 1, False)
            End Try
        End Using
    End Sub

    Private ReadOnly _name As String
    Private ReadOnly _dal As IControlCenterDAL
    Private ReadOnly _windowOpener As ControlCenter.IOpenWindow

End Class
End Namespace
