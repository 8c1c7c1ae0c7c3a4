Imports IxbeDor.Classes.ClassUtility
Imports EvvaLin.Interfaces
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events

Namespace Commands.RetiredAssets

    ''' <summary>
    ''' Retires computers (the computer grid's Retire item and its Delete key): after asking for the
    ''' reason, each computer's row moves from computers into retiredassets, where the retired
    ''' assets list shows it and Restore puts it back.
    ''' </summary>
    Public Class ComputerRetireCommand
        Inherits CommandBase

        Public Sub New(database As db, dal As IControlCenterDAL)
            _db = database
            _dal = dal
        End Sub

        ReadOnly _db As db
        ReadOnly _dal As IControlCenterDAL
        Private ReadOnly _messagingService As MessagingService.Interfaces.IMessagingService = MessagingService.MessagingService.Instance

        Public Overrides ReadOnly Property CommandName As String = "Retire Computer"
        Public Overrides ReadOnly Property CommandKey As Guid = IxbeDor.Classes.Constants.ComputerRetireCommandGuid

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Retire)
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) AndAlso CType(parameter, IEnumerable(Of EvvaLin.Models.Computer)).Any()
        End Function

        ''' <summary>
        ''' The reason (default: the CCComputerDeletion setting) goes into the retired row's Comment;
        ''' an empty reason (Cancel) retires nothing.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            Try
                If Not CanExecute(parameter) Then Return
                Dim computerIds As List(Of Integer) = CType(parameter, IEnumerable(Of EvvaLin.Models.Computer)).Select(Function(c) Convert.ToInt32(c.Id)).Distinct().ToList()
                Dim reason As String = modMainHelper.InputBox("Reason for retirement", "Retire Computer", objConfig.Prop("CCComputerDeletion", "Computer has been retired"))
                If String.IsNullOrEmpty(reason) Then Return

                Dim retired As New List(Of Integer)
                For Each computerId In computerIds
                    If RetireComputer(computerId, reason) Then retired.Add(computerId)
                Next
                objCache.ReloadCache(objdbMain)

                For Each computerId In retired
                    _messagingService.Publish(Of DataEvents.RetireAssetEventMessage)(New DataEvents.RetireAssetEventMessage(DataEvents.RetireAssetEventMessage.AssetType.Computer, DataEvents.RetireAssetEventMessage.ActionType.Retire, computerId))
                Next
            Catch ex As Exception
                g_Logger.LogEvent($"Error performing {CommandName}. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            End Try
        End Sub

        ''' <summary>
        ''' Copies the computer into retiredassets (the columns RestoreRetiredAsset copies back, PCDate
        ''' as AssetDate) and deletes it with its group memberships. False when no row was copied.
        ''' </summary>
        Friend Function RetireComputer(computerId As Integer, reason As String) As Boolean
            If computerId < 1 Then Return False
            Dim name As String = getComputerName(computerId)
            Dim backup As String = _dal.GenerateBackupSql("computers", computerId, "ComputerID")

            Dim query As New ParameterizedQuery With {.Query = "INSERT INTO `retiredassets` " &
                "(`ComputerID`,`ClientID`,`LocationID`,`Name`,`Password`,`OS`,`WinDir`,`Version`,`BiosName`,`BiosVer`,`BiosMFG`,`BiosFlash`,`USB`,`Tape`,`Sound`,`SCSI`,`Serial`,`Parallel`," &
                "`Comment`,`Memory`,`Video`,`Processors`,`Nic`,`DNSInfo`,`LocalAddress`,`RouterAddress`,`Modems`,`AssetTag`,`AssetDate`,`RetiredDate`) " &
                "SELECT `ComputerID`,`ClientID`,`LocationID`,`Name`,`Password`,`OS`,`WinDir`,`Version`,`BiosName`,`BiosVer`,`BiosMFG`,`BiosFlash`,`USB`,`Tape`,`Sound`,`SCSI`,`Serial`,`Parallel`," &
                "@reason,`Memory`,`Video`,`Processors`,`Nic`,`DNSInfo`,`LocalAddress`,`RouterAddress`,`Modems`,`AssetTag`,`PCDate`,NOW() FROM `computers` WHERE `ComputerID`=@id; SELECT ROW_COUNT();"}
            query.Parameters.Add(New QueryParameter("@reason", reason))
            query.Parameters.Add(New QueryParameter("@id", computerId.ToString()))
            If CInt(Val(_db.ParameterizedScalar(query, "0"))) < 1 Then Return False

            For Each statement In {"DELETE FROM `subgroups` WHERE `ComputerID`=@id", "DELETE FROM `computers` WHERE `ComputerID`=@id"}
                Dim delete As New ParameterizedQuery With {.Query = statement}
                delete.Parameters.Add(New QueryParameter("@id", computerId.ToString()))
                _db.ParameterizedNonQuery(delete)
            Next
            _dal.AuditAction($"Retired Computer: {name} ({reason})", EnumAuditType.itGUI_Database, computerId, backup)
            ControlCenter.Classes.LegacyConsole.WriteLine("Computer ""{0}"" (ID: {1}) retired.", name, computerId)
            Return True
        End Function

    End Class

End Namespace
