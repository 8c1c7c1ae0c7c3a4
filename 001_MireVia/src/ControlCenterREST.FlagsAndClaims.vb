' Reads feature flags and reads or updates which web-extension claims a user class holds, by
' delegating to repositories behind IControlCenterDAL. The claims read wraps a user class's
' extension list in a UserClassClaimsListing. The update reduces the edited extensions to a
' request that carries only assigned claim type ids, sends it, and returns the repository's reply
' in the same listing shape.
Imports EvvaLin.Models
Imports EvvaLin.Models.TemporaryApiContracts.WebExtensions
Imports EvvaLin.Repositories
Imports Newtonsoft.Json.Linq

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL
    Public Async Function GetAllFeatureFlagsAsync() As Task(Of IEnumerable(Of FeatureFlag)) Implements IControlCenterDAL.GetAllFeatureFlagsAsync
        Return Await _featureFlagRepo.GetAllAsync(New RepositoryQueryOptions())
    End Function

    Public Async Function GetUserClassClaimsListingAsync(userClassId As Integer) As Task(Of UserClassClaimsListing) Implements IControlCenterDAL.GetUserClassClaimsListingAsync

        Dim queryOptions = New RepositoryQueryOptions With {.PageSize = -1}

        Dim toRet = New UserClassClaimsListing() With {
                .UserClassId = userClassId}

        toRet.UserClassWebExtensionList = (Await UserClassWebExtensionViewModelRepo.GetUserClassWebExtensionListAsync(userClassId, queryOptions)).ToList()

        Return toRet

    End Function

    Public Async Function UpdateUserClassClaimsListingAsync(entities As IEnumerable(Of UserClassWebExtension), userClassId As Integer) As Task(Of UserClassClaimsListing) Implements IControlCenterDAL.UpdateUserClassClaimsListingAsync

        Dim requestObj = New UserClassWebExtensionRequest With {
            .AssignedExtensionList = New List(Of AssignedWebExtension)()
        }

        For Each extension As UserClassWebExtension In entities
            ' If ExtensionClaimList is Nothing, selected becomes Nothing and the extension is
            ' skipped. For example, an extension with claim A assigned and claim B unassigned
            ' contributes only A's ExtensionClaimTypeId.
            Dim selected = extension.ExtensionClaimList?.Where(Function(assigned) assigned.IsAssigned)? _
                               .Select(Function(claim) claim.ExtensionClaimTypeId)
            If selected IsNot Nothing AndAlso selected.Any() Then
                Dim assignedExtension = New AssignedWebExtension() With {
                    .WebExtensionId = extension.WebExtensionId,
                    .AssignedClaimIdList = selected.ToList()
                }
                requestObj.AssignedExtensionList.Add(assignedExtension)
            End If
        Next

        ' When no extension has an assigned claim, the request sends Nothing instead of an empty
        ' list.
        If Not requestObj.AssignedExtensionList.Any() Then
            requestObj.AssignedExtensionList = Nothing
        End If

        Dim toRet = New UserClassClaimsListing() With {
            .UserClassId = userClassId
        }

        ' The returned listing is built from the repository's response, not from the entities
        ' passed in.
        toRet.UserClassWebExtensionList = (Await UserClassWebExtensionViewModelRepo.SendUserClassWebExtensionRequestAsync(requestObj, userClassId, New RepositoryUpdateOptions())).ToList()

        Return toRet

    End Function

End Class
