' Supplies the maximized network-probe tile's per-object view state, its page navigation, saving
' and cancelling, IP range editing and extra-data-field actions. Most state lives in dictionaries
' keyed by ObjectId, so one view model can serve several objects; each property reads the entry
' for the current ObjectId and returns Nothing when that object has none. The navigation commands
' route through ChangePage, and SaveAction and CancelAction choose their work from the current
' Page. Saving publishes update messages through MessagingService, while cancelling drops the
' object's pending entries and raises change notifications. Both end by clearing the dirty flag,
' and the IP range edits set it.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Text
Imports System.Windows.Input
Imports EmbeddedBrowser.WinForms
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Models
Imports EvvaLin.ModuleHelper
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports EvvaLin.RepositoryAccess
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Classes
Imports IxbeDor.Controls
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Controls
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Interfaces
Imports MireVia.Localization
Imports MireVia.MessagingService.InternalCommands
Imports MireVia.MessagingService.InternalMessages
Imports IpAddress = MireVia.Classes.IpAddress

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
Partial Public Class NetworkProbeMaximizedDataTileViewModel
    Inherits ComputerScreenMaximizedDataTileViewModelBase
    Implements IGridControlMenuProvider
#Region " Fields "

    ''' <summary>
    ''' Built on first read from the unit of work's TFTP file list and cached from then on. Unlike
    ''' the other properties here, it is not keyed by ObjectId. Reading .Result blocks the calling
    ''' thread until the fetch finishes.
    ''' </summary>
    Private ReadOnly Property ElnoLinFiles() As ObservableCollection(Of ElnoLinFileTargetObject)
        Get
            If _elnoLinFiles Is Nothing Then
                _elnoLinFiles = New ObservableCollection(Of ElnoLinFileTargetObject)(GetUnitOfWork.ElnoLinFiles.GetTftpFileList.Result.Select(Function(x) New ElnoLinFileTargetObject(x)))

                For Each file In _elnoLinFiles
                    With file
                        ' Integer division truncates, so a size of 1536 becomes 1. Because this
                        ' runs only when the collection is created, the division is never applied
                        ' twice.
                        .Size = .Size \ CLng(1024)
                    End With
                Next
            End If

            Return _elnoLinFiles
        End Get
    End Property

    ''' <summary>
    ''' Returns the command list already loaded for the current object, or Nothing if none has been
    ''' stored for it.
    ''' </summary>
    <DataboundViewProperty(Nothing)>
    Public ReadOnly Property ProbeCommands As ObservableCollection(Of ProbeCommandViewModel)
        Get
            If _probeCommands.ContainsKey(ObjectId) Then
                Return _probeCommands(ObjectId)
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Follows the same per-object lookup as ProbeCommands. Bindings must handle Nothing for
    ''' objects with no stored events.
    ''' </summary>
    <DataboundViewProperty(Nothing)>
    Public ReadOnly Property ProbeEvents As ObservableCollection(Of ProbeEventViewModel)
        Get
            If _probeEvents.ContainsKey(ObjectId) Then
                Return _probeEvents(ObjectId)
            End If
            Return Nothing
        End Get
    End Property

#End Region


#Region " Extra Data "

    <DataboundViewProperty(Nothing)>
    Public ReadOnly Property ExtraDataFields As ObservableCollection(Of ExtraFieldViewModel)
        Get
            If _extraDataFields.ContainsKey(ObjectId) Then
                Return _extraDataFields(ObjectId)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' A new collection is built on each read from the object's fields, holding sorted section
    ''' names with duplicates removed. For example, fields in sections B, A, B give one entry each
    ''' for A and B.
    ''' </summary>
    <DataboundViewProperty(Nothing)>
    Public ReadOnly Property EdfSections As ObservableCollection(Of String)
        Get
            If _extraDataFields.ContainsKey(ObjectId) Then
                Return New ObservableCollection(Of String)(_extraDataFields(ObjectId).OrderBy(Function(e) e.Section).Select(Function(e) e.Section).Distinct)
            End If
            Return Nothing
        End Get
    End Property

    <DataboundViewProperty(Nothing)>
    Public Property CurrentSection As String
        Get
            If _currentSections.ContainsKey(ObjectId) Then Return _currentSections(ObjectId)
            Return Nothing
        End Get
        Set
            ' The setter adds or overwrites the entry, so each object keeps its own chosen
            ' section.
            If _currentSections.ContainsKey(ObjectId) Then
                _currentSections(ObjectId) = value
            Else
                _currentSections.Add(ObjectId, value)
            End If

            NotifyPropertyChanged(_currentSections)
            ' VisibleEdfs is computed from CurrentSection, so the view must re-read it whenever
            ' the section changes.
            NotifyPropertyChanged(NameOf(VisibleEdfs))
        End Set
    End Property

    ''' <summary>
    ''' Filters the current object's fields to the chosen section and builds a new collection on
    ''' each read. VB string equality treats Nothing as equal to an empty string, so before any
    ''' section is chosen, fields whose Section is empty or Nothing are shown.
    ''' </summary>
    <DataboundViewProperty(Nothing)>
    Public ReadOnly Property VisibleEdfs As ObservableCollection(Of ExtraFieldViewModel)
        Get
            If ExtraDataFields IsNot Nothing Then
                Return New ObservableCollection(Of ExtraFieldViewModel)(ExtraDataFields.Where(Function(e) e.Section = CurrentSection))
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region " Derived Implementations "

    Public Overrides ReadOnly Property RefreshCommand As ICommand

#End Region


#Region " Toolbar Items "

    Public ReadOnly Property EnableNewProbeCommand() As ICommand

#Region " Network Map "

    Public ReadOnly Property ShowNetworkMapCommand As ICommand

    ''' <summary>
    ''' Opens the automate network map for this computer's location in an embedded browser window,
    ''' or brings an existing one forward.
    ''' </summary>
    Private Sub ShowNetworkMap(ByVal sender As Object)
        Dim restClient = IoC.Instance.GetInstance(Of HttpClients.IHttpClient)()
        ' GetLeftPart(Authority) keeps only the scheme, host and port of the REST base address, so
        ' any path on the base address is dropped before the map path is appended.
        Dim url = $"{restClient.BaseAddress.GetLeftPart(UriPartial.Authority)}/automate/network-map/{GeneralComputerInfo.ComputerLocationId}"
        Dim browserName = $"Automate Network Map - {GeneralComputerInfo.ComputerClient} : {GeneralComputerInfo.ComputerLocation} : {GeneralComputerInfo.ComputerName}({GeneralComputerInfo.ComputerId})"


        ' Returns to the current page and clears the map selection, so the map never stays
        ' selected as if it were a page of this tile.
        ChangePage(_page, False)
        IsNetworkMapSelected = False

        ' An open window is matched by its exact title. Because the title contains the client,
        ' location, name and id, each computer gets at most one map window from this lookup.
        Dim mapBrowser = Application.OpenForms.OfType(Of ApiSimpleBrowser).FirstOrDefault(Function(f) f.Text = browserName)
        If mapBrowser Is Nothing Then
            mapBrowser = New ApiSimpleBrowser(restClient, url) With {.Icon = objConfig.Branding(PictureType.SystemInfo)}
            mapBrowser.Text = browserName
            mapBrowser.Browser.Address = url
            mapBrowser.Show()
        Else
            mapBrowser.Activate()
        End If
    End Sub

#End Region
#End Region


#Region " Secondary Nav Commands "

    Public ReadOnly Property ChangeToSettingsCommand As ICommand

    ''' <summary>
    ''' Every secondary navigation action below differs only in the page it passes to ChangePage.
    ''' </summary>
    Private Sub ChangeToSettingsAction(obj As Object)
        ChangePage(NetworkProbePage.Settings, False)
    End Sub


    Public ReadOnly Property ChangeToOverviewCommand As ICommand

    Private Sub ChangeToOverviewAction(obj As Object)
        ChangePage(NetworkProbePage.Overview, False)
    End Sub


    Public ReadOnly Property ChangeToNetworkDevicesCommand As ICommand

    Private Sub ChangeToNetworkDevicesAction(obj As Object)
        ChangePage(NetworkProbePage.NetworkDevices, False)
    End Sub


    Public ReadOnly Property ChangeToSnmpCommand As ICommand

    Private Sub ChangeToSnmpAction(obj As Object)
        ChangePage(NetworkProbePage.Snmp, False)
    End Sub


    Public ReadOnly Property ChangeToSyslogsCommand As ICommand

    Private Sub ChangeToSyslogsAction(obj As Object)
        ChangePage(NetworkProbePage.Syslogs, False)
    End Sub


    Public ReadOnly Property ChangeToTftpCommand As ICommand

    Private Sub ChangeToTftpAction(obj As Object)
        ChangePage(NetworkProbePage.Tftp, False)
    End Sub


    Public ReadOnly Property ChangeToProbeCommandsCommand As ICommand

    Private Sub ChangeToProbeCommandsAction(obj As Object)
        ChangePage(NetworkProbePage.ProbeCommands, False)
    End Sub


    Public ReadOnly Property ChangeToProbeEventsCommand As ICommand

    Private Sub ChangeToProbeEventsAction(obj As Object)
        ChangePage(NetworkProbePage.ProbeEvents, False)
    End Sub


    Public ReadOnly Property ChangeToEdfCommand As ICommand

    Private Sub ChangetoEdfAction(obj As Object)
        ChangePage(NetworkProbePage.Edf, False)
    End Sub


    Public ReadOnly Property ChangeToCommentsCommand As ICommand

    Private Sub ChangeToCommentsAction(obj As Object)
        ChangePage(NetworkProbePage.Comments, False)
    End Sub

