' Gathers hardware facts for one computer (CPU name, chassis manufacturer, memory amount, used and
' total memory banks, video card) and exposes them as bound read-only view properties. Values can
' arrive in two ways: SetPropertyValueByName receives a result table for a named property and
' stores its first cell, while SetProperties fetches each value itself through AsyncHelpers. Both
' paths write into per-field dictionaries keyed by ObjectId, and the view properties read from
' them. SetProperties ends by raising property-change notifications so the view rereads the
' dictionaries.
Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.Communications
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Public Class HardwareNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory,
            dialogService As IxbeDor.Services.IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

#Region "Backing Fields"

        ''' <summary>
        ''' Each query template takes the tile GUID as {0}, which only goes into the column alias,
        ''' and the computer id as {1}. The alias prefixes (CpuName, ManufacturerName, MemoryAmount,
        ''' UsedBanks, TotalBanks, VideoCard) match, ignoring case, the names that
        ''' SetPropertyValueByName handles.
        ''' </summary>
        Private Const _cpuNameFormat As String =
                          "SELECT `Name` AS `CpuName.{0}` FROM `inv_processor` WHERE `ComputerID` = {1};"

        Private Const _manufacturerNameFormat As String =
                          "SELECT `Manufacturer` AS `ManufacturerName.{0}` FROM `inv_chassis` WHERE `ComputerID` = {1};"

        ''' <summary>
        ''' The RIGHT JOIN keeps the computers row even when the computer has no memory slots. In
        ''' that case SUM(`Size`) is NULL and the TotalMemory column is the fallback. The 'VM' bank
        ''' filter sits in the ON clause rather than WHERE, so it drops VM slots without dropping
        ''' the computer row.
        ''' </summary>
        Private Const _memoryAmountFormat As String =
                          "SELECT SUM(`Size`) AS `MemoryAmount.Inv.{0}`, `TotalMemory` AS `MemoryAmount.TotalMemory.{0}` FROM `inv_memoryslots` " &
                          "RIGHT JOIN `computers` ON (`inv_memoryslots`.`ComputerID` = `computers`.`ComputerID` AND `inv_memoryslots`.`Bank` != 'VM') " &
                          "WHERE `computers`.`ComputerID` = {1};"

        ''' <summary>
        ''' Counts only non-VM banks with a nonzero size. By contrast, the total-banks query below
        ''' also counts empty banks. For example, two filled slots out of four give 2 here and 4
        ''' there.
        ''' </summary>
        Private Const _usedBanksFormat As String =
                          "SELECT COUNT(`Bank`) AS `UsedBanks.{0}`  FROM `inv_memoryslots` WHERE `ComputerID` = {1} AND `Bank` != 'VM' and `Size` != 0;"

        Private Const _totalBanksFormat As String =
                          "SELECT COUNT(`Bank`) AS `TotalBanks.{0}` FROM `inv_memoryslots` WHERE `ComputerID` = {1} AND `Bank` != 'VM';"

        ''' <summary>
        ''' The LEFT JOIN matches the video card to its device entry on both computer id and PnP
        ''' device id. If no device entry matches, the returned name is NULL.
        ''' </summary>
        Private Const _videoCardFormat As String =
                          "SELECT `inv_devices`.`Name` AS `VideoCard.{0}` FROM `inv_videocard` LEFT JOIN `inv_devices` ON `inv_videocard`.`ComputerID` = `inv_devices`.`ComputerID` AND `inv_videocard`." &
                          "`PnPDeviceID` = `inv_devices`.`PNPDeviceID` WHERE `inv_videocard`.`ComputerID` = {1};"

        ''' <summary>
        ''' Every cache is keyed by ObjectId, so one instance can hold values for several computers.
        ''' The view properties only see the entry for the current ObjectId.
        ''' </summary>
        <DataTileBackingField> Private _cpuNames As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)
        <DataTileBackingField> Private _manufacturerNames As IDictionary(Of Integer, String) = _
                          New Dictionary(Of Integer, String)

        <DataTileBackingField> Private _memoryAmounts As IDictionary(Of Integer, Integer) = New Dictionary( _
                                 Of Integer, Integer)

        <DataTileBackingField> Private _usedBanks As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer,
                                Integer)

        <DataTileBackingField> Private _totalBanks As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer,
                                 Integer)

        <DataTileBackingField> Private _videoCards As IDictionary(Of Integer, String) = New Dictionary(Of Integer,
                                  String)

#End Region

#Region "Non-Visual Properties"

        Private ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.HardwareTileGUID
            End Get
        End Property

        ''' <summary>
        ''' Builds one statement per view property for the current ObjectId, using the same
        ''' templates and arguments that the Get* methods use. The two loading paths therefore read
        ''' the same columns.
        ''' </summary>
        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                Return New String() _
                                             {
                                                 String.Format(_cpuNameFormat, Guid, ObjectId),
                                                 String.Format(_manufacturerNameFormat, Guid, ObjectId),
                                                 String.Format(_memoryAmountFormat, Guid, ObjectId),
                                                 String.Format(_usedBanksFormat, Guid, ObjectId),
                                                 String.Format(_totalBanksFormat, Guid, ObjectId),
                                                 String.Format(_videoCardFormat, Guid, ObjectId)
                                             }
            End Get
        End Property

