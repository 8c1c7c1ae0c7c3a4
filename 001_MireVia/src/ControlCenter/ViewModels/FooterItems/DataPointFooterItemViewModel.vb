' Shared base for footer items that show a single number. It stores the DAL for subclasses and
' exposes Count with a protected setter. It also gives access to the localization and messaging
' singletons, and provides an overridable RefreshData hook that subclasses use to reload Count.
Imports EvvaLin.Interfaces.Localization

Namespace ControlCenter.ViewModels.FooterItems
    Public MustInherit Class DataPointFooterItemViewModel
        Inherits FooterItemViewModelBase

        Private _count As Integer

        Public Sub New(header As String, dal As IControlCenterDAL)
            MyBase.New(header)
            ControlCenterDal = dal
        End Sub

        Protected Property ControlCenterDal As IControlCenterDAL

        Public Property Count As Integer
            Get
                Return _count
            End Get

            Protected Set(value As Integer)
                ' Routed through SetProperty so bound views are notified when Count changes,
                ' including when it is set from an awaited refresh.
                SetProperty(_count, value)
            End Set
        End Property

        Protected ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return Localization.LocalizationService.Instance
            End Get
        End Property

        ''' <summary>
        ''' Each access returns the shared messaging instance, so subscriptions made through it are
        ''' not owned by this object.
        ''' </summary>
        Protected ReadOnly Property MessageService As MessagingService.Interfaces.IMessagingService
            Get
                Return MessagingService.MessagingService.Instance
            End Get
        End Property

        ''' <summary>
        ''' Does nothing by default; subclasses override it to reload Count from the DAL.
        ''' </summary>
        Protected Overridable Sub RefreshData()
        End Sub
    End Class
End Namespace
