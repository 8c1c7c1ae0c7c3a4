Imports IxbeDor
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Services.WindowService
Imports IxbeDor.Services.WindowService.Interfaces

Namespace ControlCenter.ViewModels.Dataviews
    ''' <summary>
    ''' Base for grids that redraw their items when ID display is toggled. It also owns a window
    ''' service for dialogs.
    ''' </summary>
    Public Class BaseGridControlViewModel(Of T)
        Inherits GridControlViewModel(Of T)
        Implements IWindowServiceProvider

        ''' <summary>
        ''' Every optional argument is passed unchanged to the base; the defaults give a column menu
        ''' with sort ascending and descending only, multi-select on, a collapsible search and no
        ''' infinite scrolling.
        ''' </summary>
        Public Sub New(ByVal guid As Guid,
                               Optional ByVal columns As IEnumerable(Of GridColumn) = Nothing,
                               Optional ByVal columnMenuItems As IxbeDor.Controls.GridControl.Enums.ColumnMenuItem = (IxbeDor.Controls.GridControl.Enums.ColumnMenuItem.SortAscending Or IxbeDor.Controls.GridControl.Enums.ColumnMenuItem.SortDescending),
                               Optional ByVal allowMultiSelect As Boolean = True,
                               Optional ByVal cellViewFinderFactory As Services.ViewFinder.Interfaces.IViewFinderFactory(Of String) = Nothing,
                               Optional ByVal isSearchCollapsable As Boolean = True,
                               Optional ByVal infiniteScrolling As Boolean = False)
            MyBase.New(guid, columns, columnMenuItems, allowMultiSelect, cellViewFinderFactory, isSearchCollapsable, infiniteScrolling)
            ' The subscription is held by the shared messaging instance under Me and lasts until
            ' Dispose(True) deregisters it.
            MessagingService.MessagingService.Instance.Register(Of MessagingService.Events.DataEvents.ShowIdsChangedEventMessage)(Me, Nothing, AddressOf HandleShowIdsChangedEventMessage)
            ' Windows opened through this service are parented to the control center.
            WindowService.SetParent(objControlCenter)
        End Sub

        ''' <summary>
        ''' The message's contents are ignored, so every ShowIds toggle causes the same refresh.
        ''' </summary>
        Private Sub HandleShowIdsChangedEventMessage(ByVal message As MessagingService.Events.DataEvents.ShowIdsChangedEventMessage)
            OnItemDisplayChanged()
        End Sub

        ''' <summary>
        ''' The base is disposed first, and deregistration happens only on the disposing path, not
        ''' when disposing is False.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            MyBase.Dispose(disposing)

            ' Stops ShowIds messages from reaching a disposed grid.
            If disposing Then
                MessagingService.MessagingService.Instance.Deregister(Me)
            End If
        End Sub

        ''' <summary>
        ''' In VB this initializer runs right after MyBase.New returns, so the service already
        ''' exists when the constructor calls SetParent.
        ''' </summary>
        Private ReadOnly _windowService As New WindowService

        ''' <summary>
        ''' The interface member returns this grid's single service instance, typed as
        ''' IWindowService.
        ''' </summary>
        Public ReadOnly Property WindowService As Services.WindowService.Interfaces.IWindowService Implements IWindowServiceProvider.WindowService
            Get
                Return _windowService
            End Get
        End Property
    End Class
End Namespace
