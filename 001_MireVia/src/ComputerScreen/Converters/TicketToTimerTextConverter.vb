' Chooses the label of a timer button from a collection of TicketViewModel items. It returns "Stop
' Timer" only when exactly one ticket is present and the user in g_Permissions has a running timer
' on it; otherwise it returns "Start Timer".
Imports System.Globalization
Imports System.Windows.Data
Imports EvvaLin.Data.Access.Models

Namespace ComputerScreen.Converters
Public Class TicketToTimerTextConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim tickets As ObjectModel.ObservableCollection(Of ViewModels.TicketViewModel) = CType(value, ObjectModel.ObservableCollection(Of ViewModels.TicketViewModel))

        ' Zero or several tickets always give "Start Timer".
        If tickets.Count <> 1 Then
            Return "Start Timer"
        End If

        Dim timerObject = tickets.First.TicketTimers.FirstOrDefault(Function(t) t.UserID = g_Permissions.User.UserID)
        ' Any nonzero Running counts as running; a missing timer for this user also gives "Start
        ' Timer".
        If timerObject Is Nothing OrElse timerObject.Running = 0 Then
            Return "Start Timer"
        End If
        Return "Stop Timer"
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class

End Namespace
