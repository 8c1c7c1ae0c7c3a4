' Supplies the brushes for notification messages: foreground, background, and separate brushes for
' the negative, Netural and positive grades.
Imports System.Windows.Media

Namespace Themes.Interfaces
    Public Interface ITheme
		Property NotificationMessageForegroundColor() As Brush
		Property NotificationMessageBackgroundColor() As Brush
		Property NotificationMessageNegativeGradeColor() As Brush
		Property NotificationMessageNeturalGradeColor() As Brush
		Property NotificationMessagePositiveGradeColor() As Brush
	End Interface
End Namespace
