' Formats an idle time in seconds as text such as "Idle: 1h 2m 5s", using "N/A" for rows that are
' not loaded.
Imports System.Globalization
Imports System.Windows.Data
Imports DevExpress.Data

Namespace Converters
Public Class IdleTimeToStringConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If TypeOf value Is NotLoadedObject Then
            Return "N/A"
        End If

        Dim iIdleTime As Integer
        Try
            If TypeOf value Is NotLoadedObject Then
                Return ""
            End If
            ' If the value cannot be cast to Integer, the Catch returns an empty string.
            iIdleTime = CType(value, Integer)
        Catch
            Return ""
        End Try

        Dim idleTime As String = ""
        ' Worked example: 3725 exceeds 3600, giving "1h " and leaving 125. That gives "2m " and
        ' leaves 5, so the result is "Idle: 1h 2m 5s".
        If iIdleTime > 3600 Then
            idleTime &= (iIdleTime \ 3600).ToString & "h "
            iIdleTime = (iIdleTime Mod 3600)
        End If
        ' The tests are strict, so exactly 3600 becomes "60m " and exactly 60 becomes "60s".
        If iIdleTime > 60 Then
            idleTime &= (iIdleTime \ 60).ToString & "m "
            iIdleTime = (iIdleTime Mod 60)
        End If
        If iIdleTime > 0 Then
            idleTime &= iIdleTime.ToString & "s"
        End If
        ' Zero seconds produces just "Idle: ".
        Return "Idle: " & idleTime
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
