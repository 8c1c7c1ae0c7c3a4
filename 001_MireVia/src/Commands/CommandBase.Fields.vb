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

    End Class
End Namespace
