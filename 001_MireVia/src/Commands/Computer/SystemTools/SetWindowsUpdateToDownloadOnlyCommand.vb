Imports EvvaLinCommon.ManagedEnums

Namespace Commands.Computer.SystemTools
    ''' <summary>
    ''' Command used to set the windows update to download only.
    ''' </summary>
    Public Class SetWindowsUpdateToDownloadOnlyCommand
        Inherits RemoteCommandBase

        ''' <summary>
        ''' Creates a new instance of <see cref="T:MireVia.Commands.Computer.SystemTools.SetWindowsUpdateToDownloadOnlyCommand">SetWindowsUpdateToDownloadOnlyCommand</see> with the provided arguments
        ''' </summary>
        ''' <param name="dal">A <see cref="T:MireVia.IControlCenterDAL">IControlCenterDAL</see> used by this command</param>
        Public Sub New(dal As IControlCenterDAL)
            ' Only the data access layer is taken, since this command opens no prompt and uses no
            ' connection.
            MyBase.New(dal)
        End Sub

        ''' <summary>
        ''' Gets the name of this <see cref="T:MireVia.Commands.Computer.SystemTools.SetWindowsUpdateToDownloadOnlyCommand">SetWindowsUpdateToDownloadOnlyCommand</see>.
        ''' </summary>
        Public Overrides ReadOnly Property CommandName As String
            Get
                ' The name still appears in menus, so the command can be selected even though
                ' running it dispatches nothing.
                Return "Set Windows Update To Download Only"
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="T:System.Guid">Guid</see> of this <see cref="T:MireVia.Commands.Computer.SystemTools.SetWindowsUpdateToDownloadOnlyCommand">SetWindowsUpdateToDownloadOnlyCommand</see>
        ''' to identify it for parameter preservation and management.
        ''' </summary>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                ' A separate key keeps any preserved parameters for this command apart from those
                ' of the other ID 83 commands.
                Return IxbeDor.Classes.Constants.ComputerSetWindowsUpdateToDownloadOnlyCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Gets the non-negative <see cref="T:EvvaLinCommon.ManagedEnums.RemoteCommandIDs">RemoteCommandID</see> of
        ''' this <see cref="T:MireVia.Commands.Computer.SystemTools.SetWindowsUpdateToDownloadOnlyCommand">SetWindowsUpdateToDownloadOnlyCommand</see>.
        ''' Reference a command ID if this command uses the EvvaLinCommon.Classes.RemoteCommand model for storing parameters.
        ''' Reference command ID 0 if this command does NOT use the EvvaLinCommon.Classes.RemoteCommand model
        ''' for storing parameters.
        ''' </summary>
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                ' The ID is shared with the other Windows Update commands. Execute never calls
                ' ExecuteWithParameters, so nothing is sent under this ID from this class.
                Return EvvaLinCommon.ManagedEnums.RemoteCommandIDs.RunWindowsUpdate
            End Get
        End Property

        ''' <summary>
        ''' Executes the command against the provided parameters.
        ''' </summary>
        ''' <param name="parameter">An Object containing identifiers for Computer, Client, Location, Group, or Search targets.</param>
        ''' <remarks>Used to dispatch the command to the target(s)</remarks>
        Public Overrides Sub Execute(parameter As Object)
            ' Currently no valid definition for command "Set Windows Update To Download Only". Therefore
            ' this command will do nothing. 
        End Sub

        ''' <summary>
        ''' Empty method. No action is taken for this command.
        ''' </summary>
        ''' <param name="targetId">Identifier of the target. Not used since we do nothing with that.</param>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            ' Currently no code is set to execute for this command. Therefore
            ' this command performs nothing. 
        End Sub

    End Class
End Namespace
