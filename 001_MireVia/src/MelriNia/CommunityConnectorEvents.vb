' CommunityConnector web service proxy: the version lookup OpenWindow calls, and the completion
' events and handler types the proxy files raise but do not declare (one per service operation).

Namespace MelriNia

    Partial Public Class CommunityConnector

        ' Latest Solution Center client release for an EvvaLin version (MMMmmm as one number);
        ' OpenWindow.MarketplaceExecutableVersionCheck compares it with the installed client.
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetLatestMarketplaceVersionByEvvaLinVersion", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLatestMarketplaceVersionByEvvaLinVersion(ByVal evvalinVersion As Integer) As VersionInfo
            Dim results() As Object = Me.Invoke("GetLatestMarketplaceVersionByEvvaLinVersion", New Object() {evvalinVersion})
            Return CType(results(0),VersionInfo)
        End Function

        Public Event CheckTableForColumnCompleted As CheckTableForColumnCompletedEventHandler

        Public Event CommentItemCompleted As CommentItemCompletedEventHandler

        Public Event FinishSessionCompleted As FinishSessionCompletedEventHandler

        Public Event GetArbitraryItemVersionByGuidAndChecksumCompleted As GetArbitraryItemVersionByGuidAndChecksumCompletedEventHandler

        Public Event GetCategoriesBySolutionCompleted As GetCategoriesBySolutionCompletedEventHandler

        Public Event GetCategoriesForSolutionSearchCompleted As GetCategoriesForSolutionSearchCompletedEventHandler

        Public Event GetCommunityItemActiveVersionCountCompleted As GetCommunityItemActiveVersionCountCompletedEventHandler

        Public Event GetCommunityItemAllOverlappingEvvaLinVersionsCompleted As GetCommunityItemAllOverlappingEvvaLinVersionsCompletedEventHandler

        Public Event GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsCompleted As GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsCompletedEventHandler

        Public Event GetCommunityItemCommentCompleted As GetCommunityItemCommentCompletedEventHandler

        Public Event GetCommunityItemCommentCountCompleted As GetCommunityItemCommentCountCompletedEventHandler

        Public Event GetCommunityItemCommentsCompleted As GetCommunityItemCommentsCompletedEventHandler

        Public Event GetCommunityItemDependenciesCompleted As GetCommunityItemDependenciesCompletedEventHandler

        Public Event GetCommunityItemOverallRatingCompleted As GetCommunityItemOverallRatingCompletedEventHandler

        Public Event GetCommunityItemRatingCompleted As GetCommunityItemRatingCompletedEventHandler

        Public Event GetCommunityItemVersionByChecksumCompleted As GetCommunityItemVersionByChecksumCompletedEventHandler

        Public Event GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsCompleted As GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsCompletedEventHandler

        Public Event GetCommunityItemsAllVersionsCompleted As GetCommunityItemsAllVersionsCompletedEventHandler

        Public Event GetDataTableCommunityItemRatingsCompleted As GetDataTableCommunityItemRatingsCompletedEventHandler

        Public Event GetDataTableCommunityItemsWithCommentsCompleted As GetDataTableCommunityItemsWithCommentsCompletedEventHandler

        Public Event GetGuidForIgniteSolutionCompleted As GetGuidForIgniteSolutionCompletedEventHandler

        Public Event GetSolutionDependenciesCompleted As GetSolutionDependenciesCompletedEventHandler

        Public Event Login2Completed As Login2CompletedEventHandler

        Public Event LoginCompleted As LoginCompletedEventHandler

        Public Event RateItemCompleted As RateItemCompletedEventHandler

        Public Event ResetTransactionsCompleted As ResetTransactionsCompletedEventHandler

        Public Event SaveItemUserUploadEndCompleted As SaveItemUserUploadEndCompletedEventHandler

        Public Event SearchSolutionsByNameCompleted As SearchSolutionsByNameCompletedEventHandler

        Public Event SetCultureCompleted As SetCultureCompletedEventHandler

        Public Event SetTransactionSetIdCompleted As SetTransactionSetIdCompletedEventHandler

    End Class

    Public Delegate Sub AddCategoryCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub AddCategoryToSolutionCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub AddCommunityItemCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub AddCommunityItemWithGuidCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub AddCommunitySimpleItemCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub AddDependencies2CompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub AddDependenciesCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub AddUpdateReportTemplateTypeCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub ApproveUploadedCommunityItemCompletedEventHandler(ByVal sender As Object, ByVal e As ApproveUploadedCommunityItemCompletedEventArgs)

    Public Delegate Sub CheckTableForColumnCompletedEventHandler(ByVal sender As Object, ByVal e As CheckTableForColumnCompletedEventArgs)

    Public Delegate Sub ClearCategoriesFromSolutionCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub ClearCategoryFromSolutionCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub ClearCommunityProbeCollectionTemplatesAndRulesCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub ClearCommunityProbeDetectionTemplatesAndRulesCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub ClearCommunityTemplatePropertiesCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub CommentItemCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub DeleteSolutionCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub FinishAdminSaveCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub FinishAdminSaveGetLastIDCompletedEventHandler(ByVal sender As Object, ByVal e As FinishAdminSaveGetLastIDCompletedEventArgs)

    Public Delegate Sub FinishSessionCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub GetArbitraryItemVersionByGuidAndChecksumCompletedEventHandler(ByVal sender As Object, ByVal e As GetArbitraryItemVersionByGuidAndChecksumCompletedEventArgs)

    Public Delegate Sub GetCategoriesBySolutionCompletedEventHandler(ByVal sender As Object, ByVal e As GetCategoriesBySolutionCompletedEventArgs)

    Public Delegate Sub GetCategoriesForSolutionSearchCompletedEventHandler(ByVal sender As Object, ByVal e As GetCategoriesForSolutionSearchCompletedEventArgs)

    Public Delegate Sub GetCommunityItemActiveVersionCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemActiveVersionCountCompletedEventArgs)

    Public Delegate Sub GetCommunityItemAllOverlappingEvvaLinVersionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemAllOverlappingEvvaLinVersionsCompletedEventArgs)

    Public Delegate Sub GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsCompletedEventArgs)

    Public Delegate Sub GetCommunityItemAllVersionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemAllVersionsCompletedEventArgs)

    Public Delegate Sub GetCommunityItemByGuidCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemByGuidCompletedEventArgs)

    Public Delegate Sub GetCommunityItemCommentCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemCommentCompletedEventArgs)

    Public Delegate Sub GetCommunityItemCommentCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemCommentCountCompletedEventArgs)

    Public Delegate Sub GetCommunityItemCommentsCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemCommentsCompletedEventArgs)

    Public Delegate Sub GetCommunityItemDependenciesCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemDependenciesCompletedEventArgs)

    Public Delegate Sub GetCommunityItemOverallRatingCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemOverallRatingCompletedEventArgs)

    Public Delegate Sub GetCommunityItemRatingCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemRatingCompletedEventArgs)

    Public Delegate Sub GetCommunityItemScriptSQL2CompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemScriptSQL2CompletedEventArgs)

    Public Delegate Sub GetCommunityItemScriptSQLCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemScriptSQLCompletedEventArgs)

    Public Delegate Sub GetCommunityItemSimpleAttemptByGuidCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemSimpleAttemptByGuidCompletedEventArgs)

    Public Delegate Sub GetCommunityItemSimpleByGuidCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemSimpleByGuidCompletedEventArgs)

    Public Delegate Sub GetCommunityItemSimpleNoGuidByGuidCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemSimpleNoGuidByGuidCompletedEventArgs)

    Public Delegate Sub GetCommunityItemVersionByChecksumCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemVersionByChecksumCompletedEventArgs)

    Public Delegate Sub GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsCompletedEventArgs)

    Public Delegate Sub GetCommunityItemsAll2CompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemsAll2CompletedEventArgs)

    Public Delegate Sub GetCommunityItemsAll3CompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemsAll3CompletedEventArgs)

    Public Delegate Sub GetCommunityItemsAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemsAllCompletedEventArgs)

    Public Delegate Sub GetCommunityItemsAllLatestVersionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemsAllLatestVersionsCompletedEventArgs)

    Public Delegate Sub GetCommunityItemsAllVersionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemsAllVersionsCompletedEventArgs)

    Public Delegate Sub GetCommunityItemsByType2CompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemsByType2CompletedEventArgs)

    Public Delegate Sub GetCommunityItemsByTypeCompletedEventHandler(ByVal sender As Object, ByVal e As GetCommunityItemsByTypeCompletedEventArgs)

    Public Delegate Sub GetDataTableCommunityDependenciesCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTableCommunityDependenciesCompletedEventArgs)

    Public Delegate Sub GetDataTableCommunityFileDownloadsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTableCommunityFileDownloadsCompletedEventArgs)

    Public Delegate Sub GetDataTableCommunityFilesCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTableCommunityFilesCompletedEventArgs)

    Public Delegate Sub GetDataTableCommunityIdsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTableCommunityIdsCompletedEventArgs)

    Public Delegate Sub GetDataTableCommunityItemRatingsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTableCommunityItemRatingsCompletedEventArgs)

    Public Delegate Sub GetDataTableCommunityItemTypes2CompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTableCommunityItemTypes2CompletedEventArgs)

    Public Delegate Sub GetDataTableCommunityItemTypesCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTableCommunityItemTypesCompletedEventArgs)

    Public Delegate Sub GetDataTableCommunityItemsWithCommentsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTableCommunityItemsWithCommentsCompletedEventArgs)

    Public Delegate Sub GetDataTableCommunityOldItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTableCommunityOldItemsCompletedEventArgs)

    Public Delegate Sub GetDataTableCommunityPreviewPicCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTableCommunityPreviewPicCompletedEventArgs)

    Public Delegate Sub GetDataTableCommunityPreviewPicsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTableCommunityPreviewPicsCompletedEventArgs)

    Public Delegate Sub GetDataTableCommunitySpecialGroupRequiredItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTableCommunitySpecialGroupRequiredItemsCompletedEventArgs)

    Public Delegate Sub GetDataTableCommunitySpecialGroupsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTableCommunitySpecialGroupsCompletedEventArgs)

    Public Delegate Sub GetDatasetWithColumnsOrderByGroupByCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatasetWithColumnsOrderByGroupByCompletedEventArgs)

    Public Delegate Sub GetDatasetWithFilterAndColumnsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatasetWithFilterAndColumnsCompletedEventArgs)

    Public Delegate Sub GetDatasetWithFilterCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatasetWithFilterCompletedEventArgs)

    Public Delegate Sub GetGuidForIgniteSolutionCompletedEventHandler(ByVal sender As Object, ByVal e As GetGuidForIgniteSolutionCompletedEventArgs)

    Public Delegate Sub GetNewItemVersionByTableCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewItemVersionByTableCompletedEventArgs)

    Public Delegate Sub GetNewItemVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewItemVersionCompletedEventArgs)

    Public Delegate Sub GetRowCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetRowCountCompletedEventArgs)

    Public Delegate Sub GetRowCountWithFilterCompletedEventHandler(ByVal sender As Object, ByVal e As GetRowCountWithFilterCompletedEventArgs)

    Public Delegate Sub GetScalarValueCompletedEventHandler(ByVal sender As Object, ByVal e As GetScalarValueCompletedEventArgs)

    Public Delegate Sub GetSolutionDependenciesCompletedEventHandler(ByVal sender As Object, ByVal e As GetSolutionDependenciesCompletedEventArgs)

    Public Delegate Sub GetSolutionDetailsByGuidAndItemVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GetSolutionDetailsByGuidAndItemVersionCompletedEventArgs)

    Public Delegate Sub GetSolutionGuidsByCategoryGuidCompletedEventHandler(ByVal sender As Object, ByVal e As GetSolutionGuidsByCategoryGuidCompletedEventArgs)

    Public Delegate Sub GetUploadedItemChecksumsCompletedEventHandler(ByVal sender As Object, ByVal e As GetUploadedItemChecksumsCompletedEventArgs)

    Public Delegate Sub GetUploadedItemsApprovedWithoutDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetUploadedItemsApprovedWithoutDataCompletedEventArgs)

    Public Delegate Sub GetUploadedItemsAwaitingApprovalWithoutDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetUploadedItemsAwaitingApprovalWithoutDataCompletedEventArgs)

    Public Delegate Sub GetUploadedItemsRejectedWithoutDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetUploadedItemsRejectedWithoutDataCompletedEventArgs)

    Public Delegate Sub Login2CompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub LoginCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub RateItemCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub RejectUploadedCommunityItemCompletedEventHandler(ByVal sender As Object, ByVal e As RejectUploadedCommunityItemCompletedEventArgs)

    Public Delegate Sub ResetTransactionsCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub RetireCommunityItemCompletedEventHandler(ByVal sender As Object, ByVal e As RetireCommunityItemCompletedEventArgs)

    Public Delegate Sub SaveCommunityItemFileLibraryCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveCommunityProbeCollectionRuleCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveCommunityProbeCollectionTemplateCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveCommunityProbeDetectionRuleCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveCommunityProbeDetectionTemplateCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveCommunityProbeDeviceCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveCommunityReportCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveCommunityScriptCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveCommunityTemplateCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveCommunityTemplatePropertyCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveCommunityToolCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveItemDefinitionEndCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveItemDependencyEndCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveItemFileEndCompletedEventHandler(ByVal sender As Object, ByVal e As SaveItemFileEndCompletedEventArgs)

    Public Delegate Sub SaveItemPluginEndCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SaveItemUserUploadEndCompletedEventHandler(ByVal sender As Object, ByVal e As SaveItemUserUploadEndCompletedEventArgs)

    Public Delegate Sub SaveItemViewEndCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SavePreviewPictureEndCompletedEventHandler(ByVal sender As Object, ByVal e As SavePreviewPictureEndCompletedEventArgs)

    Public Delegate Sub SaveSolutionDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SearchSolutionsByNameCompletedEventHandler(ByVal sender As Object, ByVal e As SearchSolutionsByNameCompletedEventArgs)

    Public Delegate Sub SetCommunityItemChecksumCurrentCompletedEventHandler(ByVal sender As Object, ByVal e As SetCommunityItemChecksumCurrentCompletedEventArgs)

    Public Delegate Sub SetCommunityItemChecksumOldCompletedEventHandler(ByVal sender As Object, ByVal e As SetCommunityItemChecksumOldCompletedEventArgs)

    Public Delegate Sub SetCultureCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub SetSpecialGroupRequiredItemsCompletedEventHandler(ByVal sender As Object, ByVal e As SetSpecialGroupRequiredItemsCompletedEventArgs)

    Public Delegate Sub SetTransactionSetIdCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub StartGetUploadedItemChunkedDownloadCompletedEventHandler(ByVal sender As Object, ByVal e As StartGetUploadedItemChunkedDownloadCompletedEventArgs)

    Public Delegate Sub UpdateCommunityItemCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub UpdateCommunitySimpleItemAttemptByGuidCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub UpdateCommunitySimpleItemCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    Public Delegate Sub UploadImageDataCompletedEventHandler(ByVal sender As Object, ByVal e As UploadImageDataCompletedEventArgs)

End Namespace
