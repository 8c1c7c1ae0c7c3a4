' Supplies the network probe tile's grid context menus, refreshes per-page data and clears the
' selection on dispose. The menu depends on the current Page. On the network devices page,
' Preamble must run before GetContextMenuItems, because Preamble builds the _contextMenuHelper
' from the current selection and the menu reads its redirector and script entries from that
' helper. RefreshAction and ChangeContext both end in a reload, through Load and ChangePage
' respectively.
Imports System.Collections.ObjectModel
Imports DevExpress.Mvvm.Native
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.Classes
Imports MireVia.Classes
Imports MireVia.Classes.Behaviors
Imports MireVia.Views

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
  Partial Public Class NetworkProbeMaximizedDataTileViewModel
    Inherits ComputerScreenMaximizedDataTileViewModelBase
    Implements IxbeDor.Controls.IGridControlMenuProvider

#Region " Public Classes "

    ''' <summary>
    ''' Pairs a display name with an integer value.
    ''' </summary>
    Public Class ScanFrequencyViewModel
      Inherits IxbeDor.ViewModelBase

      Public Property Name As String
      Public Property Value As Integer

    End Class

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Builds the menu for the active page. The network devices menu is offered only when devices
    ''' are selected. Pages with no case here get an empty list.
    ''' </summary>
    Friend Function GetContextMenuItems() As IEnumerable(Of IxbeDor.Interfaces.IContextMenuItem) Implements IxbeDor.Controls.IGridControlMenuProvider.GetContextMenuItems
      Select Case Page
        Case NetworkProbePage.NetworkDevices
          If Not IsNetworkDevices_NetworkDevicesSelected Then
            Return New List(Of IxbeDor.Interfaces.IContextMenuItem)
          End If

          ' Fixed layout: 0 Redirectors, 1 Delete, 2 Ignore, 3 separator, 4 Add monitor, 5
          ' Scripts, 6 separator. The loops below index into it by position, so reordering this
          ' array breaks them.
          Dim menu As List(Of IxbeDor.Interfaces.IContextMenuItem) = New List(Of IxbeDor.Interfaces.IContextMenuItem)

          'Network Devices
          menu.AddRange(New IxbeDor.Interfaces.IContextMenuItem() {CreateMenuItem("ComputerScreen", "Redirectors", Nothing),
                                                                               CreateMenuItem("NetworkDevice", "DeleteDevice", DeleteNetworkDeviceCommand),
                                                                               CreateMenuItem("NetworkDevice", "IgnoreDevice", IgnoreNetworkDeviceCommand),
                                                                               CreateMenuItem(Nothing, Nothing, Nothing),
                                                                               CreateMenuItem("NetworkDevice", "AddNewMonitor", AddNewDeviceMonitorCommand),
                                                                               CreateMenuItem("NetworkDevice", "NetworkDeviceScripts", Nothing),
                                                                               CreateMenuItem(Nothing, Nothing, Nothing)})

          ' Fills the Redirectors submenu at index 0 from the helper made in Preamble.
          For Each item In _contextMenuHelper.BuildRedirectorsMenuForNetworkDevice()
            menu(0).Children.Add(item.ToLpfItem, False)
          Next

          ' Fills the Scripts submenu at index 5.
          For Each item In _contextMenuHelper.BuildScriptsMenuForNetworkDevice()
            menu(5).Children.Add(item.ToLpfItem, False)
          Next

          ' Index 5 is removed before index 0 on purpose. Removing 0 first would shift Scripts to
          ' index 4, and RemoveAt(5) would then drop the trailing separator instead.
          If menu(5).Children.Count = 0 Then menu.RemoveAt(5)
          If menu(0).Children.Count = 0 Then menu.RemoveAt(0)

          Return menu
        ' Probe commands and SNMP each offer a single delete action.
        Case NetworkProbePage.ProbeCommands
          Return New List(Of IxbeDor.Interfaces.IContextMenuItem) _
                From {CreateMenuItem("NetworkTile",
                                     "RemoveCommand",
                                     DeleteProbeCommandCommand)}
        Case NetworkProbePage.Snmp
          Return New List(Of IxbeDor.Interfaces.IContextMenuItem) _
                From {CreateMenuItem("NetworkTile",
                                     "DeleteEntry", DeleteReceivedTrapCommand)}
      End Select

      ' Reached for Syslogs, Tftp, ProbeEvents and any other page.
      Return New List(Of IxbeDor.Interfaces.IContextMenuItem)
    End Function

    ''' <summary>
    ''' The helper is rebuilt only when the devices view is visible and has a selection. Otherwise
    ''' the previously built helper is kept.
    ''' </summary>
    Friend Sub Preamble() Implements IxbeDor.Controls.IGridControlMenuProvider.Preamble
      If IsNetworkDevicesVisible AndAlso IsNetworkDevices_NetworkDevicesSelected Then
        Dim selectedItems = New ObservableCollection(Of MireVia.Classes.ContextMenuHelper.Interfaces.ITargetedObject)(SelectedObjects.Cast(Of MireVia.Classes.ContextMenuHelper.Interfaces.ITargetedObject))
        _contextMenuHelper = New MireVia.Classes.ContextMenuHelper.ContextMenuHelper(selectedItems, UnitOfWorkFactory)
      End If
    End Sub

    ''' <summary>
    ''' The base context change is awaited first so that ChangePage reloads the current page against
    ''' the new computer. The probe generation check runs after that.
    ''' </summary>
    Public Overrides Async Function ChangeContext(generalComputerInfo As GeneralComputerInfo) As Task
      Await MyBase.ChangeContext(generalComputerInfo)
      ChangePage(_page, False)
      IsGenTwoProbe = Await NewProbeCheck()
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Removes the ObjectId entry only from the caches of the visible page, so the following Load
    ''' fetches that page again. The network devices page clears both its device caches. Other
    ''' pages' caches are left as they are.
    ''' </summary>
    Private Async Sub RefreshAction(param As Object)
      Select Case Page
        Case NetworkProbePage.NetworkDevices
          UtilityMethods.TryRemove(_networkDevices, ObjectId)
          UtilityMethods.TryRemove(_foundDevices, ObjectId)
        Case NetworkProbePage.Snmp
          UtilityMethods.TryRemove(_receivedSnmpTraps, ObjectId)
        Case NetworkProbePage.Syslogs
          UtilityMethods.TryRemove(_receivedSyslogs, ObjectId)
        Case NetworkProbePage.Tftp
          UtilityMethods.TryRemove(_probeFiles, ObjectId)
        Case NetworkProbePage.ProbeCommands
          UtilityMethods.TryRemove(_probeCommands, ObjectId)
        Case NetworkProbePage.ProbeEvents
          UtilityMethods.TryRemove(_probeEvents, ObjectId)
      End Select

      Await Load(False, False)
    End Sub

#End Region

#Region " Private Constants "

    'The base item for objects selected in the grid

#End Region

#Region " Private Fields "

#End Region

#Region " IDisposable Support "

    ''' <summary>
    ''' disposedValue makes repeated calls harmless. It is set even when disposing is False, in
    ''' which case no managed state is touched.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
      If Not disposedValue Then
        If disposing Then
          ' Dispose of managed resources that this class manages.
          _selectedObjects.Clear()
        End If
      End If
      disposedValue = True
    End Sub

#End Region

  End Class
End Namespace
