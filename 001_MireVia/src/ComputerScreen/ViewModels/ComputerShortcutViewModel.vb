' Carries a computer's numeric id plus its client, location and computer names as settable
' properties.
Namespace ComputerScreen.ViewModels

	Public Class ComputerShortcutViewModel
		Inherits IxbeDor.ViewModelBase

		Public Property ComputerId As Int32
		Public Property ClientName As String
		Public Property LocationName As String
		Public Property ComputerName As String

	End Class

End Namespace
