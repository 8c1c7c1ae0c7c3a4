' Adds custom-menu entries to the context menu helper and runs them when chosen.
' BuildCustomMenuItems turns each model stored in ModelDepot for a menu location into a
' ContextMenuItem. Every item shares one command, and its Tag holds the model. When an item is
' picked, CustomMenuAction gets the model back, attaches the helper's Targets, and hands it to
' CustomMenuBehavior's command. A separate lookup caches network device details in
' NetworkDeviceCache, keyed by device ID.
Imports System.Data.Entity
Imports IxbeDor
Imports MireVia.Classes.CustomMenus
Imports MireVia.Classes.PackedScripts
Imports MireVia.Classes.ServerTalk
Imports MireVia.Classes.UnhandledExceptionManager
Imports MireVia.ComputerScreen.MessagingService
Imports MireVia.ComputerScreen.MessagingService.Constants
Imports MireVia.ComputerScreen.MessagingService.Constants.Exchange
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Repositories.REST.OData
Imports MireVia.Classes.ContextMenuHelper
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLinCommon
Imports System.Windows.Threading
Namespace Classes.ContextMenuHelper
Partial Public Class ContextMenuHelper
    ''' <summary>
    ''' Holds a few fields copied from a network device record, so the cache stores these values and
    ''' not the queried entity.
    ''' </summary>
    Private Class NetworkDeviceInfo
        Public DeviceId As Integer
        Public LocationId As Integer
        Public Name As String

        Public ComputerId As Integer
    End Class

#Region "Menu Actions"

    ''' <summary>
    ''' Checks the cache first; on a miss it scans GetAll for the first matching DeviceID. Only
    ''' found devices are cached, so an unknown ID is queried again on each call and returns
    ''' Nothing.
    ''' </summary>
    Private Function NetworkDeviceCacheRetriever(networkDeviceId As Integer) As NetworkDeviceInfo
        If NetworkDeviceCache.ContainsKey(networkDeviceId) Then Return NetworkDeviceCache(networkDeviceId)
        Dim nD = UnitOfWork.NetworkDevices.GetAll().FirstOrDefault(Function(n) n.DeviceID = networkDeviceId)
        If nD IsNot Nothing Then
            Dim result As New NetworkDeviceInfo() With {.DeviceId = nD.DeviceID, .ComputerId = nD.ComputerID, .Name = nD.Name, .LocationId = nD.LocationID}
            NetworkDeviceCache.Add(result.DeviceId, result)
            Return result
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Every item built by BuildCustomMenuItems binds to this one command, so a single handler
    ''' serves all custom entries.
    ''' </summary>
    Public ReadOnly Property CustomMenuCommand As RelayCommand
        Get
            Return _customMenuCommand
        End Get
    End Property
    ''' <summary>
    ''' Takes either a CustomMenuViewModel or a search result whose Tag holds one; any other input
    ''' is logged and nothing runs.
    ''' </summary>
    Private Sub CustomMenuAction(param As Object)

#Region "Logistics"

        If param Is Nothing Then
            LogEvent("Attempted to run a custom menu command but was passed in a null parameter.")
            Return
        End If

        Dim customMenuCmd As MireVia.Classes.CustomMenus.CustomMenuViewModel
        If TypeOf param Is MireVia.Classes.CustomMenus.CustomMenuViewModel Then
            customMenuCmd = CType(param, MireVia.Classes.CustomMenus.CustomMenuViewModel)
        ElseIf TypeOf param Is IxbeDor.Controls.SearchMenu.Interfaces.ISearchableResult Then
            Dim searchableResult = CType(param, IxbeDor.Controls.SearchMenu.Interfaces.ISearchableResult)
            If searchableResult.Tag Is Nothing OrElse Not TypeOf searchableResult.Tag Is MireVia.Classes.CustomMenus.CustomMenuViewModel Then
                LogEvent("Unable to convert result data into a CustomMenuViewModel for executing action.")
                Return
            Else
                customMenuCmd = CType(searchableResult.Tag, MireVia.Classes.CustomMenus.CustomMenuViewModel)
            End If
        Else
            LogEvent("Attempted to run a custom menu command but received an invalid Type.")
            Return
        End If
        ' Targets is set at click time, so the command acts on the helper's Targets as they are
        ' now, not as they were when the menu was built.
        customMenuCmd.Targets = Targets

        ' If CanExecute is false, the command is skipped without logging.
        If MireVia.Classes.CustomMenus.CustomMenuBehavior.CustomMenuCommand.CanExecute(customMenuCmd) Then
            MireVia.Classes.CustomMenus.CustomMenuBehavior.CustomMenuCommand.Execute(customMenuCmd)
        End If

#End Region

    End Sub

#End Region

#Region "Menu Builders"

    Private Function BuildCustomMenuItems(location As ManagedEnums.CustomMenuLocation) As IEnumerable(Of Interfaces.IContextMenuBaseItem)
        Try
            Dim result = New List(Of Interfaces.IContextMenuBaseItem)

#Region "Custom Commands"

            For Each m In MireVia.ComputerScreen.Classes.ModelDepot.Instance(location)

                ' The model is kept in Tag so CustomMenuAction can get it back from a search
                ' result.
                result.Add(New ContextMenuItem() With {
                                   .DisplayText = m.Name,
                                   .Command = CustomMenuCommand,
                                   .Tag = m
                                  })
            Next

#End Region

            Return result
        Catch ex As Exception
            ' After logging, control falls through to the empty list, so a failure shows no custom
            ' entries instead of breaking the menu.
            g_Logger.LogException(ex)
        End Try
        Return New List(Of Interfaces.IContextMenuBaseItem)
    End Function

#End Region

    ''' <summary>
    ''' The explicit Integer values keep each member's numeric code fixed even if the members are
    ''' reordered.
    ''' </summary>
    Public Enum Context As Integer
        ComputerScreen = 1
        PatchManager = 2
    End Enum

End Class
End Namespace
