' Partial class piece for a network probe's maximized tile: it names the tile's pages and loads
' two data sets for the probe identified by ObjectId. Probe events are read from the probe_events
' table, newest first, and become view models with localized level text. Extra fields come from
' the shared helper for the network probe form.
Imports System.Collections.ObjectModel
Imports System.Data
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Grid
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Mvvm
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.Classes.ExtraField
Imports MireVia.Localization
Imports MireVia.Properties

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Partial Public Class NetworkProbeMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase
        Implements IxbeDor.Controls.IGridControlMenuProvider

#Region "Enums"
        ''' <summary>
        ''' Pages the maximized tile can show for a network probe.
        ''' </summary>
        Public Enum NetworkProbePage
            Settings
            NetworkDevices
            Snmp
            Syslogs
            Tftp
            ProbeCommands
            ProbeEvents
            Edf
            Comments
            NetworkMap
            Overview
        End Enum
#End Region

#Region "Methods"

#Region "Private Methods"
        Private Async Function GetProbeEvents(uow As IUnitOfWork) As Task(Of ObservableCollection(Of ProbeEventViewModel))
            Dim events = New ObservableCollection(Of ProbeEventViewModel)()

            ' The aliases Level, Message and Time are the column names read below, and the
            ' descending sort puts the newest event first.
            Dim ds As DataSet = Await objdbfrm.ExecuteDataTableWithNoTimeChangeAsync(
                                                   $"SELECT `EventLevel` AS `Level`, `EventMessage` AS `Message`, `EventTime` AS `Time` FROM `probe_events` WHERE `ProbeId` = {ObjectId} ORDER BY `Time` DESC;", False)

            ' Disposes the DataSet once every row has been copied into view models.
            Using ds
                For Each dr As DataRow In ds.Tables(0).Rows
                    ' DirectCast needs a String message and a Date time, so a DBNull value throws
                    ' InvalidCastException.
                    Dim vm As New ProbeEventViewModel() With {
                        .Message = DirectCast(dr("Message"), String),
                        .Time = DirectCast(dr("Time"), Date)
                    }

                    Dim level = DirectCast(dr("Level"), NetworkProbeEventLevel)

                    ' The raw level is turned into display text through its localization
                    ' attribute.
                    vm.Level = level.GetLocalizationByAttribute(Localization.LocalizationService.Instance)

                    events.Add(vm)
                Next
            End Using

            ' If the probe has no events, an empty collection is returned.
            Return events
        End Function

        Private Async Function GetExtraFields(uow As EvvaLin.Data.Access.Interfaces.IUnitOfWork) As Task(Of ObservableCollection(Of ExtraFieldViewModel))
            Dim collection = Await ExtraFieldHelper.GetExtraFields(ExtraFieldFormId.NetworkProbes, ObjectId, uow)

            ' The helper's items are wrapped in a new ObservableCollection so the view can bind to
            ' them.
            Return New ObservableCollection(Of ExtraFieldViewModel)(collection)
        End Function
#End Region
#End Region
    End Class
End Namespace