#End Region

#Region "View Properties"

        <EvvaLinCommon.DataboundViewProperty>
        Public ReadOnly Property CpuName As String
            Get
                If _cpuNames.ContainsKey(ObjectId) Then
                    Return _cpuNames(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        <EvvaLinCommon.DataboundViewProperty>
        Public ReadOnly Property ManufacturerName As String
            Get
                If _manufacturerNames.ContainsKey(ObjectId) Then
                    Return _manufacturerNames(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Unlike the other properties, this reads from the Depot computer cache rather than a
        ''' local dictionary. It formats the computer's BiosVer into a localized display string, and
        ''' it only has a value once Depot holds this ObjectId.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty>
        Public ReadOnly Property SerialNumber As String
            Get
                If Depot.Computers.ContainsKey(ObjectId) Then
                    Return String.Format(Localization.LocalizationService.Instance.GetString("HardwareTile",
                        "SerialDisplay_Formatted", True), Depot.Computers(ObjectId).BiosVer)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Missing entries give 0 for the integer properties and Nothing for the string properties.
        ''' A value that has not loaded yet therefore looks the same as an empty result.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty>
        Public ReadOnly Property MemoryAmount As Integer
            Get
                If _memoryAmounts.ContainsKey(ObjectId) Then
                    Return _memoryAmounts(ObjectId)
                Else
                    Return 0
                End If
            End Get
        End Property

        <EvvaLinCommon.DataboundViewProperty>
        Public ReadOnly Property UsedBanks As Integer
            Get
                If _usedBanks.ContainsKey(ObjectId) Then
                    Return _usedBanks(ObjectId)
                Else
                    Return 0
                End If
            End Get
        End Property

        <EvvaLinCommon.DataboundViewProperty>
        Public ReadOnly Property TotalBanks As Integer
            Get
                If _totalBanks.ContainsKey(ObjectId) Then
                    Return _totalBanks(ObjectId)
                Else
                    Return 0
                End If
            End Get
        End Property

        <EvvaLinCommon.DataboundViewProperty>
        Public ReadOnly Property VideoCard As String
            Get
                If _videoCards.ContainsKey(ObjectId) Then
                    Return _videoCards(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Collapses both a missing result and a sentinel result into the default. For example,
        ''' GetUsedBanks turns -9999 into 0 and GetCpuName turns Nothing into "N/A". Any other
        ''' value, including an empty string, is passed through unchanged.
        ''' </summary>
        Private Function ValueOrDefault(Of T)(result As T, nines As T, defaultValue As T) As T
            Return If(
                                     result Is Nothing, defaultValue,
                                     If(
                                     result.Equals(nines), defaultValue,
                                                       result))
        End Function

        ''' <summary>
        ''' Only the first cell of the first row is used, except for memory. An empty table makes
        ''' Rows(0) throw, and that exception is logged rather than propagated. Each branch returns
        ''' early if a value is already cached, so on this path the first value stored for a
        ''' computer wins and is never replaced.
        ''' </summary>
        Public Overrides Sub SetPropertyValueByName(propertyName As String, dataTable As DataTable)
            Try
                Dim result As Object = dataTable.Rows(0)(0)

                Select Case propertyName.ToLowerInvariant()
                    Case "cpuname"
                        If _cpuNames.ContainsKey(ObjectId) Then Return
                        ' A DBNull cell becomes an empty string through ToString. This path does
                        ' not apply the "N/A" default that GetCpuName uses.
                        _cpuNames.Add(ObjectId, result.ToString())
                    Case "manufacturername"
                        If _manufacturerNames.ContainsKey(ObjectId) Then Return
                        _manufacturerNames.Add(ObjectId, result.ToString())


                    Case "memoryamount"
                        If _memoryAmounts.ContainsKey(ObjectId) Then Return
                        ' Mirrors the query's fallback: the slot sum in column 0 is used first,
                        ' then TotalMemory in column 1, then 0 if both are NULL.
                        If Not IsDBNull(result) Then
                            _memoryAmounts.Add(ObjectId, Convert.ToInt32(result))
                        ElseIf Not IsDBNull(dataTable.Rows(0)(1)) Then
                            _memoryAmounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(1)))
                        Else
                            _memoryAmounts.Add(ObjectId, 0)
                        End If

                    Case "usedbanks"
                        If _usedBanks.ContainsKey(ObjectId) Then Return
                        ' Convert.ToInt32 throws on DBNull, and the catch block logs it, so no
                        ' entry is added in that case.
                        _usedBanks.Add(ObjectId, Convert.ToInt32(result))

                    Case "totalbanks"
                        If _totalBanks.ContainsKey(ObjectId) Then Return
                        _totalBanks.Add(ObjectId, Convert.ToInt32(result))

                    Case "videocard"
                        If _videoCards.ContainsKey(ObjectId) Then Return
                        _videoCards.Add(ObjectId, result.ToString())
                End Select

            Catch ex As Exception
                LogEvent(
                             String.Format("Computer Screen: Hardware: Normal: Couldn't get value for {0}: {1}",
                                           propertyName,
                                           ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Each field is added when absent and replaced only when getNewData is True. The awaits
        ''' run one after another in a fixed order, so an exception in one fetch skips every field
        ''' after it. The Finally block still notifies the view, so whatever did load is shown.
        ''' </summary>
        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False,
            Optional ignoreThrottle As Boolean = False) As Task
            ' The access time is stamped before any query runs, so it is set even when every fetch
            ' fails.
            DataAccessDate = DateTime.Now
            Try
                If Not _cpuNames.ContainsKey(ObjectId) Then
                    _cpuNames.Add(ObjectId, Await GetCpuName())
                ElseIf getNewData Then
                    _cpuNames(ObjectId) = Await GetCpuName()
                End If

                If Not _manufacturerNames.ContainsKey(ObjectId) Then
                    _manufacturerNames.Add(ObjectId, Await GetManufacturerName())
                ElseIf getNewData Then
                    _manufacturerNames(ObjectId) = Await GetManufacturerName()
                End If

                If Not _memoryAmounts.ContainsKey(ObjectId) Then
                    _memoryAmounts.Add(ObjectId, Await GetMemoryAmount())
                ElseIf getNewData Then
                    _memoryAmounts(ObjectId) = Await GetMemoryAmount()
                End If

                If Not _usedBanks.ContainsKey(ObjectId) Then
                    _usedBanks.Add(ObjectId, Await GetUsedBanks())
                ElseIf getNewData Then
                    _usedBanks(ObjectId) = Await GetUsedBanks()
                End If

                If Not _totalBanks.ContainsKey(ObjectId) Then
                    _totalBanks.Add(ObjectId, Await GetTotalBanks())
                ElseIf getNewData Then
                    _totalBanks(ObjectId) = Await GetTotalBanks()
                End If

                If Not _videoCards.ContainsKey(ObjectId) Then
                    _videoCards.Add(ObjectId, Await GetVideoCard())
                ElseIf getNewData Then
                    _videoCards(ObjectId) = Await GetVideoCard()
                End If

                ' Depot is told to skip its throttle only when a refresh was requested and
                ' ignoreThrottle is also True.
                Await Depot.RefreshComputerAsync(ObjectId, getNewData AndAlso ignoreThrottle)

            Catch ex As Exception
                UtilityMethods.LogException("HardwareNormalTile.SetProperties", ex, False)
            Finally
                ' Force property changed notifications to trigger (per tile)
                NotifyViewPropertiesChanged()
            End Try
        End Function

        ''' <summary>
        ''' A "-9999" string or a missing value is shown as "N/A".
        ''' </summary>
        Private Async Function GetCpuName() As Task(Of String)
            Return ValueOrDefault(Of String)(Await AsyncHelpers.GetValueAsync(Of String)(
                                                                           String.Format(_cpuNameFormat, Guid, ObjectId)),
                                                                       "-9999", "N/A")
        End Function

        Private Async Function GetManufacturerName() As Task(Of String)
            Return ValueOrDefault(Of String)(Await AsyncHelpers.GetValueAsync(Of String)(
                                                                           String.Format(_manufacturerNameFormat, Guid,
                                                                                         ObjectId)),
                                                                       "-9999", "N/A")
        End Function

        ''' <summary>
        ''' Reads both columns of the memory query directly instead of going through ValueOrDefault.
        ''' If the slot sum is NULL, TotalMemory is returned. If that is also NULL, Convert.ToInt32
        ''' throws and the catch returns 0. An empty result set is also caught and returns 0.
        ''' </summary>
        Private Async Function GetMemoryAmount() As Task(Of Integer)
            Try
                Using ds As DataSet = Await AsyncHelpers.GetDataSetAsync(String.Format(_memoryAmountFormat, Guid, ObjectId))
                    With ds.Tables(0).Rows(0)
                        If .IsNull(0) Then Return Convert.ToInt32((.Item(1))) _
                        Else Return Convert.ToInt32((.Item(0)))
                    End With
                End Using
            Catch
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' The generic type is inferred as Integer from GetInt32Async. The sentinel -9999 maps to
        ''' 0.
        ''' </summary>
        Private Async Function GetUsedBanks() As Task(Of Integer)
            Return ValueOrDefault(
                                                                       Await _
                                                                             AsyncHelpers.GetInt32Async(
                                                                                                   String.Format(
                                                                                                         _usedBanksFormat,
                                                                                                         Guid, ObjectId)), -9999, 0)
        End Function

        ''' <summary>
        ''' Uses the same sentinel handling as GetUsedBanks. The count includes empty banks but
        ''' still excludes VM banks.
        ''' </summary>
        Private Async Function GetTotalBanks() As Task(Of Integer)
            Return ValueOrDefault(
                                                                       Await _
                                                                             AsyncHelpers.GetInt32Async(
                                                                                                   String.Format(
                                                                                                         _totalBanksFormat, Guid, ObjectId)),
                                                                       -9999, 0)
        End Function

        ''' <summary>
        ''' Returns "N/A" both when no card row exists and when the LEFT JOIN found no matching
        ''' device, since both cases give a missing name.
        ''' </summary>
        Private Async Function GetVideoCard() As Task(Of String)
            Return ValueOrDefault(Of String)(Await AsyncHelpers.GetValueAsync(Of String)(
                                                                           String.Format(_videoCardFormat, Guid,
                                                                                         ObjectId)),
                                                                       "-9999", "N/A")
        End Function

#End Region

    End Class
End Namespace
