' Derived computer-window command that only sets InNewScreen to True and supplies its own name and
' key, so the inherited open call asks for a new screen.
Imports EvvaLin.Models
Imports MireVia.ControlCenter

Namespace Commands.Computer.Open
	Public Class ComputerOpenInNewWindowCommand
		Inherits ComputerOpenWindowCommand

		Public Sub New(dal As IControlCenterDAL)
			MyBase.New(dal)
			InNewScreen = True
		End Sub

		Public Overrides ReadOnly Property CommandName As String
			Get
				Return "Open Computer In New Window"
			End Get
		End Property

		Public Overrides ReadOnly Property CommandKey As Guid
			Get
				Return IxbeDor.Classes.Constants.ComputerOpenInNewWindowCommandGuid
			End Get
		End Property

	End Class
End Namespace
