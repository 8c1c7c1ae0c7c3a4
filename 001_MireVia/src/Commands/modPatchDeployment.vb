Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces

''' <summary>
''' The patch deployments that the computer commands and menus start: after a confirmation, each
''' computer gets one install command (InstallHotFix, "1|" and its patch ids) for its approved
''' patches that are not installed, all of them or only the security updates.
''' </summary>
Public Module modPatchDeployment

    ''' <summary>Which of a computer's approved, missing patches a deployment installs.</summary>
    Public Enum PatchType
        DeployAllSecurityPatches = 0
        DeployAllApprovedPatches = 1
    End Enum

    ''' <summary>Approved (hotfix.Approved = 2) and not installed patches of the computer.</summary>
    Private Const SQL_APPROVED_PATCHES As String =
        "SELECT `hf`.`HotFixID` FROM `hotfix` `hf` WHERE `hf`.`ComputerID` = @computerId AND `hf`.`Approved` = 2 AND `hf`.`Installed` = 0"

    ''' <summary>The same, limited to the patches whose category is a security category.</summary>
    Private Const SQL_SECURITY_PATCHES As String =
        "SELECT `hf`.`HotFixID` FROM `hotfix` `hf` INNER JOIN `hotfixdata` `hfd` ON `hfd`.`HotFixID` = `hf`.`HotFixID` AND `hfd`.`OS` = `hf`.`os` " &
        "WHERE `hf`.`ComputerID` = @computerId AND `hf`.`Approved` = 2 AND `hf`.`Installed` = 0 AND `hfd`.`CategoryName` LIKE '%Security%'"

    ''' <summary>
    ''' Asks the user to confirm the deployment (titled with the command's name); only Yes goes on.
    ''' </summary>
    Public Function VerifyPatchDeployment(commandName As String, windowService As IWindowService) As Boolean
        Return windowService.ShowDialog("Run Patch Deployment on this computer(s)?", commandName, DialogButtons.YesNo) = DialogResult.Yes
    End Function

    ''' <summary>
    ''' Queues one install command for the computer with the patches the type selects. A computer
    ''' without such patches gets no command. Returns whether a command was queued.
    ''' </summary>
    Public Function IssueInstallCommandToComputerForGivenPatchType(computerId As Integer, type As PatchType) As Boolean
        Dim patchIds As New List(Of String)
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {
            .Query = If(type = PatchType.DeployAllSecurityPatches, SQL_SECURITY_PATCHES, SQL_APPROVED_PATCHES),
            .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@computerId", computerId.ToString())}
        }
        Using connection As IEvvaLinConnection = New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(objConfig)
            Using ds As DataSet = connection.ExecuteQuery(query)
                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                    For Each row As DataRow In ds.Tables(0).Rows
                        patchIds.Add(row("HotFixID").ToString())
                    Next
                End If
            End Using
        End Using
        If patchIds.Count = 0 Then Return False

        Return modCommands.sendCommand(computerId, modEnums.RemoteCommandIDs.InstallHotFix, "1|" & String.Join(",", patchIds.Distinct()))
    End Function
End Module
