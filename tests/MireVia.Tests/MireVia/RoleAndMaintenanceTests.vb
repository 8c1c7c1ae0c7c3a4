Imports MireVia
Imports Xunit

''' <summary>
''' Statements that take their values as parameters: a role applied by hand to a computer and
''' taken off again (role override window), and a computer's maintenance mode set and cleared.
''' </summary>
<Collection("Forms")>
Public Class RoleAndMaintenanceTests
    Private Const ComputerID As Integer = 990951

    Public Sub New()
        SignInForForms()
        Run("DELETE FROM computerroledefinitions WHERE ComputerID=@p0", ComputerID)
        Run("DELETE FROM roledefinitions WHERE RoleName='ftest role'")
        Run("DELETE FROM maintenancemode WHERE ComputerID=@p0", ComputerID)
        Run("DELETE FROM h_users WHERE ID=@p0 AND AuditAction IN (203, 204)", ComputerID)
    End Sub

    <Fact>
    Public Sub RoleOverride_AppliedRoleIsListedUntilRemoved()
        Run("INSERT INTO roledefinitions (RoleName) VALUES ('ftest role')")
        Dim roleID As Integer = CInt(Run("SELECT RoleDefinitionId FROM roledefinitions WHERE RoleName='ftest role'"))
        ' A role the agent detected (Type 0) is not an applied one.
        Run("INSERT INTO computerroledefinitions (ComputerID, RoleDefinitionId, Type, CurrentlyDetected) VALUES (@p0, @p1, 0, 1)", ComputerID, roleID)
        Dim repo As New RoleDefinitionControlViewModel.RoleDefRepo(modMain.objdbfrm)
        Assert.Empty(repo.GetOnlyAppliedRoles(ComputerID))

        repo.AddRoleOverride(ComputerID, New RoleDefinitionControlViewModel.DetectedRole With {.RoleDefinitionId = roleID})
        Dim applied = repo.GetOnlyAppliedRoles(ComputerID)
        Assert.Equal(1, applied.Count)
        Assert.Equal("ftest role", applied(0).RoleName)
        Assert.Equal(2, repo.GetDetectedRoles(ComputerID).Count)

        repo.RemoveRoleOverride(ComputerID, applied(0))
        Assert.Empty(repo.GetOnlyAppliedRoles(ComputerID))
        Assert.Equal(1, repo.GetDetectedRoles(ComputerID).Count)
    End Sub

    <Fact>
    Public Sub MaintenanceMode_ClearRemovesTheRowAndAuditsOnlyWhenThereWasOne()
        Dim start As New Date(2026, 12, 1, 8, 30, 0)
        Commands.MessagingServiceEnpoints.SetMaintenanceMode(ComputerID, 1, start, 45, 7, "", 0)
        Commands.MessagingServiceEnpoints.SetMaintenanceMode(ComputerID, 2, start, 60, 7, "", 0)
        Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM maintenancemode WHERE ComputerID=@p0", ComputerID)))
        Assert.Equal(60, CInt(Run("SELECT Durration FROM maintenancemode WHERE ComputerID=@p0", ComputerID)))

        Commands.MessagingServiceEnpoints.ClearMaintenanceMode(ComputerID)
        Commands.MessagingServiceEnpoints.ClearMaintenanceMode(ComputerID)
        Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM maintenancemode WHERE ComputerID=@p0", ComputerID)))
        ' The audit rows are written in the background.
        Dim audits As Long
        For i As Integer = 1 To 50
            audits = CLng(Run("SELECT COUNT(*) FROM h_users WHERE ID=@p0 AND AuditAction=204", ComputerID))
            If audits > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Threading.Thread.Sleep(300)
        Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM h_users WHERE ID=@p0 AND AuditAction=204", ComputerID)))
    End Sub
End Class
