' Shows the number of clients in the footer. The count is seeded from the DAL's client cache and
' reloaded from the DAL whenever a cache-update message arrives.
Imports MireVia.MessagingService.Events.DataEvents

Namespace ControlCenter.ViewModels.FooterItems
    Public Class ClientsFooterItemViewModel
        Inherits DataPointFooterItemViewModel

        Public Sub New(header As String, restDal As IControlCenterDAL)
            MyBase.New(header, restDal)
            MessageService.Register(Of CachedItemUpdatedEventMessage)(
                Me, Nothing, AddressOf HandleCachedItemUpdatedEventMessage)
            Count = ControlCenterDal.GetAllClientsCache().Count()
            ' A cached count of 0 is treated as not loaded and triggers a DAL query; otherwise the
            ' cached count stands until a message arrives.
            If Count = 0 Then RefreshData()
        End Sub

        ''' <summary>
        ''' Unlike the computers footer item, this refreshes on every cache update, whatever items
        ''' the message lists.
        ''' </summary>
        Private Sub HandleCachedItemUpdatedEventMessage(message As CachedItemUpdatedEventMessage)
            RefreshData()
        End Sub

        Protected Overrides Async Sub RefreshData()
            Me.Count = Await ControlCenterDal.GetAllClientsCountAsync()
        End Sub
    End Class
End Namespace
