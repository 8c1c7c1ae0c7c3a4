' Code-behind for a WPF control that shows a user-permissions view model by making it the
' DataContext whenever the view model is set.
Imports EvvaLinCommon
Imports MireVia.ViewModels

Public Class UserClassPermissionsTabControl

	Private _userPermViewModel As UserPermissionsViewModel

	Public Property UserPermViewModel As UserPermissionsViewModel
		Get
			Return _userPermViewModel
		End Get
		Set(value As UserPermissionsViewModel)
			_userPermViewModel = value
			Me.DataContext = _userPermViewModel
		End Set
	End Property

	Public Sub New(UserPermVM As UserPermissionsViewModel)
		InitializeComponent()
		Me.UserPermViewModel = UserPermVM
		Me.DataContext = Me.UserPermViewModel
	End Sub
	''' <summary>
	''' With no argument, bindings stay empty until UserPermViewModel is assigned.
	''' </summary>
	Public Sub New()
		InitializeComponent()
	End Sub

End Class
