' Shows the number of locations in the footer. The count is seeded from the DAL's location cache
' and reloaded from the DAL on every cache-update message.
Imports MireVia.MessagingService.Events.DataEvents

Namespace ControlCenter.ViewModels.FooterItems
    Public Class LocationsFooterItemViewModel
        Inherits DataPointFooterItemViewModel

        Public Sub New(header As String, restDal As IControlCenterDAL)
            MyBase.New(header, restDal)
            MessageService.Register(Of CachedItemUpdatedEventMessage)(
                Me, Nothing, AddressOf HandleCachedItemUpdatedEventMessage)
            Count = ControlCenterDal.GetAllLocationsCache().Count()
            ' A cached count of 0 is treated as not loaded and triggers a DAL query.
            If Count = 0 Then RefreshData()
        End Sub

        ''' <summary>
        ''' Refreshes on any cache update, regardless of which cached items the message lists.
        ''' </summary>
        Private Sub HandleCachedItemUpdatedEventMessage(message As CachedItemUpdatedEventMessage)
            RefreshData()
        End Sub

        Protected Overrides Async Sub RefreshData()
            Me.Count = Await ControlCenterDal.GetAllLocationsCountAsync()
        End Sub
    End Class
End Namespace