#End Region

#Region " Derived Implementations "
    Public Overrides ReadOnly Property SaveChangesCommand As ICommand
        Get
            Return _saveCommand
        End Get
    End Property

    ''' <summary>
    ''' Publishes the edits for the page now shown. Pages not listed publish nothing but are still
    ''' marked clean.
    ''' </summary>
    Private Sub SaveAction(obj As Object)
        Select Case Page

            Case NetworkProbePage.Settings
                ' A scan window that starts later than it ends is rejected. The early Exit Sub
                ' skips both the publish and MarkDirty(False), so the pending edits and the dirty
                ' state are kept.
                If ScanWindowEnabled AndAlso ScanWindowStartTime > ScanWindowEndTime Then
                    DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "InvalidScanWindowError", True), LocalizationService.Instance.GetString("Global", "Error", True), IDialogService.DialogButtons.Ok, Nothing)
                    Exit Sub
                End If

                ' A fixed en-US culture makes the "t" short-time pattern independent of the user's
                ' locale. For example, 14:30 is always sent as "2:30 PM".
                Dim timeFormat = New System.Globalization.CultureInfo("en-US")
                ' Each IP range is sent as its first address paired with Last minus First rather
                ' than as two addresses. Frequency is read with .Value, so a Nothing selection
                ' throws here.
                MessagingService.Publish(Of NetworkProbe.UpdateSettingsMessage)(New NetworkProbe.UpdateSettingsMessage(ObjectId) With {.AllowUpload = TftpAllowUpload,
                                                     .IpRanges = IpRanges.Select(Function(ip) New KeyValuePair(Of IpAddress, UInteger)(ip.First, ip.Last - ip.First)).ToList,
                                                     .Ports = ScanningPorts,
                                                     .Frequency = SelectedFrequency.Value,
                                                     .PingTimeout = CInt(PingTimeout),
                                                     .PortScanTimeout = CInt(PortScanTimeout),
                                                     .EnableScanWindow = ScanWindowEnabled,
                                                     .ScanWindowStartTime = ScanWindowStartTime.ToString("t", timeFormat),
                                                     .ScanWindowEndTime = ScanWindowEndTime.ToString("t", timeFormat),
                                                     .EnableCollection = CollectionEnabled,
                                                     .AutoNetworkInstallation = AutoNetworkInstallation,
                                                     .PasswordsToAttempt = PasswordsToAttempt.Select(Function(p) p.PasswordId).ToList,
                                                     .CommunityGetStrings = CommunityGetStrings,
                                                     .CommunitySetStrings = CommunitySetStrings,
                                                     .TrapPort = CInt(SnmpTrapPort),
                                                     .SnmpTimeout = CInt(SnmpTimeout),
                                                     .SnmpV3Username = SnmpV3Username,
                                                     .SnmpV3AuthPassword = SnmpV3AuthPassword,
                                                     .SnmpV3EncPassword = SnmpV3EncPassword,
                                                     .SnmpV3AuthMethod = SelectedAuthMethod,
                                                     .SnmpV3EncMethod = SelectedEncMethod,
                                                     .SyslogIpFilter = IpAddressRangeRegexConverter.MarkAsAddressRange(SyslogIpFilter),
                                                     .SyslogListeningPort = CInt(SyslogListeningPort),
                                                     .TftpIpFilter = IpAddressRangeRegexConverter.MarkAsAddressRange(TftpIpFilter),
                                                     .TftpListeningPort = CInt(TftpListeningPort)})
                ' Handle our trigger change
                NotifyPropertyChanged(NameOf(IsSyslogsConfigured))
                NotifyPropertyChanged(NameOf(IsSnmpConfigured))
            Case NetworkProbePage.Edf
                ' Only fields with unsaved edits are sent. Each one is published for this object,
                ' and then its own SaveCommand runs so that it is no longer dirty.
                For Each ef As ExtraFieldViewModel In ExtraDataFields.Where(Function(e) e.IsDirty)
                    ' Publish a change event to set the EDF for the device.
                    MessagingService.Publish(Of ExtraField.UpdateExtraFieldDataMessage)(New ExtraField.UpdateExtraFieldDataMessage(ef.ExtraFieldDefinitionId, ObjectId, ef.CurrentValue))
                    ef.SaveCommand.Execute(Nothing)
                Next
            Case NetworkProbePage.Comments
                MessagingService.Publish(Of NetworkProbe.UpdateCommentsMessage)(New NetworkProbe.UpdateCommentsMessage(ObjectId, CommentsString))
        End Select
        ' Runs after every branch, including pages with nothing to save.
        MarkDirty(False)
    End Sub

    Public Overrides ReadOnly Property CancelChangesCommand As ICommand
        Get
            Return _cancelCommand
        End Get
    End Property

    ''' <summary>
    ''' Discards unsaved edits on the current page by removing the object's pending values, not by
    ''' writing the earlier values back.
    ''' </summary>
    Private Sub CancelAction(obj As Object)
        Select Case Page
            Case NetworkProbePage.Settings
                ' The setting entries for this ObjectId are removed one dictionary at a time. The
                ' entries of other objects stay untouched.
                UtilityMethods.TryRemove(_ipRanges, ObjectId)
                UtilityMethods.TryRemove(_scanningPortsLists, ObjectId)
                UtilityMethods.TryRemove(_selectedFrequencies, ObjectId)
                UtilityMethods.TryRemove(_pingTimeouts, ObjectId)
                UtilityMethods.TryRemove(_portScanTimeouts, ObjectId)
                UtilityMethods.TryRemove(_scanWindowEnabledStates, ObjectId)
                UtilityMethods.TryRemove(_scanWindowStartTimes, ObjectId)
                UtilityMethods.TryRemove(_scanWindowEndTimes, ObjectId)
                UtilityMethods.TryRemove(_collectionEnabledStates, ObjectId)
                UtilityMethods.TryRemove(_passwords, ObjectId)
                UtilityMethods.TryRemove(_passwordsToAttempt, ObjectId)
                UtilityMethods.TryRemove(_autoNetworkInstallationStates, ObjectId)
                UtilityMethods.TryRemove(_communityGetStrings, ObjectId)
                UtilityMethods.TryRemove(_communitySetStrings, ObjectId)
                UtilityMethods.TryRemove(_snmpTrapPorts, ObjectId)
                UtilityMethods.TryRemove(_snmpTimeouts, ObjectId)
                UtilityMethods.TryRemove(_snmpV3Usernames, ObjectId)
                UtilityMethods.TryRemove(_snmpV3AuthPasswords, ObjectId)
                UtilityMethods.TryRemove(_snmpV3EncPasswords, ObjectId)
                UtilityMethods.TryRemove(_selectedAuthMethods, ObjectId)
                UtilityMethods.TryRemove(_selectedEncMethods, ObjectId)
                UtilityMethods.TryRemove(_syslogIpFilters, ObjectId)
                UtilityMethods.TryRemove(_syslogListeningPorts, ObjectId)
                UtilityMethods.TryRemove(_tftpIpFilters, ObjectId)
                UtilityMethods.TryRemove(_tftpListeningPorts, ObjectId)
                ' Re-raises change notifications for the ProbeConfig-backed view properties so the
                ' bound controls read their values again.
                NotifyViewPropertiesChanged(Of EvvaLin.Data.Access.Models.ProbeConfig)()
            Case NetworkProbePage.Edf
                ' Only dirty fields are undone, each through its own UndoCommand.
                For Each ef As ExtraFieldViewModel In ExtraDataFields.Where(Function(e) e.IsDirty)
                    ef.UndoCommand.Execute(Nothing)
                Next
            Case NetworkProbePage.Comments
                UtilityMethods.TryRemove(_commentsStrings, ObjectId)
                NotifyViewPropertiesChanged(Of EvvaLin.Data.Access.Models.ProbeConfig)()
        End Select

        MarkDirty(False)
    End Sub

