Option Strict On
Option Explicit On
Option Infer Off

Imports System.Threading.Tasks
Imports MireVia.MessagingService
Imports EvvaLin.Models

Namespace Commands.CustomCommands
    Partial Public Class CustomCommandCommandWrapper
        Inherits CommandBase

        ''' <summary>
        ''' The command id is fixed per wrapper. The wrapper only turns a target into computer ids
        ''' and hands them to baseCommand.
        ''' </summary>
        Public Sub New(commandId As Integer, dal As IControlCenterDAL, baseCommand As CustomCommandCommand)
            _commandId = commandId
            _dal = dal
            _baseCommand = baseCommand
        End Sub

#Region " Overrides "
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Custom Command Command Wrapper"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                'Interim type custom commands just use the base command, so we never
                'actually intentionally call this, however most likely during debugging,
                'we might see it fall through, and we want to know _why_ the command
                'isn't matching up 
                Throw New NotImplementedException(CommandName & " is an interum command not requiring a key.")
            End Get
        End Property

        ''' <summary>
        ''' A Location or Client is accepted even if it has no computers. A computer sequence must
        ''' hold at least one item, and Count walks the whole sequence.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then Return False

            'The basic elements of this is really just if you've got something that knows
            'how to give me back a list of computers, than you can execute on it. 
            Return TypeOf parameter Is EvvaLin.Models.Location OrElse
                TypeOf parameter Is EvvaLin.Models.Client OrElse
                (TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) AndAlso DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer)).Count > 0)
        End Function

        ''' <summary>
        ''' Async Sub cannot be awaited, so the caller returns before the DAL lookup finishes.
        ''' Exceptions from the lookup are not seen by the caller.
        ''' </summary>
        Public Overrides Async Sub Execute(parameter As Object)

            Dim ccInfo As New CustomCommandInfo With {
                .CommandId = _commandId
            }
            ' An unrecognised target yields an empty list, so the base command publishes nothing.
            ccInfo.TargetIds = Await GetComputerIdsForTargetAsync(parameter)
            _baseCommand.Execute(ccInfo)
        End Sub

        ''' <summary>
        ''' Gets a list of computerids based upon the type of target provided.
        ''' </summary>
        ''' <param name="target">The targetObject for command execution. This could be an IEnumerable(Of Comptuer), a location, a client, etc.</param>
        Private Async Function GetComputerIdsForTargetAsync(target As Object) As Task(Of IEnumerable(Of Integer))

            'Check the type of the input object and return the appropriate list.
            Dim lcs As IEnumerable(Of Integer)
            If TypeOf target Is IEnumerable(Of EvvaLin.Models.Computer) Then
                Dim c As IEnumerable(Of EvvaLin.Models.Computer) = DirectCast(target, IEnumerable(Of EvvaLin.Models.Computer))
                ' Select is lazy: Convert.ToInt32 runs when the base command enumerates TargetIds,
                ' so a conversion failure surfaces there.
                lcs = c.Select(Function(p) Convert.ToInt32(p.Id))
            ElseIf TypeOf target Is EvvaLin.Models.Location Then
                Dim l As EvvaLin.Models.Location = DirectCast(target, EvvaLin.Models.Location)
                lcs = Await _dal.GetAllComputerIdsForLocationIdAsync(Convert.ToInt32(l.Id))
            ElseIf TypeOf target Is EvvaLin.Models.Client Then
                Dim c As EvvaLin.Models.Client = DirectCast(target, EvvaLin.Models.Client)
                lcs = Await _dal.GetAllComputerIdsForClientIdAsync(Convert.ToInt32(c.Id))
            Else
                lcs = New List(Of Integer)
            End If

            Return lcs
        End Function
#End Region

        ''' <summary>
        ''' This is the parameter type CustomCommandCommand.Execute casts to.
        ''' </summary>
        Public Class CustomCommandInfo
            Public Property CommandId As Integer

            Public Property TargetIds As IEnumerable(Of Integer)
        End Class

    End Class
End Namespace
