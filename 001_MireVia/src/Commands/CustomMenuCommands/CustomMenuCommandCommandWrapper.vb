' Turns a selection of computers into messaging targets for a custom menu item, then runs the
' underlying custom menu command. Execute rewrites the Targets of the view model held here and
' passes that same view model to the base command, so the targets are set before the base call.
' CanExecute requires a non-empty computer selection and leaves the rest to the custom menu
' behavior's check on the view model.
Imports System.Threading.Tasks
Imports EvvaLin.Models
Imports MireVia.Interfaces

Namespace Commands.CustomMenuCommands
Public Class CustomMenuCommandCommandWrapper
    Inherits CommandBase

    ''' <summary>
    ''' This view model is used by both the enablement check and Execute, and its Targets are
    ''' replaced on every run.
    ''' </summary>
    Private ReadOnly _customMenuCommand As Classes.CustomMenus.CustomMenuViewModel
    Private ReadOnly _baseCommand As CustomMenuCommandCommand

    Public Sub New(ByVal customMenuCommand As Classes.CustomMenus.CustomMenuViewModel, ByVal dal As IControlCenterDAL, ByVal baseCommand As CustomMenuCommandCommand)
        _customMenuCommand = customMenuCommand
        _baseCommand = baseCommand
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Custom Menu Command Command Wrapper"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Throw New NotImplementedException($"{CommandName} is an interum command not requiring a key.")
        End Get
    End Property

    Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
        Return parameter IsNot Nothing AndAlso
               TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) AndAlso
               CType(parameter, IEnumerable(Of EvvaLin.Models.Computer)).Any() AndAlso
               Classes.CustomMenus.CustomMenuBehavior.CustomMenuCommand.CanExecute(_customMenuCommand)
    End Function

    Public Overrides Async Sub Execute(ByVal parameter As Object)
        Dim targets As List(Of Classes.ContextMenuHelper.Interfaces.ITargetedObject)

        ' Targets stay empty until the full list is built, so targets from an earlier run do not
        ' survive a call whose parameter yields no ids.
        _customMenuCommand.Targets = Enumerable.Empty(Of Classes.ContextMenuHelper.Interfaces.ITargetedObject)()
        targets = New List(Of Classes.ContextMenuHelper.Interfaces.ITargetedObject)

        For Each computerId As Integer In Await Me.GetComputerIdsForTargetAsync(parameter)
            targets.Add(New Classes.ContextMenuHelper.Classes.TargetedComputer(computerId) With {.TargetType = MessagingService.Constants.TargetTypes.Computer})
        Next

        _customMenuCommand.Targets = targets

        ' Execute the base command.
        _baseCommand.Execute(_customMenuCommand)
    End Sub

    ''' <summary>
    ''' There is no Await in this method, so the returned task is already complete. Anything other
    ''' than a computer sequence yields no ids, which leaves Targets as an empty list.
    ''' </summary>
    Private Async Function GetComputerIdsForTargetAsync(ByVal target As Object) As Task(Of IEnumerable(Of Integer))
        If TypeOf target Is IEnumerable(Of EvvaLin.Models.Computer) Then
            Return CType(target, IEnumerable(Of EvvaLin.Models.Computer)).Select(Function(c) Convert.ToInt32(c.Id))
        End If

        Return Enumerable.Empty(Of Integer)()
    End Function
End Class
End Namespace
