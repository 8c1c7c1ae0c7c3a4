Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.MessagingService

Namespace Commands.Computer.SystemTools
    ''' <summary>
    ''' Command used to set the WSUS server address.
    ''' </summary>
    Public Class SetWsusServerAddressCommand
        Inherits RemoteCommandBase

        ''' <summary>
        ''' Creates a new instance of <see cref="T:MireVia.Commands.Computer.SystemTools.SetWsusServerAddressCommand">SetWsusServerAddressCommand</see> with the provided arguments
        ''' </summary>
        ''' <param name="dal">A <see cref="T:MireVia.IControlCenterDAL">IControlCenterDAL</see> used by this command</param>
        ''' <param name="windowService">A <see cref="T:IxbeDor.Services.WindowService.Interfaces.IWindowService">IWindowService</see> used by this command</param>
        Public Sub New(dal As IControlCenterDAL, windowService As IWindowService)
            MyBase.New(dal)
            ' The window service is required here, because Execute prompts for the address before
            ' anything is dispatched.
            _windowService = windowService
        End Sub

        ''' <summary>
        ''' Gets the name of this <see cref="T:MireVia.Commands.Computer.SystemTools.SetWsusServerAddressCommand">SetWsusServerAddressCommand</see>.
        ''' </summary>
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Set WSUS Server Address"
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="T:System.Guid">Guid</see> of this <see cref="T:MireVia.Commands.Computer.SystemTools.SetWsusServerAddressCommand">SetWsusServerAddressCommand</see>
        ''' to identify it for parameter preservation and management.
        ''' </summary>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerSetWsusServerAddressCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Gets the non-negative <see cref="T:EvvaLinCommon.ManagedEnums.RemoteCommandIDs">RemoteCommandID</see> of
        ''' this <see cref="T:MireVia.Commands.Computer.SystemTools.SetWsusServerAddressCommand">SetWsusServerAddressCommand</see>.
        ''' Reference a command ID if this command uses the EvvaLinCommon.Classes.RemoteCommand model for storing parameters.
        ''' Reference command ID 0 if this command does NOT use the EvvaLinCommon.Classes.RemoteCommand model
        ''' for storing parameters.
        ''' </summary>
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                ' The ID is shared with the other Windows Update commands. The "2|" prefix on the
                ' argument is what identifies a WSUS address change.
                Return EvvaLinCommon.ManagedEnums.RemoteCommandIDs.RunWindowsUpdate
            End Get
        End Property

        ''' <summary>
        ''' Executes this Command against the provided parameters.
        ''' </summary>
        ''' <param name="parameter">An Object containing identifiers for Computer, Client, Location, Group, or Search targets.</param>
        Public Overrides Sub Execute(parameter As Object)
            ' The prompt starts empty. A cancelled or blank entry yields an empty result, which
            ' stops the command.
            Dim serverAddress As String = _windowService.InputBox("Enter Windows Software Update Server(WSUS) address.", "Set WSUS Server", "", Nothing, Nothing)
            ' Only Nothing and the empty string are rejected. An address made only of spaces
            ' passes and is sent as is.
            If Not String.IsNullOrEmpty(serverAddress) Then
                ' The address is appended after "2|" without escaping or validation. For example,
                ' entering "wsus01:8530" sends "2|wsus01:8530".
                Dim commandArguments As String = "2|" & serverAddress
                ' This line is reached only with a non-empty address, so a cancelled prompt
                ' dispatches nothing to any target.
                ExecuteWithParameters(parameter, commandArguments)
            End If
        End Sub

        ''' <summary>
        ''' Performs no action for this command.
        ''' </summary>
        ''' <param name="targetId">Identifier of the target for messaging service request.</param>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ' Do nothing. Our Windows Update Settings does not have anything that uses this command.
        End Sub

        ''' <summary>
        ''' (BROKEN BY DESIGN) Calling this private method would actually reset the Windows Update Settings to "Notify before downloading, and before installing any updates", no matter what the device was set to earlier.
        ''' </summary>
        ''' <param name="targetId">Identifier of the target for messaging service request.</param>
        Private Sub ComputerPerformCommand_Set(targetId As Integer, serverAddress As String)
            Commands.MessagingServiceEnpoints.MessagingServiceEndpoints.SetWsusServerAddress(targetId, Constants.TargetTypes.Computer, serverAddress)
        End Sub

    End Class
End Namespace
