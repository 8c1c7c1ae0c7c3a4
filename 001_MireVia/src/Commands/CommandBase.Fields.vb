Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.MessagingService.Interfaces

Namespace Commands
    ''' <summary>
    ''' The services a command is built with (CommandRegistry builds them through IoC): the
    ''' subclasses' constructors set the ones they take and their Execute uses them.
    ''' </summary>
    Partial Public MustInherit Class CommandBase

        ''' <summary>The data access of the session (ControlCenterDAL, or ControlCenterREST over the web).</summary>
        Protected _dal As IControlCenterDAL
        ''' <summary>A database connection of the session (objdbMain) for the commands that query directly.</summary>
        Protected _db As db
        ''' <summary>Shows the confirmations and modal views.</summary>
        Protected _windowService As IWindowService
        ''' <summary>Opens the console's windows (frmOutput, frmLocation ...).</summary>
        Protected _windowOpener As ControlCenter.IOpenWindow
        ''' <summary>The bus the command publishes its object events and remote commands on.</summary>
        Protected _messagingService As IMessagingService
        ''' <summary>The models CanExecute accepts (CommandHelpers.IsParameterAnAcceptableModel), by model type; the flag tells whether a collection of that model is accepted.</summary>
        Friend _acceptableModels As Dictionary(Of CommandHelpers.ModelType, Boolean)
        ''' <summary>The name the command gives itself in logs.</summary>
        Protected _name As String
        ''' <summary>The window opener under the name some commands use.</summary>
        Protected _openWindow As ControlCenter.IOpenWindow
        Protected _messageService As IMessagingService
        Protected _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService
        Protected _evvaLinConnectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory

    End Class
End Namespace
