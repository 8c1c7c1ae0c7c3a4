' Maps an extra field's stored string value to a check-box state and back, writing checked as "1"
' and unchecked as "0".
Imports System.Globalization
Imports System.Windows.Data

Namespace Classes.Converters
    Public Class ExtraDataFieldValueToCheckedStateConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value Is Nothing Then Return False

            ' The comparison ignores case, so "Checked" and "CHECKED" both count. Any other text
            ' must parse as a non-zero integer: "5" or "-1" is checked, while "0", "" or "yes" is
            ' not.
            Dim strVal As String = DirectCast(value, String).ToLowerInvariant()
            If strVal = "checked" Then Return True

            Dim intVal As Integer
            If Integer.TryParse(strVal, intVal) AndAlso intVal <> 0 Then
                Return True
            End If

            Return False
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            If Not DirectCast(value, Boolean) Then
                Return "0" 'unchecked
            Else
                Return "1" 'checked
            End If
        End Function
    End Class
End Namespace
