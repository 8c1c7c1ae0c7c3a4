' Enables agent tracing with options the user picks in a dialog. Execute shows
' frmAgentTracingDialog first and stops unless the user confirms. Computer-shaped parameters are
' resolved to ids and sent one by one to the Tracing endpoint with the dialog's argument string.
' Every other parameter goes to ExecuteWithParameters with the same string.
Imports EvvaLinCommon
Imports EvvaLin.Models
Imports IxbeDor.Classes
Imports EvvaLin.Interfaces

Namespace Commands.Computer.RemoteAgent
    Public Class TracingCommand
        Inherits RemoteCommandBase

        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

#Region "Overrides"
        Public Overrides ReadOnly Property CommandName As String = "Tracing"
        Public Overrides ReadOnly Property CommandKey() As Guid = Constants.ComputerTracingCommandGuid
        Public Overrides ReadOnly Property CommandId() As ManagedEnums.RemoteCommandIDs = ManagedEnums.RemoteCommandIDs.EnableAgentTracing

        Public Overrides Sub Execute(parameter As Object)
            Using dialog As New frmAgentTracingDialog
                If Not dialog.ShowDialog = DialogResult.OK Then
                    Return
                End If
                ' Covers a computer, a list of computers, an id, a list of ids, and a
                ' TargetedObject whose target type is Computer. HelperMethods.GetComputersList
                ' turns each of these into computer ids.
                If TypeOf parameter Is EvvaLin.Models.Computer OrElse
                    TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) OrElse
                    TypeOf parameter Is Integer OrElse
                    TypeOf parameter Is IEnumerable(Of Integer) OrElse
                   (TypeOf parameter Is TargetedObject AndAlso CType(parameter, TargetedObject).TargetType = ManagedType.Computer) Then
                    For Each computerId As Integer In HelperMethods.GetComputersList(parameter, CommandName, dal)
                        ComputerPerformCommand(computerId, dialog.CommandArgumentString)
                    Next
                Else
                    ' This call sits inside the Using block, so CommandArgumentString is read
                    ' before the dialog is disposed.
                    Me.ExecuteWithParameters(parameter, dialog.CommandArgumentString)
                End If
            End Using
        End Sub

        ''' <summary>
        ''' This overload carries the tracing arguments, which the one-argument override has no way
        ''' to receive.
        ''' </summary>
        Private Overloads Sub ComputerPerformCommand(targetId As Integer, commandArguments As String)
            MessagingServiceEnpoints.MessagingServiceEndpoints.Tracing(targetId, MessagingService.Constants.TargetTypes.Computer, commandArguments)
        End Sub

        ''' <summary>
        ''' This throws if called, so computer sends have to come through Execute and the overload
        ''' above.
        ''' </summary>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            Throw New NotImplementedException($"The ComputerPerformCommand method is not utlilized in the {CommandName} command.")
        End Sub
#End Region
    End Class
End Namespace
