Imports EvvaLinCommon

Namespace Commands.Computer.Shutdown
    Partial Public Class HibernateCommand
        Inherits RemoteCommandBase

        ''' <summary>
        ''' Hands the data-access object to the base constructor and keeps the window opener, which
        ''' PreExecuteVerify needs in order to show its confirmation prompt.
        ''' </summary>
        Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowOpener As ControlCenter.IOpenWindow)
            MyBase.New(dal)
            ' This field must not be Nothing by the time PreExecuteVerify runs, because that
            ' method calls Affirm on it directly with no null check.
            _windowOpener = windowOpener
        End Sub

        ''' <summary>
        ''' This text also fills the {0} slot of the confirmation prompt, so renaming it changes
        ''' what the user is asked, e.g. "Are you sure you want to issue a Hibernate command to the
        ''' target(s)?".
        ''' </summary>
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Hibernate"
            End Get
        End Property

        ''' <summary>
        ''' Read from a shared constants class rather than created here, so every instance of this
        ''' command reports the same key.
        ''' </summary>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerHibernateCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Hibernate has its own enum member and does not override Execute, so it goes through the
        ''' base Execute without adding a parameter string of its own.
        ''' </summary>
        Public Overrides ReadOnly Property CommandId As ManagedEnums.RemoteCommandIDs
            Get
                Return ManagedEnums.RemoteCommandIDs.Hibernate
            End Get
        End Property

        ''' <summary>
        ''' If the user declines the prompt, Execute returns before any dispatch or audit.
        ''' </summary>
        Protected Overrides Function PreExecuteVerify() As Boolean
            ' Returns Affirm's Boolean unchanged and passes Nothing as the second argument. All
            ' eight classes here repeat the same format string, so any change to the wording must
            ' be made in each of them.
            Return _windowOpener.Affirm(String.Format("Are you sure you want to issue a {0} command to the target(s)?",
                                         CommandName), Nothing)
        End Function
        ''' <summary>
        ''' Per-computer path. Client, location, group and search targets go through HelperMethods
        ''' with CommandId instead of this endpoint.
        ''' </summary>
        Protected Overrides Sub ComputerPerformCommand(ByVal targetId As Integer)
            ' Only the numeric computer id reaches the endpoint, and the target type is fixed to
            ' Computer; no extra parameter string is passed on this path.
            MessagingServiceEnpoints.MessagingServiceEndpoints.Hibernate(targetId, MireVia.MessagingService.Constants.TargetTypes.Computer)
        End Sub
    End Class

    Partial Public Class LogoffCommand
        Inherits RemoteCommandBase

        ''' <summary>
        ''' Wired like the other commands: the base constructor gets the DAL, and the window opener
        ''' is kept for the confirmation prompt.
        ''' </summary>
        Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowOpener As ControlCenter.IOpenWindow)
            MyBase.New(dal)
            _windowOpener = windowOpener
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                ' Shown in the prompt as "issue a Logoff command".
                Return "Logoff"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerLogoffCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As ManagedEnums.RemoteCommandIDs
            Get
                Return ManagedEnums.RemoteCommandIDs.Logoff
            End Get
        End Property

        ''' <summary>
        ''' Routes through ExecuteWithParameters so that group, client, location and search targets
        ''' receive a pipe-delimited parameter string. With aroundme = -1, params is "0|-1|1".
        ''' </summary>
        Public Overrides Sub Execute(ByVal parameter As Object)
            ' Held in a local so that the middle field can be changed in one place; the first and
            ' last fields are literals in the format string.
            Dim aroundme = -1
            Dim params = String.Format("0|{0}|1", aroundme)
            ' Forwards the original parameter unchanged and adds only the extra string. Logoff is
            ' the only command here outside the reboot variants that overrides Execute.
            MyBase.ExecuteWithParameters(parameter, params)
        End Sub

        Protected Overrides Function PreExecuteVerify() As Boolean
            Return _windowOpener.Affirm(String.Format("Are you sure you want to issue a {0} command to the target(s)?",
                                                      CommandName), Nothing)
        End Function
        Protected Overrides Sub ComputerPerformCommand(ByVal targetId As Integer)
            ' For a single computer, this endpoint call passes only the id and the Computer target
            ' type, not the string built in Execute.
            MessagingServiceEnpoints.MessagingServiceEndpoints.Logoff(targetId, MireVia.MessagingService.Constants.TargetTypes.Computer)
        End Sub
    End Class

    Partial Public Class RebootCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowOpener As ControlCenter.IOpenWindow)
            MyBase.New(dal)
            _windowOpener = windowOpener
        End Sub

        ''' <summary>
        ''' Also the prompt text, e.g. "issue a Reboot command".
        ''' </summary>
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Reboot"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerRebootCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' RebootCommand and the three reboot variants below all return Reboot here. Of the four,
        ''' this class is the only one that inherits RemoteCommandBase and keeps the base Execute.
        ''' </summary>
        Public Overrides ReadOnly Property CommandId As ManagedEnums.RemoteCommandIDs
            Get
                Return ManagedEnums.RemoteCommandIDs.Reboot
            End Get
        End Property

        Protected Overrides Function PreExecuteVerify() As Boolean
            Return _windowOpener.Affirm(String.Format("Are you sure you want to issue a {0} command to the target(s)?",
                                         CommandName), Nothing)
        End Function

        Protected Overrides Sub ComputerPerformCommand(ByVal targetId As Integer)
            ' Each reboot class calls a different single-computer endpoint: Reboot here, and
            ' LastKnownGood, RebootToSafemode and RebootToSafemodeCommandPrompt in the variants
            ' below.
            MessagingServiceEnpoints.MessagingServiceEndpoints.Reboot(targetId, MireVia.MessagingService.Constants.TargetTypes.Computer)
        End Sub
    End Class

    Partial Public Class RebootLastKnownGoodCommand
        Inherits WindowsRemoteCommandBase

        ''' <summary>
        ''' Shares CommandId Reboot with RebootCommand. Non-computer targets are told apart from a
        ''' plain reboot only by the "2" passed in Execute.
        ''' </summary>
        Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowOpener As ControlCenter.IOpenWindow)
            ' This class and the two safemode classes inherit WindowsRemoteCommandBase, while the
            ' plain RebootCommand inherits RemoteCommandBase.
            MyBase.New(dal)
            _windowOpener = windowOpener
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                ' Appears in the prompt as "issue a Reboot to Last Known Good command".
                Return "Reboot to Last Known Good"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                ' Uses its own named constant, so the key is separate from the plain reboot's even
                ' though the CommandId is shared.
                Return IxbeDor.Classes.Constants.ComputerRebootToLastKnownGoodCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As ManagedEnums.RemoteCommandIDs
            Get
                Return ManagedEnums.RemoteCommandIDs.Reboot
            End Get
        End Property

        ''' <summary>
        ''' Without this override, the base Execute would send an empty parameter string, which is
        ''' indistinguishable from a plain reboot for non-computer targets.
        ''' </summary>
        Public Overrides Sub Execute(ByVal parameter As Object)
            ' The variant strings in this file are "1" for safemode, "2" here and "3" for safemode
            ' command prompt. They must stay distinct, because all three return Reboot as their
            ' CommandId.
            Dim params = "2"
            MyBase.ExecuteWithParameters(parameter, params)
        End Sub

        Protected Overrides Function PreExecuteVerify() As Boolean
            Return _windowOpener.Affirm(String.Format("Are you sure you want to issue a {0} command to the target(s)?",
                                         CommandName), Nothing)
        End Function
        Protected Overrides Sub ComputerPerformCommand(ByVal targetId As Integer)
            ' Single computers get the dedicated LastKnownGood endpoint with only the id and the
            ' Computer target type; the "2" is not passed on this call.
            MessagingServiceEnpoints.MessagingServiceEndpoints.LastKnownGood(targetId, MireVia.MessagingService.Constants.TargetTypes.Computer)
        End Sub

    End Class

    Partial Public Class RebootSafemodeCommand
        Inherits WindowsRemoteCommandBase

        ''' <summary>
        ''' Same pattern as the other reboot variants, with "1" as the parameter string and the
        ''' RebootToSafemode endpoint for single computers.
        ''' </summary>
        Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowOpener As ControlCenter.IOpenWindow)
            MyBase.New(dal)
            _windowOpener = windowOpener
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                ' Shown in the prompt as "issue a Reboot to Safemode command".
                Return "Reboot to Safemode"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                ' Uses its own named constant, separate from the other reboot keys.
                Return IxbeDor.Classes.Constants.ComputerRebootToSafemodeCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As ManagedEnums.RemoteCommandIDs
            Get
                Return ManagedEnums.RemoteCommandIDs.Reboot
            End Get
        End Property

        Public Overrides Sub Execute(ByVal parameter As Object)
            ' "1" separates this variant from the other two Windows reboot variants, which pass
            ' "2" and "3"; the plain reboot adds no string of its own.
            Dim params = "1"
            MyBase.ExecuteWithParameters(parameter, params)
        End Sub

        Protected Overrides Function PreExecuteVerify() As Boolean
            Return _windowOpener.Affirm(String.Format("Are you sure you want to issue a {0} command to the target(s)?",
                                         CommandName), Nothing)
        End Function

        Protected Overrides Sub ComputerPerformCommand(ByVal targetId As Integer)
            ' For single computers the RebootToSafemode endpoint is called directly with the id,
            ' and the "1" is not involved.
            MessagingServiceEnpoints.MessagingServiceEndpoints.RebootToSafemode(targetId, MireVia.MessagingService.Constants.TargetTypes.Computer)
        End Sub
    End Class

    Partial Public Class RebootSafemodeCommandPromptCommand
        Inherits WindowsRemoteCommandBase

        ''' <summary>
        ''' Same pattern as the other reboot variants, with "3" as the parameter string and the
        ''' RebootToSafemodeCommandPrompt endpoint for single computers.
        ''' </summary>
        Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowOpener As ControlCenter.IOpenWindow)
            MyBase.New(dal)
            _windowOpener = windowOpener
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                ' The capitalisation differs from "Reboot to Safemode" and is shown as-is in the
                ' prompt.
                Return "Reboot To Safemode Command Prompt"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerRebootToSafemodeCommandPromptCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As ManagedEnums.RemoteCommandIDs
            Get
                ' Shares Reboot with the other reboot classes, so its "3" in Execute is what
                ' separates it for non-computer targets.
                Return ManagedEnums.RemoteCommandIDs.Reboot
            End Get
        End Property

        Public Overrides Sub Execute(ByVal parameter As Object)
            ' "3" is the highest of the three variant strings. Any new variant that also returns
            ' Reboot as its CommandId would need a string not already in use.
            Dim params = "3"
            MyBase.ExecuteWithParameters(parameter, params)
        End Sub

        Protected Overrides Function PreExecuteVerify() As Boolean
            Return _windowOpener.Affirm(String.Format("Are you sure you want to issue a {0} command to the target(s)?",
                                         CommandName), Nothing)
        End Function
        Protected Overrides Sub ComputerPerformCommand(ByVal targetId As Integer)
            ' For single computers this calls its own RebootToSafemodeCommandPrompt endpoint with
            ' only the id and the Computer target type.
            MessagingServiceEnpoints.MessagingServiceEndpoints.RebootToSafemodeCommandPrompt(targetId, MireVia.MessagingService.Constants.TargetTypes.Computer)
        End Sub

    End Class

    Partial Public Class ShutdownCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowOpener As ControlCenter.IOpenWindow)
            MyBase.New(dal)
            _windowOpener = windowOpener
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                ' Like Hibernate, Reboot and Suspend, Shutdown keeps the base Execute and has no
                ' parameter string of its own.
                Return "Shutdown"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerShutdownCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As ManagedEnums.RemoteCommandIDs
            Get
                ' Has its own enum member, so no variant string is needed to tell it apart from
                ' the other commands.
                Return ManagedEnums.RemoteCommandIDs.Shutdown
            End Get
        End Property

        Protected Overrides Function PreExecuteVerify() As Boolean
            Return _windowOpener.Affirm(String.Format("Are you sure you want to issue a {0} command to the target(s)?",
                                         CommandName), Nothing)
        End Function
        Protected Overrides Sub ComputerPerformCommand(ByVal targetId As Integer)
            ' The single-computer path calls the Shutdown endpoint with the id and a fixed
            ' Computer target type.
            MessagingServiceEnpoints.MessagingServiceEndpoints.Shutdown(targetId, MireVia.MessagingService.Constants.TargetTypes.Computer)
        End Sub
    End Class

    Partial Public Class SuspendCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowOpener As ControlCenter.IOpenWindow)
            MyBase.New(dal)
            _windowOpener = windowOpener
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                ' Shown in the prompt as "issue a Suspend command".
                Return "Suspend"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerSuspendCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As ManagedEnums.RemoteCommandIDs
            Get
                ' Has its own enum member, separate from Hibernate, even though both classes
                ' follow the same pattern.
                Return ManagedEnums.RemoteCommandIDs.Suspend
            End Get
        End Property

        Protected Overrides Function PreExecuteVerify() As Boolean
            Return _windowOpener.Affirm(String.Format("Are you sure you want to issue a {0} command to the target(s)?",
                                         CommandName), Nothing)
        End Function
        Protected Overrides Sub ComputerPerformCommand(ByVal targetId As Integer)
            ' The single-computer path calls the Suspend endpoint with only the id and the
            ' Computer target type, in the same way as Hibernate and Shutdown.
            MessagingServiceEnpoints.MessagingServiceEndpoints.Suspend(targetId, MireVia.MessagingService.Constants.TargetTypes.Computer)
        End Sub
    End Class

End Namespace
