Imports EvvaLinCommon.ManagedEnums
Imports MireVia.MessagingService

Namespace Commands.Computer.SystemTools
    ''' <summary>
    ''' Command used to set the Windows upate for EvvaLin only.
    ''' </summary>
    Public Class SetWindowsUpdateForEvvaLinOnlyCommand
        Inherits RemoteCommandBase

        ''' <summary>
        ''' Creates a new instance of <see cref="T:MireVia.Commands.Computer.SystemTools.SetWindowsUpdateForEvvaLinOnlyCommand">SetWindowsUpdateForEvvaLinOnlyCommand</see> with the provided arguments
        ''' </summary>
        ''' <param name="dal">A <see cref="T:MireVia.IControlCenterDAL">IControlCenterDAL</see> used by this command</param>
        Public Sub New(dal As IControlCenterDAL)
            ' Only the data access layer is needed, because this command shows no prompt.
            MyBase.New(dal)
        End Sub

        ''' <summary>
        ''' Gets the name of this <see cref="T:MireVia.Commands.Computer.SystemTools.SetWindowsUpdateForEvvaLinOnlyCommand">SetWindowsUpdateForEvvaLinOnlyCommand</see>.
        ''' </summary>
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Set Windows Update For EvvaLin Only"
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="T:System.Guid">Guid</see> of this <see cref="T:MireVia.Commands.Computer.SystemTools.SetWindowsUpdateForEvvaLinOnlyCommand">SetWindowsUpdateForEvvaLinOnlyCommand</see>
        ''' to identify it for parameter preservation and management.
        ''' </summary>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerSetWindowsUpdateForEvvaLinOnlyCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Gets the non-negative <see cref="T:EvvaLinCommon.ManagedEnums.RemoteCommandIDs">RemoteCommandID</see> of
        ''' this <see cref="T:MireVia.Commands.Computer.SystemTools.SetWindowsUpdateForEvvaLinOnlyCommand">SetWindowsUpdateForEvvaLinOnlyCommand</see>.
        ''' Reference a command ID if this command uses the EvvaLinCommon.Classes.RemoteCommand model for storing parameters.
        ''' Reference command ID 0 if this command does NOT use the EvvaLinCommon.Classes.RemoteCommand model
        ''' for storing parameters.
        ''' </summary>
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                ' The ID is the same 83 as the defaults and WSUS commands. Only the argument
                ' passed in Execute separates this setting from them.
                Return EvvaLinCommon.ManagedEnums.RemoteCommandIDs.RunWindowsUpdate
            End Get
        End Property
        ''' <summary>
        ''' Executes the command against the provided parameters.
        ''' </summary>
        ''' <param name="parameter">An Object containing identifiers for Computer, Client, Location, Group, or Search targets.</param>
        ''' <remarks>Used to dispatch the command to the target(s)</remarks>
        Public Overrides Sub Execute(parameter As Object)
            ' "8" must stay distinct from "1" and "2|…", because the receiving side sees the same
            ' command ID for all of them.
            Dim commandArguments As String = "8"
            ExecuteWithParameters(parameter, commandArguments)
        End Sub

        ''' <summary>
        ''' Private method to set the Windows update for EvvaLin only.
        ''' </summary>
        ''' <param name="targetId">Identifier of the target for messaging service request.</param>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ' The endpoint call takes only the target ID and type. The "8" argument is used only
            ' on the ExecuteWithParameters path.
            Commands.MessagingServiceEnpoints.MessagingServiceEndpoints.SetWindowsUpdateToEvvaLinOnly(targetId, Constants.TargetTypes.Computer)
        End Sub

    End Class
End Namespace
