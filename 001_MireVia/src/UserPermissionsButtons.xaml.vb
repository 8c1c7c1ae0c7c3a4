' Turns two WPF button clicks into events; only the user-class configuration event passes on the
' click sender and arguments.
Imports System.Windows

Public Class UserPermissionsButtons
	Public Event OpenUserClassConfig(sender As Object, e As EventArgs)
	Public Event RefreshPermissions()

	Private Sub UserClassConfigButton_Click(sender As Object, e As RoutedEventArgs)
		RaiseEvent OpenUserClassConfig(sender, e)
	End Sub
	Private Sub RefreshButton_Click(sender As Object, e As RoutedEventArgs)
		RaiseEvent RefreshPermissions()
	End Sub
End Class
