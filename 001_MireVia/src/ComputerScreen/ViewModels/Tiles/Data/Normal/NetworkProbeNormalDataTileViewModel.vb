' Supplies a computer-screen data tile for a network probe with three counts (detected devices,
' received syslogs and SNMP traps from the last 24 hours) and two probe settings. The counts are
' cached in per-object dictionaries keyed by ObjectId. They can arrive either as results of the
' appended SQL queries, through SetPropertyValueByName, or from repository calls in SetProperties.
' The settings come from the Depot probe config, but values fetched over HTTP by GetNewProbeValues
' take precedence when present. SetProperties fills the counts, refreshes the Depot config,
' fetches the HTTP values and then raises change notifications.
Imports System.Threading.Tasks
Imports HttpClients
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports Newtonsoft.Json.Linq

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Public Class NetworkProbeNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

        Private _newCollectionEnabled As Boolean?
        Private _newAgentPush As Boolean?

        Public Sub New(generalComputerInfo As GeneralComputerInfo,
                       unitOfWorkFactory As IUnitOfWorkFactory,
                       dialogService As IDialogService,
                       commonObjectArray() As Object)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                ' Each COUNT query returns one row with one column. Its alias starts with the
                ' property name that SetPropertyValueByName matches, followed by a dot and the
                ' tile GUID. ObjectId is interpolated directly into the SQL text.
                Return New String() {
                                   $"SELECT COUNT(`ProbeID`) AS `ReceivedTraps24HoursCount.{IxbeDor.Classes.Constants.NetworkProbeTileGUID}` FROM `probe_receivedsnmptraps` WHERE `ProbeId` = {ObjectId} AND `RecTime` >= DATE_SUB(NOW(), INTERVAL 24 HOUR);",
                                   $"SELECT COUNT(`DeviceID`) AS `DetectedDevicesCount.{IxbeDor.Classes.Constants.NetworkProbeTileGUID}` FROM `networkdevices` WHERE `ComputerID` = {ObjectId};",
                                   $"SELECT COUNT(`ComputerID`) AS `ReceivedSyslogsCount.{IxbeDor.Classes.Constants.NetworkProbeTileGUID}` FROM `eventlogs` WHERE `ComputerID` = {ObjectId} AND `LogName` = 'Syslog';"}
            End Get
        End Property

        <DataboundViewPropertyAttribute>
        Public ReadOnly Property DetectedDevicesCount As Integer
            Get
                ' During the initial load the tile shows 0 even if a cached count exists.
                ' Otherwise it reads the cached count for this object, falling back to 0 when none
                ' has been stored yet.
                If Not InitialLoad AndAlso _detectedDevicesCounts.ContainsKey(ObjectId) Then
                    Return _detectedDevicesCounts(ObjectId)
                End If

                Return 0
            End Get
        End Property

        <DataboundViewPropertyAttribute>
        Public ReadOnly Property ReceivedSyslogsCount As Integer
            Get
                If Not InitialLoad AndAlso _receivedSyslogsCounts.ContainsKey(ObjectId) Then
                    Return _receivedSyslogsCounts(ObjectId)
                End If

                Return 0
            End Get
        End Property

        <DataboundViewPropertyAttribute>
        Public ReadOnly Property ReceivedTraps24HoursCount As Integer
            Get
                If Not InitialLoad AndAlso _receivedTraps24HoursCounts.ContainsKey(ObjectId) Then
                    Return _receivedTraps24HoursCounts(ObjectId)
                End If

                Return 0
            End Get
        End Property

        <DataboundViewPropertyAttribute(GetType(ProbeConfig))>
        Public ReadOnly Property CollectionEnabled As Boolean
            Get
                ' A value fetched by GetNewProbeValues overrides the Depot config. If neither
                ' source has a value, the getter ends without a Return and so yields the Visual
                ' Basic default, False.
                If _newCollectionEnabled.HasValue Then
                    Return _newCollectionEnabled.Value
                End If

                If Depot.ProbeConfigs.ContainsKey(ObjectId) Then
                    Return Depot.ProbeConfigs(ObjectId).CollectionEnabled
                End If
            End Get
        End Property

        <DataboundViewPropertyAttribute(GetType(ProbeConfig))>
        Public ReadOnly Property AutoNetworkInstallation As Boolean
            Get
                ' If any agent push credentials were returned, that result overrides the
                ' EvvalinPush flag in the Depot config. Without either source the getter yields
                ' False.
                If _newAgentPush.HasValue Then
                    Return _newAgentPush.Value
                End If

                If Depot.ProbeConfigs.ContainsKey(ObjectId) Then
                    Return Depot.ProbeConfigs(ObjectId).EvvalinPush = 1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Reads the first cell of the query result as the count. A missing row, a null value or a
        ''' non-numeric value falls into the Catch, which stores 0 and logs the property and
        ''' computer.
        ''' </summary>
        Public Overrides Sub SetPropertyValueByName(propertyName As String, dataTable As DataTable)
            Dim value = 0

            Try
                value = Convert.ToInt32(dataTable.Rows(0)(0))
            Catch ex As Exception
                value = 0

                LogEvent($"Computer Screen: Network Probe (Normal): Could not get value for {propertyName} on computer {ObjectId}")
            End Try

            ' Matching is case-insensitive, so "ReceivedTraps24HoursCount" becomes
            ' "receivedtraps24hourscount". Unrecognised names are silently ignored.
            Select Case propertyName.ToLowerInvariant()
                Case "receivedtraps24hourscount"
                    ' A value is stored only when none is cached yet, so a later query result
                    ' never overwrites an existing count. SetProperties with getNewData is the
                    ' only path shown here that replaces a cached count.
                    If Not _receivedTraps24HoursCounts.ContainsKey(ObjectId) Then
                        _receivedTraps24HoursCounts.Add(ObjectId, value)
                    End If
                Case "detecteddevicescount"
                    If Not _detectedDevicesCounts.ContainsKey(ObjectId) Then
                        _detectedDevicesCounts.Add(ObjectId, value)
                    End If
                Case "receivedsyslogscount"
                    If Not _receivedSyslogsCounts.ContainsKey(ObjectId) Then
                        _receivedSyslogsCounts.Add(ObjectId, value)
                    End If
            End Select
        End Sub

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            ' Records the access time before any fetch, so it is set even if a later step throws.
            DataAccessDate = DateTime.Now

            Try
                Dim uow = GetUnitOfWork()

                ' Each count follows the same rule. It is fetched and added when absent, refetched
                ' only when getNewData is True, and otherwise the cached value is kept without a
                ' database call.
                If Not _detectedDevicesCounts.ContainsKey(ObjectId) Then
                    _detectedDevicesCounts.Add(ObjectId, Await GetDetectedDevicesCount(uow))
                ElseIf getNewData Then
                    _detectedDevicesCounts(ObjectId) = Await GetDetectedDevicesCount(uow)
                End If

                If Not _receivedSyslogsCounts.ContainsKey(ObjectId) Then
                    _receivedSyslogsCounts.Add(ObjectId, Await GetReceivedSyslogsCount(uow))
                ElseIf getNewData Then
                    _receivedSyslogsCounts(ObjectId) = Await GetReceivedSyslogsCount(uow)
                End If

                If Not _receivedTraps24HoursCounts.ContainsKey(ObjectId) Then
                    _receivedTraps24HoursCounts.Add(ObjectId, Await GetReceivedTraps24HoursCount(uow))
                ElseIf getNewData Then
                    _receivedTraps24HoursCounts(ObjectId) = Await GetReceivedTraps24HoursCount(uow)
                End If

                ' Bypassing the throttle requires both flags. For example, getNewData = True with
                ' ignoreThrottle = False still passes False.
                Await Depot.RefreshProbeConfigAsync(ObjectId, getNewData AndAlso ignoreThrottle)

                ' This runs after the Depot refresh so the HTTP values are in place before
                ' notification and the getters prefer them. Its Boolean result is not checked.
                Await GetNewProbeValues()

                ' Both notifications are raised: the plain one for the count properties and the
                ' ProbeConfig-typed one for the two settings. Any exception earlier in the Try
                ' skips both and is only logged.
                NotifyViewPropertiesChanged()
                NotifyViewPropertiesChanged(Of ProbeConfig)()
            Catch ex As Exception
                UtilityMethods.LogException("NetworkProbeNormalTile.SetProperties", ex, False)
            End Try
        End Function

        <DataTileBackingField>
        Private _detectedDevicesCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

        Private Overloads Async Function GetDetectedDevicesCount(uow As IUnitOfWork) As Task(Of Integer)
            Return Await uow.ReportingReadOnlyRepository.GetProbeDetectedDevicesCountAsync(ObjectId)
        End Function

        <DataTileBackingField>
        Private _receivedSyslogsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

        Private Overloads Async Function GetReceivedSyslogsCount(uow As IUnitOfWork) As Task(Of Integer)
            Return Await uow.ReportingReadOnlyRepository.GetProbeReceivedSyslogsCountAsync(ObjectId)
        End Function

        <DataTileBackingField>
        Private _receivedTraps24HoursCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

        Private Overloads Async Function GetReceivedTraps24HoursCount(uow As IUnitOfWork) As Task(Of Integer)
            Return Await uow.ReportingReadOnlyRepository.GetProbeReceivedTraps24HoursCountAsync(ObjectId)
        End Function

        ''' <summary>
        ''' Returns False when either HTTP call fails. A first-call failure leaves both override
        ''' fields unchanged. A second-call failure leaves _newCollectionEnabled already updated
        ''' while _newAgentPush keeps its previous value.
        ''' </summary>
        Private Async Function GetNewProbeValues() As Task(Of Boolean)
            Dim httpClient = IoC.Instance.GetInstance(Of IHttpClient)
            ' The configuration is looked up by the computer's location, not by ObjectId.
            Dim endpoint = $"{httpClient.BaseAddress}/Locations/{GeneralComputerInfo.ComputerLocationId}/ProbeConfiguration"
            Dim mesg = Await httpClient.GetAsync(endpoint, Nothing, Nothing)
            Dim content = mesg.Content
            Dim result As String

            If Not mesg.IsSuccessStatusCode Then
                LogEvent("GetNewProbeValues: Could not retrieve code probe configuration.")
                Return False
            End If

            result = Await content.ReadAsStringAsync()

            Select Case result
                ' A JSON null body means the location has no probe configuration. Clearing both
                ' overrides makes the getters fall back to the Depot config.
                Case "null"
                    _newCollectionEnabled = Nothing
                    _newAgentPush = Nothing
                Case Else
                    Dim probeConfiguration = JObject.Parse(result)

                    ' IsDataCollectionEnabled is cast to a nullable Boolean, so a JSON null here
                    ' also clears the override.
                    _newCollectionEnabled = CType(probeConfiguration.Property("IsDataCollectionEnabled").Value, Boolean?)

                    ' The ProbeConfigurationId from the first response selects the credentials
                    ' resource for the second request.
                    Dim probeConfigId = CInt(probeConfiguration.Property("ProbeConfigurationId").Value)

                    endpoint = $"{httpClient.BaseAddress}/ProbeConfiguration/{probeConfigId}/AgentPushCredentials"
                    mesg = Await httpClient.GetAsync(endpoint, Nothing, Nothing)
                    content = mesg.Content

                    If Not mesg.IsSuccessStatusCode Then
                        LogEvent("GetNewProbeValues: Could not retrieve code AgentPushCredentials.")
                        Return False
                    End If

                    result = Await content.ReadAsStringAsync()

                    Dim credentials = JArray.Parse(result)

                    ' Only the presence of credentials matters. An array with two entries gives
                    ' True, while an empty array [] gives False.
                    _newAgentPush = credentials.Count > 0
            End Select

            Return True
        End Function
    End Class
End Namespace
