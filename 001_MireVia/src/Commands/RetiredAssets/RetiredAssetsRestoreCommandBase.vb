' Restores retired assets given as an Integer id, a RetiredAssetsModel, or a collection of either.
' Each restore calls the DAL restore, writes an audit entry for the restore and another holding
' backup SQL of the retired row, deletes that retired row, and writes a console line. A single
' restore then reloads objCache and publishes a Restore RetireAssetEventMessage. A batch
' suppresses both per item, reloads once, and publishes one message per item. Publishing is not
' wrapped per message here, so a listener's exception stops the remaining publishes and is logged
' by Execute's catch.
Imports IxbeDor.Classes.ClassUtility
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events

Namespace Commands.RetiredAssets
    Public Class RetiredAssetsRestoreCommandBase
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

        Public Overrides ReadOnly Property CommandName As String = "Restore Retired Asset"
        Public Overrides ReadOnly Property CommandKey As Guid = IxbeDor.Classes.Constants.RetiredAssetsRestoreCommandGuid

        ''' <summary>
        ''' Test to make sure the user has permissions to read and write to the control center database.
        ''' </summary>
        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' The parameter is ignored; the check relies only on the DBRestoreAgentButton system
            ' permission.
            Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.DBRestoreAgentButton)
        End Function

        ''' <summary>
        ''' Only the parameter's type is checked. Ids below 1 pass here and are skipped later inside
        ''' RestoreRetiredAsset.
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
        ''' Nothing is logged as a Warning here, even though CanExecute already rejects it.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            Try
                If parameter Is Nothing Then
                    g_Logger.LogEvent("RetiredAssetsRestoreCommand was given Nothing as the parameter.", EventLogEntryType.Warning, 1, False)
                ElseIf TypeOf parameter Is Integer Then
                    RestoreRetiredAsset(CType(parameter, Integer))

                ElseIf TypeOf parameter Is IEnumerable(Of Integer) Then
                    RestoreRetiredAssets(CType(parameter, IEnumerable(Of Integer)))

                ElseIf TypeOf parameter Is ControlCenter.ViewModels.Dataviews.RetiredAssetsModel Then
                    RestoreRetiredAsset(CType(parameter, ControlCenter.ViewModels.Dataviews.RetiredAssetsModel))

                ElseIf TypeOf parameter Is IEnumerable(Of ControlCenter.ViewModels.Dataviews.RetiredAssetsModel) Then
                    ' A collection of models is copied into a list first, so the restore loop and
                    ' the publish loop walk the same items. A collection of ids is passed on
                    ' unchanged.
                    RestoreRetiredAssets(CType(parameter, IEnumerable(Of ControlCenter.ViewModels.Dataviews.RetiredAssetsModel)).ToList())
                Else
                    g_Logger.LogEvent("Unable to perform RetiredAssetsRestoreCommand. Invalid data type given for input parameter", EventLogEntryType.Warning, 1, False)
                End If
            Catch ex As Exception
                g_Logger.LogEvent($"Error performing RetiredAssetsRestoreCommand. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            End Try
        End Sub

        ''' <summary>
        ''' On the id path the name is read from the database before the restore. The model path
        ''' instead uses the model's own Name.
        ''' </summary>
        Private Sub RestoreRetiredAsset(assetId As Integer, Optional supressRefreshAndPublish As Boolean = False)
            If assetId < 1 Then Return

            Dim name As String = _dal.GetRetiredAssetName(assetId)
            _dal.RestoreRetiredAsset(assetId)

            ' Record events in the audit log and remove the row from the retired table & list
            _dal.AuditAction($"Restored Retired Agent: {name}", EnumAuditType.itGUI_Database, assetId, "")
            ' The backup SQL is built as an argument of this audit call, so it is captured before
            ' the next line deletes the retired row.
            _dal.AuditAction($"Delete Retired Asset {assetId.ToString()}", EnumAuditType.itGUI_Database, assetId, _dal.GenerateBackupSql("retiredassets", assetId, "ID"))
            _dal.DeleteRetiredAsset(assetId)

            ControlCenter.Classes.LegacyConsole.WriteLine("Retired Asset ""{0}"" (ID: {1}) restored.", name, assetId)

            ' Batch callers pass True so that the cache reload and the publishing happen once,
            ' after every asset is restored.
            If Not supressRefreshAndPublish Then
                objCache.ReloadCache(objdbMain)
                MessageService.Publish(Of DataEvents.RetireAssetEventMessage)(
                    New DataEvents.RetireAssetEventMessage(
                        DataEvents.RetireAssetEventMessage.AssetType.Asset,
                        DataEvents.RetireAssetEventMessage.ActionType.Restore, assetId)
                    )
            End If
        End Sub

        ''' <summary>
        ''' For ids {4, 9}, both are restored, the cache reloads once, and then a Restore message is
        ''' published for 4 and for 9. An empty or Nothing sequence does nothing, not even a reload.
        ''' </summary>
        Private Sub RestoreRetiredAssets(assetIds As IEnumerable(Of Integer))
            If assetIds Is Nothing OrElse assetIds.Count() < 1 Then Return
            For Each assetId In assetIds
                RestoreRetiredAsset(assetId, supressRefreshAndPublish:=True)
            Next
            objCache.ReloadCache(objdbMain)
            For Each assetId In assetIds
                MessageService.Publish(Of DataEvents.RetireAssetEventMessage)(
                    New DataEvents.RetireAssetEventMessage(
                        DataEvents.RetireAssetEventMessage.AssetType.Asset,
                        DataEvents.RetireAssetEventMessage.ActionType.Restore, assetId)
                    )
            Next
        End Sub

        ''' <summary>
        ''' A Nothing model throws on AssetId, and Execute then logs the exception. A Nothing Name
        ''' is written as an empty string in both the audit text and the console line.
        ''' </summary>
        Private Sub RestoreRetiredAsset(model As ControlCenter.ViewModels.Dataviews.RetiredAssetsModel, Optional supressRefreshAndPublish As Boolean = False)
            If model.AssetId < 1 Then Return

            _dal.RestoreRetiredAsset(model.AssetId)

            ' Record events in the audit log and remove the row from the retired table & list
            _dal.AuditAction($"Restored Retired Agent Back To Computer: {If(model.Name Is Nothing, "", model.Name)}", EnumAuditType.itGUI_Database, model.AssetId, "")
            ' The backup SQL is built before the retired row is deleted on the next line.
            _dal.AuditAction($"Delete Retired Asset Table Entry {model.AssetId.ToString()}", EnumAuditType.itGUI_Database, model.AssetId, _dal.GenerateBackupSql("retiredassets", model.AssetId, "ID"))
            _dal.DeleteRetiredAsset(model.AssetId)

            ControlCenter.Classes.LegacyConsole.WriteLine("Retired Asset ""{0}"" (ID: {1}) restored.", If(model.Name, String.Empty), model.AssetId)

            If Not supressRefreshAndPublish Then
                objCache.ReloadCache(objdbMain)
                MessageService.Publish(Of DataEvents.RetireAssetEventMessage)(New DataEvents.RetireAssetEventMessage(DataEvents.RetireAssetEventMessage.AssetType.Asset, DataEvents.RetireAssetEventMessage.ActionType.Restore, model.AssetId))
            End If
        End Sub

        ''' <summary>
        ''' The models are enumerated by Count, by the restore loop and by the publish loop; Execute
        ''' passes a list, so all three see the same items.
        ''' </summary>
        Private Sub RestoreRetiredAssets(models As IEnumerable(Of ControlCenter.ViewModels.Dataviews.RetiredAssetsModel))
            If models Is Nothing OrElse models.Count() < 1 Then Return
            For Each model In models
                RestoreRetiredAsset(model, supressRefreshAndPublish:=True)
            Next
            objCache.ReloadCache(objdbMain)
            For Each model In models
                MessageService.Publish(Of DataEvents.RetireAssetEventMessage)(New DataEvents.RetireAssetEventMessage(DataEvents.RetireAssetEventMessage.AssetType.Asset, DataEvents.RetireAssetEventMessage.ActionType.Restore, model.AssetId))
            Next
        End Sub
    End Class

End Namespace
