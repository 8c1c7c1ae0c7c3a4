Imports EvvaLinCommon.ManagedEnums
Imports MireVia.MessagingService

Namespace Commands.Computer.SystemTools
    ''' <summary>
    ''' Command used to set Windows update defauls.
    ''' </summary>
    Public Class SetWindowsUpdateDefaultsCommand
        Inherits RemoteCommandBase

        ''' <summary>
        ''' Creates a new instance of <see cref="T:MireVia.Commands.Computer.SystemTools.SetWindowsUpdateDefaultsCommand">SetWindowsUpdateDefaultsCommand</see> with the provided arguments
        ''' </summary>
        ''' <param name="dal">A <see cref="T:MireVia.IControlCenterDAL">IControlCenterDAL</see> used by this command</param>
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        ''' <summary>
        ''' Gets the name of this <see cref="T:MireVia.Commands.Computer.SystemTools.SetWindowsUpdateDefaultsCommand">SetWindowsUpdateDefaultsCommand</see>.
        ''' </summary>
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Set Windows Update Defaults"
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="T:System.Guid">Guid</see> of this <see cref="T:MireVia.Commands.Computer.SystemTools.SetWindowsUpdateDefaultsCommand">SetWindowsUpdateDefaultsCommand</see>
        ''' to identify it for parameter preservation and management.
        ''' </summary>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerSetWindowsUpdateDefaultsCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Gets the non-negative <see cref="T:EvvaLinCommon.ManagedEnums.RemoteCommandIDs">RemoteCommandID</see> of
        ''' this <see cref="T:MireVia.Commands.Computer.SystemTools.SetWindowsUpdateDefaultsCommand">SetWindowsUpdateDefaultsCommand</see>.
        ''' Reference a command ID if this command uses the EvvaLinCommon.Classes.RemoteCommand model for storing parameters.
        ''' Reference command ID 0 if this command does NOT use the EvvaLinCommon.Classes.RemoteCommand model
        ''' for storing parameters.
        ''' </summary>
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                ' ID 83 is shared with the other Windows Update and WSUS commands here. Changing
                ' it for one command alone would separate that command's stored parameters from
                ' the rest.
                Return EvvaLinCommon.ManagedEnums.RemoteCommandIDs.RunWindowsUpdate
            End Get
        End Property

        ''' <summary>
        ''' Executes this Command against the provided parameters.
        ''' </summary>
        ''' <param name="parameter">An Object containing identifiers for Computer, Client, Location, Group, or Search targets.</param>
        Public Overrides Sub Execute(parameter As Object)
            ' All commands sharing ID 83 are told apart by this argument string, with "1" here,
            ' "8" for the managed-only setting and "2|address" for WSUS.
            Dim commandArguments As String = "1"
            ' Dispatch goes through ExecuteWithParameters rather than the base Execute, so that
            ' the argument string travels with every target.
            ExecuteWithParameters(parameter, commandArguments)
        End Sub

        ''' <summary>
        ''' Private method for use in setting the Windows update defaults command.
        ''' </summary>
        ''' <param name="targetId">Identifier of the target for messaging service request.</param>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ' The single-computer path calls the messaging endpoint directly, and the "1" argument
            ' plays no part in it.
            Commands.MessagingServiceEnpoints.MessagingServiceEndpoints.SetWindowsUpdateDefaults(targetId, Constants.TargetTypes.Computer)
        End Sub

    End Class
End Namespace
