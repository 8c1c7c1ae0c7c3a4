' Declares a set of public events on CommunityConnector, a SOAP-over-HTTP web service client built
' on SoapHttpClientProtocol. There is one event for each named operation, from item updates and
' category edits to approval, checksum and data-table queries. Because the class is Partial, these
' declarations merge at compile time with the other parts of CommunityConnector in the MelriNia
' namespace. The members shown hold no state and impose no call order. Each event takes its own
' delegate type, which fixes the parameters that every handler must accept.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MelriNia
    
    Partial Public Class CommunityConnector
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Under Visual Basic rules, only code inside CommunityConnector, including its other
        ''' partial parts, can raise this event. Outside code can only attach or detach handlers,
        ''' through AddHandler, RemoveHandler, or a WithEvents field with a Handles clause.
        ''' </summary>
        Public Event UpdateCommunitySimpleItemCompleted As UpdateCommunitySimpleItemCompletedEventHandler
        
        ''' <summary>
        ''' This is a separate member from UpdateCommunitySimpleItemCompleted, so a handler attached
        ''' to one event is not called when the other is raised.
        ''' </summary>
        Public Event UpdateCommunitySimpleItemAttemptByGuidCompleted As UpdateCommunitySimpleItemAttemptByGuidCompletedEventHandler
        
        Public Event AddCommunitySimpleItemCompleted As AddCommunitySimpleItemCompletedEventHandler
        
        ''' <summary>
        ''' Each event is declared with an explicit delegate type, so a handler's parameter list
        ''' must match AddCategoryCompletedEventHandler exactly or the AddHandler call will not
        ''' compile.
        ''' </summary>
        Public Event AddCategoryCompleted As AddCategoryCompletedEventHandler
        
        ''' <summary>
        ''' The plural and singular clear events are independent, so subscribing to
        ''' ClearCategoriesFromSolutionCompleted gives no notice of
        ''' ClearCategoryFromSolutionCompleted.
        ''' </summary>
        Public Event ClearCategoriesFromSolutionCompleted As ClearCategoriesFromSolutionCompletedEventHandler
        
        Public Event ClearCategoryFromSolutionCompleted As ClearCategoryFromSolutionCompletedEventHandler
        
        Public Event AddCategoryToSolutionCompleted As AddCategoryToSolutionCompletedEventHandler
        
        Public Event SaveSolutionDetailsCompleted As SaveSolutionDetailsCompletedEventHandler
        
        ''' <summary>
        ''' Changing the signature of GetSolutionDetailsByGuidAndItemVersionCompletedEventHandler
        ''' changes what every subscriber to this event must accept.
        ''' </summary>
        Public Event GetSolutionDetailsByGuidAndItemVersionCompleted As GetSolutionDetailsByGuidAndItemVersionCompletedEventHandler
        
        Public Event GetSolutionGuidsByCategoryGuidCompleted As GetSolutionGuidsByCategoryGuidCompletedEventHandler
        
        Public Event DeleteSolutionCompleted As DeleteSolutionCompletedEventHandler
        
        Public Event UploadImageDataCompleted As UploadImageDataCompletedEventHandler
        
        Public Event SaveCommunityTemplateCompleted As SaveCommunityTemplateCompletedEventHandler
        
        Public Event ClearCommunityTemplatePropertiesCompleted As ClearCommunityTemplatePropertiesCompletedEventHandler
        
        Public Event SaveCommunityTemplatePropertyCompleted As SaveCommunityTemplatePropertyCompletedEventHandler
        
        Public Event SaveItemViewEndCompleted As SaveItemViewEndCompletedEventHandler
        
        Public Event FinishAdminSaveCompleted As FinishAdminSaveCompletedEventHandler
        
        ''' <summary>
        ''' FinishAdminSaveGetLastIDCompleted sits beside FinishAdminSaveCompleted as its own event,
        ''' so code waiting on one will not observe the other.
        ''' </summary>
        Public Event FinishAdminSaveGetLastIDCompleted As FinishAdminSaveGetLastIDCompletedEventHandler
        
        Public Event AddCommunityItemCompleted As AddCommunityItemCompletedEventHandler
        
        Public Event AddCommunityItemWithGuidCompleted As AddCommunityItemWithGuidCompletedEventHandler
        
        Public Event UpdateCommunityItemCompleted As UpdateCommunityItemCompletedEventHandler
        
        Public Event GetNewItemVersionCompleted As GetNewItemVersionCompletedEventHandler
        
        ''' <summary>
        ''' The ByTable variant has its own delegate type, distinct from the one used by
        ''' GetNewItemVersionCompleted.
        ''' </summary>
        Public Event GetNewItemVersionByTableCompleted As GetNewItemVersionByTableCompletedEventHandler
        
        Public Event SavePreviewPictureEndCompleted As SavePreviewPictureEndCompletedEventHandler
        
        Public Event GetUploadedItemChecksumsCompleted As GetUploadedItemChecksumsCompletedEventHandler
        
        ''' <summary>
        ''' The awaiting-approval, rejected and approved listings each have their own event, so a
        ''' caller interested in all three must subscribe three times.
        ''' </summary>
        Public Event GetUploadedItemsAwaitingApprovalWithoutDataCompleted As GetUploadedItemsAwaitingApprovalWithoutDataCompletedEventHandler
        
        Public Event GetUploadedItemsRejectedWithoutDataCompleted As GetUploadedItemsRejectedWithoutDataCompletedEventHandler
        
        Public Event GetUploadedItemsApprovedWithoutDataCompleted As GetUploadedItemsApprovedWithoutDataCompletedEventHandler
        
        Public Event StartGetUploadedItemChunkedDownloadCompleted As StartGetUploadedItemChunkedDownloadCompletedEventHandler
        
        Public Event ApproveUploadedCommunityItemCompleted As ApproveUploadedCommunityItemCompletedEventHandler
        
        Public Event RejectUploadedCommunityItemCompleted As RejectUploadedCommunityItemCompletedEventHandler
        
        Public Event SetCommunityItemChecksumCurrentCompleted As SetCommunityItemChecksumCurrentCompletedEventHandler
        
        Public Event RetireCommunityItemCompleted As RetireCommunityItemCompletedEventHandler
        
        Public Event SetSpecialGroupRequiredItemsCompleted As SetSpecialGroupRequiredItemsCompletedEventHandler
        
        Public Event SetCommunityItemChecksumOldCompleted As SetCommunityItemChecksumOldCompletedEventHandler
        
        Public Event AddDependenciesCompleted As AddDependenciesCompletedEventHandler
        
        ''' <summary>
        ''' AddDependencies2Completed and AddDependenciesCompleted are unrelated members despite the
        ''' shared stem. Renaming or removing either one breaks any Handles clause that names it.
        ''' </summary>
        Public Event AddDependencies2Completed As AddDependencies2CompletedEventHandler
        
        Public Event GetCommunityItemByGuidCompleted As GetCommunityItemByGuidCompletedEventHandler
        
        Public Event GetCommunityItemsByType2Completed As GetCommunityItemsByType2CompletedEventHandler
        
        Public Event GetCommunityItemsByTypeCompleted As GetCommunityItemsByTypeCompletedEventHandler
        
        Public Event GetCommunityItemsAll2Completed As GetCommunityItemsAll2CompletedEventHandler
        
        ''' <summary>
        ''' The numbered GetCommunityItemsAll events (plain, 2 and 3) and
        ''' GetCommunityItemsAllLatestVersionsCompleted are four separate events, each with its own
        ''' delegate type.
        ''' </summary>
        Public Event GetCommunityItemsAll3Completed As GetCommunityItemsAll3CompletedEventHandler
        
        Public Event GetCommunityItemsAllLatestVersionsCompleted As GetCommunityItemsAllLatestVersionsCompletedEventHandler
        
        Public Event GetCommunityItemsAllCompleted As GetCommunityItemsAllCompletedEventHandler
        
        ''' <summary>
        ''' The GetDataTable events follow the same pattern as the events above: a public event
        ''' paired with a dedicated handler delegate type.
        ''' </summary>
        Public Event GetDataTableCommunityOldItemsCompleted As GetDataTableCommunityOldItemsCompletedEventHandler
        
        Public Event GetDataTableCommunityIdsCompleted As GetDataTableCommunityIdsCompletedEventHandler
        
        Public Event GetDataTableCommunityPreviewPicsCompleted As GetDataTableCommunityPreviewPicsCompletedEventHandler
        
        Public Event GetDataTableCommunityPreviewPicCompleted As GetDataTableCommunityPreviewPicCompletedEventHandler
        
        Public Event GetDataTableCommunityFileDownloadsCompleted As GetDataTableCommunityFileDownloadsCompletedEventHandler
        
        Public Event GetDataTableCommunityItemTypes2Completed As GetDataTableCommunityItemTypes2CompletedEventHandler
        
        Public Event GetDataTableCommunityItemTypesCompleted As GetDataTableCommunityItemTypesCompletedEventHandler
        
        Public Event GetDataTableCommunityDependenciesCompleted As GetDataTableCommunityDependenciesCompletedEventHandler
        
        Public Event GetDataTableCommunitySpecialGroupsCompleted As GetDataTableCommunitySpecialGroupsCompletedEventHandler
        
        ''' <summary>
        ''' This is the last event in this part of the class. Any new operation event added to this
        ''' part needs a matching delegate type that is visible from the MelriNia namespace.
        ''' </summary>
        Public Event GetDataTableCommunitySpecialGroupRequiredItemsCompleted As GetDataTableCommunitySpecialGroupRequiredItemsCompletedEventHandler
        
    End Class
    
End Namespace
