' Writes audit entries for SSO changes. Each public method picks an action id from the private
' enum, builds a message, and passes both to AuditCore, which hands them to g_Audit.AuditAction.
' Folder and user lists become comma-separated names through the ToString overrides of UserFolder
' and User.
Imports System.Linq
Imports MireVia.SSO.DomainModels

Namespace SSO.Helpers
    Public Class AuditHelper

        Public Sub AuditSsoEnabled()
            AuditCore(AuditActions.EnableSso,
                "VelriRen SSO has been enabled.")
        End Sub

        Public Sub AuditSsoDisabled()
            AuditCore(AuditActions.DisableSso,
                "VelriRen SSO was disabled.")
        End Sub

        Public Sub AuditFolderEnable(folders As IEnumerable(Of UserFolder))
            ' An empty folder list writes no entry. Note that the sequence is enumerated twice,
            ' once by Any and once by Join.
            If folders.Any() Then
                AuditCore(AuditActions.EnableFolders,
                    String.Format("The following user folders have been enabled for VelriRen SSO: {0}", String.Join(", ", folders)))
            End If
        End Sub

        Public Sub AuditFolderDisable(folders As IEnumerable(Of UserFolder))
            If folders.Any() Then
                AuditCore(AuditActions.DisableFolders,
                    String.Format("The following user folders have been disabled for VelriRen SSO: {0}", String.Join(", ", folders)))
            End If
        End Sub

        ''' <summary>
        ''' This method has no empty check, so moving zero users still writes an entry. The entry
        ''' then has an empty name list.
        ''' </summary>
        Public Sub AuditUserMove(users As IEnumerable(Of User), newFolder As UserFolder)
            ' Example: moving Ann and Bob to an enabled folder named Sales logs action 201 with
            ' "...moved to Sales and since the new folder is enabled for VelriRen SSO these users
            ' are enabled for VelriRen SSO: Ann, Bob".
            AuditCore(If(newFolder.IsEnabled, AuditHelper.AuditActions.EnableUsers, AuditHelper.AuditActions.DisableUsers),
                             String.Format("The following users were moved to {0} and since the new folder is {1} for VelriRen SSO these users are {1} for VelriRen SSO: {2}", newFolder.Name, If(newFolder.IsEnabled, "enabled", "disabled"), String.Join(", ", users)))
        End Sub
        Private Sub AuditCore(actionId As AuditActions, message As String)
            ' Every entry goes out with 0, Nothing and three empty strings for the remaining
            ' arguments. Only the message and the action id vary.
            g_Audit.AuditAction(message, actionId, 0, Nothing, "", "", "")
        End Sub

        ''' <summary>
        ''' These numbers are the action ids passed straight through to AuditAction.
        ''' </summary>
        Private Enum AuditActions
            EnableSso = 197
            DisableSso = 198
            EnableFolders = 199
            DisableFolders = 200
            EnableUsers = 201
            DisableUsers = 202
        End Enum
    End Class
End Namespace
