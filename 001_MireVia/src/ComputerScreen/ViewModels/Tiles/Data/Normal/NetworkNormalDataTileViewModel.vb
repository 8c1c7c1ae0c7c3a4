' Backs a network tile for one computer: it shows the local IP, router address, MAC and subnet
' mask, and can open the router's web page. The address fields read the Depot's cached Computer
' record for ObjectId. The mask comes from the SQL in QueryAppensions and is cached per computer
' in _netMasks. SetProperties fills that cache, asks the Depot to refresh the computer, and then
' raises change notifications even after an error. SetPropertyValueByName is a second way in, and
' it stores a mask from a DataTable only when none is cached yet.
Imports System.Data
Imports System.Diagnostics
Imports System.Net
Imports System.Windows.Input
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
Public Class NetworkNormalDataTileViewModel
    Inherits ComputerScreenNormalDataTileViewModelBase

#Region "Locals"
#Region "Private Const"
    ''' <summary>
    ''' Maps ObjectId to mask text. Both filling paths store either a string that parses as an
    ''' IPAddress or "--".
    ''' </summary>
    Private ReadOnly _netMasks As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)

    ''' <summary>
    ''' Action code passed to g_Audit.AuditAction each time the router page is requested.
    ''' </summary>
    Private Const RouterWebGUIAudit As Integer = 189
#End Region

#Region "Private"
    Private ReadOnly _openRouterWindowCommand As ICommand = New RelayCommand(AddressOf OpenRouterWindowAction)
#End Region

#End Region

#Region "Constructor"
    Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory, dialogService As IDialogService)
        MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
    End Sub
#End Region

#Region "Properties"

    Private ReadOnly Property Guid As Guid
        Get
            Return IxbeDor.Classes.Constants.NetworkTileGUID
        End Get
    End Property

    ''' <summary>
    ''' The single query aliases the mask column as "NetMask.&lt;tile guid&gt;", because {2} is the
    ''' property name and {0} is Guid. Computers whose MAC is empty produce no row. GetNetMaskAsync
    ''' runs the first entry of this list.
    ''' </summary>
    Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
        Get
            Return {
                String.Format("SELECT `NetMask` AS `{2}.{0}` FROM `computers` LEFT JOIN `inv_networkcard` ON `computers`.`MAC` = `inv_networkcard`.`MAC` WHERE `computers`.`ComputerID` = {1} AND `computers`.`MAC` <> '';", Guid, ObjectId, UtilityMethods.GetPropertyName(Function() NetMask))
            }
        End Get
    End Property

    <EvvaLinCommon.DataboundViewProperty(GetType(EvvaLin.Data.Access.Models.Computer))>
    Public ReadOnly Property LocalIp() As String
        Get
            Dim Computer As EvvaLin.Data.Access.Models.Computer = Nothing
            If Depot.Computers.TryGetValue(ObjectId, Computer) Then
                Return Computer.LocalAddress
            End If

            Return Nothing
        End Get
    End Property

    <EvvaLinCommon.DataboundViewProperty(GetType(EvvaLin.Data.Access.Models.Computer))>
    Public ReadOnly Property RouterAddress() As String
        Get
            Dim Computer As EvvaLin.Data.Access.Models.Computer = Nothing
            If Depot.Computers.TryGetValue(ObjectId, Computer) Then
                Return Computer.RouterAddress
            End If

            Return Nothing
        End Get
    End Property

    <EvvaLinCommon.DataboundViewProperty(GetType(EvvaLin.Data.Access.Models.Computer))>
    Public ReadOnly Property MacAddress() As String
        Get
            Dim Computer As EvvaLin.Data.Access.Models.Computer = Nothing
            If Depot.Computers.TryGetValue(ObjectId, Computer) Then
                Return Computer.MAC
            End If

            Return Nothing
        End Get
    End Property

    <EvvaLinCommon.DataboundViewProperty()>
    Public ReadOnly Property NetMask As String
        Get
            ' While InitialLoad is set, the binding sees Nothing even if a mask is already cached.
            If InitialLoad = False AndAlso _netMasks.ContainsKey(ObjectId) Then
                Return _netMasks(ObjectId)
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property OpenRouterWindowCommand As ICommand
        Get
            Return _openRouterWindowCommand
        End Get
    End Property
#End Region

