' Declares one minimized-state view model per computer-screen data tile. Each is a subclass of
' ComputerScreenMinimizedDataTileViewModelBase that adds no members of its own. Every constructor
' passes the computer info, unit-of-work factory and dialog service straight to the base in the
' same order, so all state and behavior of a minimized tile live in the base class. An owning tile
' view model creates the minimized form that belongs to it. NetworkDataTileViewModel and
' NetworkProbeDataTileViewModelNEW each build theirs on the first read of MinimizedViewModel and
' then reuse that same instance.
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses

Namespace ComputerScreen.ViewModels.Tiles.Data.Minimized

    ''' <summary>
    ''' Like every class here, it holds no fields of its own, so two instances differ only by what
    ''' the base builds from the three constructor arguments.
    ''' </summary>
    Public Class StartupMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        ''' <summary>
        ''' The arguments are forwarded unchanged and nothing is checked here, so handling a missing
        ''' computer info, factory or dialog service is left to the base constructor.
        ''' </summary>
        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

    End Class

    Public Class SoftwareMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

    End Class

    Public Class RolesMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class EffectivePolicyMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class ScriptsMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class ProcessesMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class ServicesMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class LogsMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class SelfCollectionMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class AgentStatusMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class PatchingMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class AntivirusMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class SystemMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class HardwareMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class StorageMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class TicketsMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

    End Class

    Public Class AlertsMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class CommandsMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class ExtraDataFieldsMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    Public Class MonitorsMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    ''' <summary>
    ''' NetworkDataTileViewModel creates this type once, on the first read of its MinimizedViewModel
    ''' property, and returns that same instance afterwards.
    ''' </summary>
    Public Class NetworkMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class

    ''' <summary>
    ''' NetworkProbeDataTileViewModelNEW creates this type lazily in its MinimizedViewModel getter,
    ''' passing the tile's own computer info, factory and dialog service.
    ''' </summary>
    Public Class NetworkProbeMinimizedDataTileViewModel
        Inherits ComputerScreenMinimizedDataTileViewModelBase
        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
    End Class
End Namespace
