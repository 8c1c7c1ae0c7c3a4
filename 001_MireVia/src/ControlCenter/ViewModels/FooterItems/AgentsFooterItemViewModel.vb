' Keeps a footer count of computers current. The constructor subscribes to cache-update and
' retire-asset messages, then seeds Count from the cached computer list or queries the DAL. Both
' message handlers end in RefreshData, which awaits the DAL's computer count and assigns it to
' Count.
Imports MireVia.MessagingService.Events.DataEvents

Namespace ControlCenter.ViewModels.FooterItems
    Public Class AgentsFooterItemViewModel
        Inherits DataPointFooterItemViewModel

        Public Sub New(header As String, dal As IControlCenterDAL)
            MyBase.New(header, dal)

            MessageService.Register(Of CachedItemUpdatedEventMessage)(
                Me, Nothing, AddressOf HandleCachedItemUpdatedEventMessage)

            MessageService.Register(Of RetireAssetEventMessage)(
                Me, Nothing, AddressOf HandleRetiredAssetEventMessage)

            ' A Nothing or empty cache both start an asynchronous DAL query, so Count can stay 0
            ' until that await completes after the constructor has returned.
            If objCache.Computers Is Nothing OrElse
                objCache.Computers.Count = 0 Then
                RefreshData()
            Else
                Count = objCache.Computers.Count
            End If
        End Sub

        Private Sub HandleCachedItemUpdatedEventMessage(message As CachedItemUpdatedEventMessage)
            ' Only updates that list the Computers cache trigger a refresh; updates to other
            ' cached items are ignored.
            If message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.Computers) Then
                RefreshData()
            End If
        End Sub

        Private Sub HandleRetiredAssetEventMessage(message As RetireAssetEventMessage)
            RefreshData()
        End Sub

        Protected Overrides Async Sub RefreshData()
            Me.Count = Await ControlCenterDal.GetAllComputersCountAsync()
        End Sub
    End Class
End Namespace
