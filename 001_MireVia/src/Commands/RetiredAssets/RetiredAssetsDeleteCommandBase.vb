' Permanently deletes retired assets given as an Integer id, a RetiredAssetsModel, or a collection
' of either. Each deletion first reads the asset name and generates backup SQL for its
' RetiredAssets row, then deletes the row, writes an audit entry holding that SQL, and writes a
' console line. A single deletion reloads objCache and publishes a Delete RetireAssetEventMessage
' at once. A batch suppresses both per item, reloads the cache once, and then publishes one
' message per id. Execute catches and logs any exception, so a failure partway through a batch
' keeps the earlier deletions but skips the reload and all publishing.
Imports IxbeDor.Classes.ClassUtility
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events

Namespace Commands.RetiredAssets

    ''' <summary>
    ''' Permanently (i.e., irreversibly/unrecoverably) delete a retired asset.
    ''' </summary>
    Public Class RetiredAssetsDeleteCommandBase
        Inherits CommandBase

        Public Sub New(dal As IControlCenterDAL)
            _dal = dal
        End Sub

        ReadOnly _dal As IControlCenterDAL
        ''' <summary>
        ''' The messaging service comes from the shared MessagingService.Instance when the command
        ''' is created; it is not passed in through the constructor.
        ''' </summary>
        Private ReadOnly _messagingService As MessagingService.Interfaces.IMessagingService = MessagingService.MessagingService.Instance
        Private ReadOnly Property MessageService As MessagingService.Interfaces.IMessagingService
            Get
                Return _messagingService
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String = "Delete Retired Asset"
        Public Overrides ReadOnly Property CommandKey As Guid = IxbeDor.Classes.Constants.RetiredAssetsDeleteCommandGuid

        ''' <summary>
        ''' Test to make sure the user has permission to delete from the control center database.
        ''' </summary>
        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' The parameter is ignored; only the user's system permission decides.
            Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.DatabausDelete)
        End Function

        ''' <summary>
        ''' Only the parameter's type is checked here. Ids below 1 are still accepted and are
        ''' skipped later inside DeleteRetiredAsset.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then Return False
            If TypeOf parameter Is Integer Then Return True
            If TypeOf parameter Is IEnumerable(Of Integer) Then Return True
            If TypeOf parameter Is ControlCenter.ViewModels.Dataviews.RetiredAssetsModel Then Return True
            If TypeOf parameter Is IEnumerable(Of ControlCenter.ViewModels.Dataviews.RetiredAssetsModel) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' A single model is reduced to its AssetId before the call. An unrecognised type is only
        ''' logged, at Information level.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            Try
                If TypeOf parameter Is Integer Then
                    DeleteRetiredAsset(CInt(parameter))
                ElseIf TypeOf parameter Is IEnumerable(Of Integer) Then
                    DeleteRetiredAsset(CType(parameter, IEnumerable(Of Integer)))
                ElseIf TypeOf parameter Is ControlCenter.ViewModels.Dataviews.RetiredAssetsModel Then
                    DeleteRetiredAsset(CType(parameter, ControlCenter.ViewModels.Dataviews.RetiredAssetsModel).AssetId)
                ElseIf TypeOf parameter Is IEnumerable(Of ControlCenter.ViewModels.Dataviews.RetiredAssetsModel) Then
                    DeleteRetiredAsset(CType(parameter, IEnumerable(Of ControlCenter.ViewModels.Dataviews.RetiredAssetsModel)))
                Else
                    g_Logger.LogEvent("Unable to perform RetiredAssetDeleteCommand. Invalid input type.", EventLogEntryType.Information, 1, False)
                End If
            Catch ex As Exception
                g_Logger.LogEvent($"Error performing RetiredAssetDeleteCommand. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            End Try
        End Sub

        ''' <summary>
        ''' The name and the backup SQL have to be read before DeleteRetiredAsset runs, because they
        ''' come from the row that call removes.
        ''' </summary>
        Private Sub DeleteRetiredAsset(assetId As Integer, Optional supressRefreshAndPublish As Boolean = False)
            If assetId < 1 Then Return

            Dim name As String = _dal.GetRetiredAssetName(assetId)
            Dim sql As String = _dal.GenerateBackupSql("RetiredAssets", assetId, "Id")
            _dal.DeleteRetiredAsset(assetId)
            _dal.AuditAction("Delete Retired Asset", EnumAuditType.itGUI_Database, assetId, sql)
            ControlCenter.Classes.LegacyConsole.WriteLine("Retired Asset ""{0}"" (ID: {1}) permanently deleted.", name, assetId)

            ' Batch callers pass True so that the cache reload and the publishing happen once,
            ' after every row is gone.
            If Not supressRefreshAndPublish Then
                objCache.ReloadCache(objdbMain)
                PublishDeleteMessage(assetId)
            End If
        End Sub

        ''' <summary>
        ''' The sequence is enumerated three times: by Count, by the delete loop and by the publish
        ''' loop. For ids {3, 5}, rows 3 and 5 are deleted, the cache reloads once, and messages are
        ''' then published for 3 and then 5. An empty or Nothing sequence does nothing, not even a
        ''' reload.
        ''' </summary>
        Private Sub DeleteRetiredAsset(assetIds As IEnumerable(Of Integer))
            If assetIds Is Nothing OrElse assetIds.Count() < 1 Then Return

            For Each assetId In assetIds
                DeleteRetiredAsset(assetId, supressRefreshAndPublish:=True)
            Next
            objCache.ReloadCache(objdbMain)

            For Each assetId In assetIds
                PublishDeleteMessage(assetId)
            Next
        End Sub

        ''' <summary>
        ''' Delegates to the id overload without suppression, so the cache reload and the message
        ''' happen immediately.
        ''' </summary>
        Private Sub DeleteRetiredAsset(model As ControlCenter.ViewModels.Dataviews.RetiredAssetsModel)
            DeleteRetiredAsset(model.AssetId)
        End Sub

        ''' <summary>
        ''' Follows the same sequence as the id batch. A Nothing element throws, and Execute then
        ''' logs the exception.
        ''' </summary>
        Private Sub DeleteRetiredAsset(models As IEnumerable(Of ControlCenter.ViewModels.Dataviews.RetiredAssetsModel))
            If models Is Nothing OrElse models.Count() < 1 Then Return
            For Each model In models
                DeleteRetiredAsset(model.AssetId, supressRefreshAndPublish:=True)
            Next
            objCache.ReloadCache(objdbMain)

            For Each model In models
                PublishDeleteMessage(model.AssetId)
            Next
        End Sub

        ''' <summary>
        ''' A listener's exception is caught and logged here, so one failing subscriber does not
        ''' stop the remaining publishes in a batch loop.
        ''' </summary>
        Private Sub PublishDeleteMessage(assetId As Integer)
            Const ASSET_TYPE As DataEvents.RetireAssetEventMessage.AssetType = DataEvents.RetireAssetEventMessage.AssetType.Asset
            Const ACTION As DataEvents.RetireAssetEventMessage.ActionType = DataEvents.RetireAssetEventMessage.ActionType.Delete
            Try
                MessageService.Publish(Of DataEvents.RetireAssetEventMessage)(New DataEvents.RetireAssetEventMessage(ASSET_TYPE, ACTION, assetId))
            Catch ex As Exception
                LogEvent(String.Format("Listener of RetireAssetEventMessage:Delete published from {0} command for asset Id {1} encountered an unhandled error. Message: {2}", CommandName, assetId, ex.Message))
            End Try
        End Sub

    End Class

End Namespace