#Region "Methods"
    Private Sub OpenRouterWindowAction(sender As Object)
        Try
            ' The audit entry is written before the URL is checked, so a click is logged even when
            ' no page opens.
            g_Audit.AuditAction("Router webgui Opened from CMS Network Tile", RouterWebGUIAudit, GeneralComputerInfo.ComputerId, Nothing, "", "", "Network")

            Dim RouterUrl As String = GetRouterUrl()
            If String.IsNullOrWhiteSpace(RouterUrl) Then
                Return
            End If

            ' The URL is handed to the shell. If that launch throws, it is retried once with
            ' iexplore.exe and the same URL.
            Dim Pi As New ProcessStartInfo(RouterUrl)
            Try
                Process.Start(Pi)
            Catch ex As Exception
                Process.Start("iexplore.exe", Pi.FileName)
            End Try

        Catch ex As Exception
            ' Any failure, including one from the iexplore fallback, is only logged here and never
            ' shown to the user.
            g_Logger.LogEvent(String.Format("Error opening router from computer: " & GeneralComputerInfo.ComputerId & "  Message: {0}", ex.Message), EventLogEntryType.Error)
        End Try
    End Sub

    Public Overrides Sub SetPropertyValueByName(propertyName As String, DataTable As DataTable)
        Try
            Select Case propertyName
                Case UtilityMethods.GetPropertyName(Function() NetMask)
                    ' Only a result of exactly one row is used. Zero or several rows leave the
                    ' cache unchanged.
                    If DataTable.Rows.Count <> 1 Then Return

                    ' The first stored value wins here, so later tables for the same computer are
                    ' ignored. SetProperties, by contrast, overwrites the value when getNewData is
                    ' set.
                    If _netMasks.ContainsKey(ObjectId) = False Then
                        ' Only the first column is read. A non-string value such as DBNull becomes
                        ' Nothing through TryCast, fails TryParse, and is stored as "--".
                        Dim NetMaskText = TryCast(DataTable.Rows(0)(0), String)
                        Dim NetMaskIP As IPAddress = Nothing
                        If IPAddress.TryParse(NetMaskText, NetMaskIP) = False Then
                            NetMaskText = "--"
                        End If

                        _netMasks.Add(ObjectId, NetMaskText)
                    End If
            End Select

        Catch ex As Exception
            UtilityMethods.LogException("NetworkNormalTile.SetPropertyValueByName", ex)
        End Try
    End Sub

    Private Function GetRouterUrl() As String
        Dim Computer As EvvaLin.Data.Access.Models.Computer = Nothing
        ' An empty string tells the caller to open nothing. The same happens when the location is
        ' missing or its RouterPort is below 1.
        If Depot.Computers.TryGetValue(ObjectId, Computer) = False OrElse String.IsNullOrWhiteSpace(RouterAddress) Then Return String.Empty

        Dim Location As EvvaLin.Data.Access.Models.Location = UnitOfWorkFactory.CreateUnitOfWork.Locations _
                                                            .GetAll _
                                                            .Where(Function(x) x.LocationID = Computer.LocationID) _
                                               .FirstOrDefault
        If Location Is Nothing OrElse Location.RouterPort < 1 Then
            Return String.Empty
        End If

        Using EvvaLinConnection As IEvvaLinConnection = (New MireVia.EvvaLinConnection.EvvaLinConnectionFactory).CreateConnection(objConfig)
            Dim RouterPort As String = EvvaLinConnection.ExecuteScalarQuery($"SELECT `Port` FROM `Routers` WHERE `RouterId` = {Location.Router}")
            If RouterPort IsNot Nothing AndAlso String.IsNullOrWhiteSpace(RouterPort) = False AndAlso RouterPort.ToLowerInvariant.Equals("https") Then
                Return $"https://{RouterAddress}:{Location.RouterPort}"
            End If
        End Using

        Return $"http://{RouterAddress}:{Location.RouterPort}"
    End Function

    Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
        Try
            UnitOfWork = GetUnitOfWork()

            ' The mask is queried on the first load. After that it is queried again only when the
            ' caller asks for new data.
            If _netMasks.ContainsKey(ObjectId) = False Then
                _netMasks(ObjectId) = Await GetNetMaskAsync()
            ElseIf getNewData Then
                _netMasks(ObjectId) = Await GetNetMaskAsync()
            End If

            ' The Depot's throttle is bypassed only when both getNewData and ignoreThrottle are
            ' true.
            Await Depot.RefreshComputerAsync(ObjectId, getNewData AndAlso ignoreThrottle)

        Catch ex As Exception

            UtilityMethods.LogException("NetworkNormalTile.SetProperties", ex)
        Finally

            ' This runs in Finally, so bound views re-read their properties even when loading
            ' failed.
            NotifyViewPropertiesChanged()
        End Try
    End Function

    Private Async Function GetNetMaskAsync() As Task(Of String)
        Dim NetMask As String = Await QueryAppensions.First.GetValueAsync(Of String)()
        ' A null result is replaced by "unknown", which fails TryParse. Both a missing value and
        ' non-address text therefore return "--".
        If (NetMask Is Nothing) Then
            NetMask = "unknown"
        End If

        Dim NetMaskIP As IPAddress = Nothing
        If IPAddress.TryParse(NetMask, NetMaskIP) = False Then
            Return "--"
        End If
        Return NetMask
    End Function

#End Region
End Class
End Namespace
