Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Services.WindowService.Interfaces

Namespace Commands.Computer.SystemTools
    ''' <summary>
    ''' Dispatch comes from RemoteCommandBase; for its one computer the command opens the Schedule
    ''' Task window (frmTask), which sends the task it is given to that computer.
    ''' </summary>
    Public Class ScheduleTaskCommand
        Inherits RemoteCommandBase

        ''' <summary>
        ''' Creates a new instance of <see cref="T:MireVia.Commands.Computer.SystemTools.ScheduleTaskCommand">ScheduleTaskCommand</see> with the provided arguments
        ''' </summary>
        ''' <param name="dal">A <see cref="T:MireVia.IControlCenterDAL">IControlCenterDAL</see> used by this command</param>
        ''' <param name="windowService">A <see cref="T:IxbeDor.Services.WindowService.Interfaces.IWindowService">IWindowService</see> used by this command</param>
        ''' <param name="unitOfWorkFactory">A <see cref="T:EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory">IUnitOfWorkFactory</see> used by this command</param>
        Public Sub New(dal As IControlCenterDAL, windowService As IWindowService, unitOfWorkFactory As IUnitOfWorkFactory)
            MyBase.New(dal)
            ' The window service and unit-of-work factory are kept in inherited fields, because
            ' this class declares no fields of its own.
            _windowService = windowService
            _unitOfWorkFactory = unitOfWorkFactory
        End Sub

        ''' <summary>
        ''' Gets the name of this <see cref="T:MireVia.Commands.Computer.SystemTools.ScheduleTaskCommand">ScheduleTaskCommand</see>.
        ''' </summary>
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Schedule Task"
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="T:System.Guid">Guid</see> of this <see cref="T:MireVia.Commands.Computer.SystemTools.ScheduleTaskCommand">ScheduleTaskCommand</see>
        ''' to identify it for parameter preservation and management.
        ''' </summary>
        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerScheduleTaskCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Gets the non-negative <see cref="T:EvvaLinCommon.ManagedEnums.RemoteCommandIDs">RemoteCommandID</see> of
        ''' this <see cref="T:MireVia.Commands.Computer.SystemTools.ScheduleTaskCommand">ScheduleTaskCommand</see>.
        ''' Reference a command ID if this command uses the EvvaLinCommon.Classes.RemoteCommand model for storing parameters.
        ''' Reference command ID 0 if this command does NOT use the EvvaLinCommon.Classes.RemoteCommand model
        ''' for storing parameters.
        ''' </summary>
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                ' A nonzero ID means this command uses the RemoteCommand model for its stored
                ' parameters, unlike ID 0.
                Return EvvaLinCommon.ManagedEnums.RemoteCommandIDs.Add_New_Task
            End Get
        End Property

        ''' <summary>
        ''' Indicates that this <see cref="T:MireVia.Commands.Computer.SystemTools.ScheduleTaskCommand">ScheduleTaskCommand</see>
        ''' may only be executed against a single target.
        ''' </summary>
        Protected Overrides ReadOnly Property SingleSelect As Boolean
            Get
                ' Restricts the command to one target, so multi-selection of computers, groups or
                ' searches cannot reach it.
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Opens the Schedule Task window for the computer; its OK sends command 89 with the task
        ''' (frmTask.TaskArguments).
        ''' </summary>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            objFrmMain.OpenWindow_Task(targetId)
        End Sub

    End Class
End Namespace
