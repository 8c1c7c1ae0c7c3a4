' Client proxy for the CommunityConnector SOAP service: the class derives from
' SoapHttpClientProtocol, so its endpoint, credentials and HTTP transport are those of the base
' class. The constructor reads the endpoint from the application settings. The shadowing Url and
' UseDefaultCredentials properties share one private flag. Through it, default credentials that
' were switched on automatically for a local endpoint are switched off again when the endpoint
' moves elsewhere, while a value the caller set itself is left alone. The long run of
' SendOrPostCallback fields and the Completed events give named slots for asynchronous operations.
' The class attributes bind it to the CommunityConnectorSoap binding, let the debugger step over
' its members, and tell XmlSerializer to accept Object arrays.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MelriNia
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="CommunityConnectorSoap", [Namespace]:="http//localhost/CommunityConnector/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Object())) _
    >  _
    Partial Public Class CommunityConnector
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Every OperationCompleted field from here down to the credentials flag is a
        ''' SendOrPostCallback, the delegate shape with one Object state argument that
        ''' SynchronizationContext.Post accepts. A completion can therefore be handed back to the
        ''' caller's context. For the events declared further down, the name is the field name with
        ''' OperationCompleted shortened to Completed.
        ''' </summary>
        Private GetDatasetWithColumnsOrderByGroupByOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemScriptSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemScriptSQL2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemSimpleNoGuidByGuidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemSimpleByGuidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemSimpleAttemptByGuidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemAllVersionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemsAllVersionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemActiveVersionCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemVersionByChecksumOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemAllOverlappingEvvaLinVersionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemDependenciesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckTableForColumnOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCategoriesBySolutionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSolutionDependenciesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SearchSolutionsByNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCategoriesForSolutionSearchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetArbitraryItemVersionByGuidAndChecksumOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetGuidForIgniteSolutionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveItemUserUploadEndOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RateItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CommentItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemRatingOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemOverallRatingOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemCommentsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemCommentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableCommunityItemRatingsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableCommunityItemsWithCommentsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemCommentCountOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Login and Login2 have separate slots, so a callback stored for one of them is never
        ''' shared with the other.
        ''' </summary>
        Private LoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Login2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private FinishSessionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetCultureOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ResetTransactionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetTransactionSetIdOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Each step of the chunked transfers has its own slot, so the start, chunk and end
        ''' operations of one transfer keep separate callbacks.
        ''' </summary>
        Private StartChunkedUploadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadChunkOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StartChunkedDownloadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StartChunkedDownloadOfUploadedItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadChunkOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EndChunkedDownloadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLatestMarketplaceVersionByEvvaLinVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLatestMarketplaceVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsFileMD5BlacklistedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCommunityAlertTemplateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ClearCommunityAlertTemplateDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCommunityAlertTemplateDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCommunityToolOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveItemDefinitionEndOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveItemDependencyEndOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveItemFileEndOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCommunityItemFileLibraryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveItemPluginEndOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCommunityProbeDeviceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ClearCommunityProbeDetectionTemplatesAndRulesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCommunityProbeDetectionTemplateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCommunityProbeDetectionRuleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ClearCommunityProbeCollectionTemplatesAndRulesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCommunityProbeCollectionTemplateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCommunityProbeCollectionRuleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCommunityReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddUpdateReportTemplateTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCommunityScriptOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateCommunitySimpleItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateCommunitySimpleItemAttemptByGuidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddCommunitySimpleItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddCategoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ClearCategoriesFromSolutionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ClearCategoryFromSolutionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddCategoryToSolutionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveSolutionDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSolutionDetailsByGuidAndItemVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSolutionGuidsByCategoryGuidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteSolutionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadImageDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCommunityTemplateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ClearCommunityTemplatePropertiesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCommunityTemplatePropertyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveItemViewEndOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FinishAdminSaveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FinishAdminSaveGetLastIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddCommunityItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddCommunityItemWithGuidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateCommunityItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNewItemVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNewItemVersionByTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SavePreviewPictureEndOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUploadedItemChecksumsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUploadedItemsAwaitingApprovalWithoutDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUploadedItemsRejectedWithoutDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUploadedItemsApprovedWithoutDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StartGetUploadedItemChunkedDownloadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ApproveUploadedCommunityItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RejectUploadedCommunityItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetCommunityItemChecksumCurrentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RetireCommunityItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetSpecialGroupRequiredItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetCommunityItemChecksumOldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddDependenciesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddDependencies2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemByGuidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemsByType2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemsByTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemsAll2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemsAll3OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemsAllLatestVersionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCommunityItemsAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableCommunityOldItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableCommunityIdsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableCommunityPreviewPicsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableCommunityPreviewPicOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableCommunityFileDownloadsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableCommunityItemTypes2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableCommunityItemTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableCommunityDependenciesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableCommunitySpecialGroupsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableCommunitySpecialGroupRequiredItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableCommunityFilesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRowCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRowCountWithFilterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetScalarValueOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDatasetWithFilterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' None of these fields has an initializer, so each one starts as Nothing until something
        ''' assigns it a delegate.
        ''' </summary>
        Private GetDatasetWithFilterAndColumnsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Stays False only while UseDefaultCredentials holds the value the constructor chose for a
        ''' local endpoint. The constructor sets it True when the starting endpoint is not local,
        ''' and any assignment through this class's UseDefaultCredentials setter also sets it True.
        ''' Once it is True, the Url setter leaves credentials untouched for the rest of the
        ''' instance's life.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowing setter below. That check is made against
            ' the base class's starting Url, before the flag has been given a value. The endpoint
            ' itself is read from the settings object each time an instance is created.
            Me.Url = Global.MireVia.My.MySettings.Default.MireVia_MelriNia_CommunityConnector
            ' The configured endpoint decides the credential mode. A local-file-system endpoint
            ' gets default credentials, marked as automatic. Any other endpoint leaves the base
            ' class's credential setting alone and is marked explicit.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Me.UseDefaultCredentials on the previous line goes through the shadowing setter,
                ' which sets the flag True, so it has to be reset here afterwards. Swapping these
                ' two lines would leave the flag True, and the Url setter would then never clear
                ' the automatic credentials.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Marking the credentials explicit here means a later move to any Url cannot
                ' change UseDefaultCredentials behind the caller's back.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows, not Overrides: this credential logic runs only when the proxy is used through a
        ''' CommunityConnector reference. Code that holds it as a SoapHttpClientProtocol reaches the
        ''' base Url directly and skips the check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The old endpoint is read before the new one is stored below, so the test
                ' compares old with new. Example: built against a local endpoint (credentials
                ' True, flag False), then Url set to a non-local address; all three conditions
                ' hold and credentials become False. If the caller had set UseDefaultCredentials
                ' itself, the flag is True and nothing changes. A move from one local endpoint to
                ' another also keeps them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes MyBase rather than Me so the flag stays False, because going through
                    ' the shadowing setter would record the value as caller-chosen. After this the
                    ' old Url is non-local, so moving back to a local endpoint later does not
                    ' switch default credentials on again.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored last, after the credential decision that needed the previous value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadowed so that every assignment made through this class is recorded as the caller's
        ''' choice, while reads pass straight through to the base property.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Set even when the new value equals the current one. Any assignment here,
                ' including the constructor's own, therefore turns off the Url setter's automatic
                ' clearing until the constructor resets the flag.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each event has its own handler delegate type, so a subscriber receives the argument type
        ''' of that operation only. The events pair by name with the callback fields above.
        ''' </summary>
        Public Event GetDatasetWithColumnsOrderByGroupByCompleted As GetDatasetWithColumnsOrderByGroupByCompletedEventHandler
        
        Public Event GetCommunityItemScriptSQLCompleted As GetCommunityItemScriptSQLCompletedEventHandler
        
        Public Event GetCommunityItemScriptSQL2Completed As GetCommunityItemScriptSQL2CompletedEventHandler
        
        ''' <summary>
        ''' The NoGuid, plain and Attempt lookups by Guid are separate events, so a handler attached
        ''' to one of them is not called when another completes.
        ''' </summary>
        Public Event GetCommunityItemSimpleNoGuidByGuidCompleted As GetCommunityItemSimpleNoGuidByGuidCompletedEventHandler
        
        Public Event GetCommunityItemSimpleByGuidCompleted As GetCommunityItemSimpleByGuidCompletedEventHandler
        
        Public Event GetCommunityItemSimpleAttemptByGuidCompleted As GetCommunityItemSimpleAttemptByGuidCompletedEventHandler
        
        ''' <summary>
        ''' Attaching a handler here does not affect GetCommunityItemsAllVersions, whose callback
        ''' field is separate despite the similar name.
        ''' </summary>
        Public Event GetCommunityItemAllVersionsCompleted As GetCommunityItemAllVersionsCompletedEventHandler
        
    End Class
    
End Namespace
