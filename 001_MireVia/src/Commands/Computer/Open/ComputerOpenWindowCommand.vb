' Opens the main form's computer screen for one computer. The parameter may be a single Computer
' model or a collection that holds exactly one; in both cases the Id text must give a positive
' integer. Execute repeats these checks and then calls ComputerPerformCommand, which passes the id
' and the InNewScreen flag to the main form. ComputerOpenInNewWindowCommand sets the flag to True
' after this constructor has run.
Imports System.Collections.Generic
Imports EvvaLin.Models
Imports EvvaLin.Interfaces
Imports MireVia.ControlCenter
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Classes

Namespace Commands.Computer.Open
	Partial Public Class ComputerOpenWindowCommand
		Inherits RemoteCommandBase
		Public Sub New(dal As IControlCenterDAL)
			MyBase.New(dal)
			' This default is False. A derived constructor can override it because MyBase.New runs
			' before the derived constructor's own assignments.
			InNewScreen = False
			_dal = dal
		End Sub

		Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
			Get
				Throw New NotImplementedException()
			End Get
		End Property
		Public Overrides ReadOnly Property CommandName As String
			Get
				Return "Open Computer Window"
			End Get
		End Property
		Public Overrides ReadOnly Property CommandKey As Guid
			Get
				Return IxbeDor.Classes.Constants.ComputerOpenCommandGuid
			End Get
		End Property

		Public Overrides Function MayExecute(parameter As Object) As Boolean
			Return TypeOf parameter Is EvvaLin.Models.Computer OrElse TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer)
		End Function
		Public Overrides Function CanExecute(parameter As Object) As Boolean
			If TypeOf parameter Is EvvaLin.Models.Computer Then
				Return Convert.ToInt32(CType(parameter, EvvaLin.Models.Computer).Id) > 0
			ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
				Dim computers As IEnumerable(Of EvvaLin.Models.Computer) = CType(parameter, IEnumerable(Of EvvaLin.Models.Computer))
				' Count must be exactly 1. For example, two selected computers return False even
				' when both ids are positive.
				Return computers.Count = 1 AndAlso Convert.ToInt32(computers.First().Id) > 0
			Else
				Return False
			End If
		End Function
		Public Overrides Sub Execute(parameter As Object)
			Dim computerId As Integer = 0
			' An Id that does not parse, or is 0 or negative, does nothing instead of throwing.
			' The collection branch is tested only when the parameter is not a single Computer.
			If TypeOf parameter Is EvvaLin.Models.Computer AndAlso Integer.TryParse(CType(parameter, EvvaLin.Models.Computer).Id, computerId) AndAlso computerId > 0 Then
				ComputerPerformCommand(computerId)
			ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
				Dim computers As IEnumerable(Of EvvaLin.Models.Computer) = CType(parameter, IEnumerable(Of EvvaLin.Models.Computer))
				If computers.Count = 1 AndAlso Integer.TryParse(computers.First().Id, computerId) AndAlso computerId > 0 Then
					ComputerPerformCommand(computerId)
				End If
			End If
		End Sub
		Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
			' The id is wrapped in a one-element array, and the three trailing arguments are
			' passed as Nothing.
			objFrmMain.OpenWindow_NewComputerScreen(New Integer() {targetId}, InNewScreen, Nothing, Nothing, Nothing)
		End Sub
	End Class
End Namespace