#End Region

#Region " IP Address Ranges "

    Public ReadOnly Property ChangeSectionCommand As ICommand

    ''' <summary>
    ''' DirectCast accepts only a String or Nothing. Any other parameter type throws
    ''' InvalidCastException.
    ''' </summary>
    Private Sub ChangeSectionAction(obj As Object)
        CurrentSection = DirectCast(obj, String)
    End Sub

#Region " Adding "


    Public ReadOnly Property AddIpRangeCommand As ICommand

    Private Sub AddIpRangeAction(obj As Object)
        ' The dialog starts with no addresses. A Nothing result or a cancel leaves IpRanges and
        ' the dirty flag unchanged.
        Dim range As New IpRangeModalViewModel(Nothing, Nothing)
        Dim result = DialogService.ShowDialog("Add IP Range", range, Nothing)
        If result Is Nothing OrElse result.IsCancel = True Then Exit Sub

        ' Each range is stored as a two-element array of start and end, which the edit and delete
        ' actions read back through First and Last.
        IpRanges.Add(New IpAddress() {range.StartIp, range.EndIp})
        MarkDirty(True)
    End Sub

#End Region

#Region " Editing/Deleting "

    Public ReadOnly Property EditIpRangeCommand As ICommand

    Private Sub EditIpRangeAction(obj As Object)
        ' A Nothing parameter is ignored, so the command can fire with no row selected.
        If obj Is Nothing Then Exit Sub

        Dim ips = CType(obj, IEnumerable(Of IpAddress))
        Dim range As New IpRangeModalViewModel(ips.First, ips.Last)
        Dim result = DialogService.ShowDialog("Edit IP Range", range, Nothing)
        If result Is Nothing OrElse result.IsCancel = True Then Exit Sub

        ' The edited range replaces the old one at the same position. Arrays compare by reference,
        ' so obj must be the very array held in IpRanges for IndexOf to find it.
        IpRanges(IpRanges.IndexOf(ips)) = {range.StartIp, range.EndIp}
        MarkDirty(True)
    End Sub


    Public ReadOnly Property DeleteIpRangeCommand As ICommand

    Private Sub DeleteIpRangeAction(obj As Object)
        If obj Is Nothing Then Exit Sub

        ' Removal matches by reference in the same way. The dirty flag is set even if no element
        ' matched.
        IpRanges.Remove(CType(obj, IEnumerable(Of IpAddress)))
        MarkDirty(True)
    End Sub

#End Region

#End Region

#Region " EDF "

    Public ReadOnly Property UndoEdfCommand As ICommand

    ''' <summary>
    ''' Reverts one field, removes its pending change by definition id, and then lets
    ''' MarkForEdfChange recompute the EDF change state.
    ''' </summary>
    Private Sub UndoEdfAction(obj As Object)
        Dim edf = CType(obj, ExtraFieldViewModel)

        edf.UndoCommand.Execute(Nothing)
        PendingExtraFieldChanges.Remove(edf.ExtraFieldDefinitionId)
        MarkForEdfChange()
    End Sub

    Public ReadOnly Property ResetEdfCommand As ICommand

    Private Sub ResetEdfAction(obj As Object)
        ' Only an explicit No aborts. Any other dialog result goes ahead with the reset.
        If DialogService.ShowDialog(LocalizationService.Instance.GetString("ExtraDataFieldTile", "ResetToDefaultMessage", True), LocalizationService.Instance.GetString("Global", "Notice", True), IDialogService.DialogButtons.YesNo, Nothing) = IDialogService.DialogResult.No Then Exit Sub

        Dim edf = CType(obj, ExtraFieldViewModel)
        ' The helper resets the field for this object through the current unit of work. The
        ' pending change is then removed, just as in UndoEdfAction.
        MireVia.Classes.ExtraField.ExtraFieldHelper.ResetExtraFieldValue(edf, ObjectId, GetUnitOfWork())
        PendingExtraFieldChanges.Remove(edf.ExtraFieldDefinitionId)
        MarkForEdfChange()
    End Sub

    Public ReadOnly Property MarkDirtyCommand As ICommand

#End Region


End Class
End Namespace
