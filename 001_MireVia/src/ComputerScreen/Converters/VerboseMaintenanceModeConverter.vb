' A binding converter that turns maintenance-mode fields into display text, with the meaning
' chosen by the converter parameter. With "User", fixed negative codes become labels and any other
' integer is looked up as a name in the users table. With "Ignore", 1, 2 and 3 become "Alerts",
' "Scripts" and "Alerts & Scripts". A Nothing value shows "--"; any other case gives Nothing.
Imports System.Globalization
Imports System.Windows.Data

Namespace ComputerScreen.Converters
    Public Class VerboseMaintenanceModeConverter
        Implements IValueConverter
        ''' <summary>
        ''' Taken from objdbfrm each time a converter instance is created.
        ''' </summary>
        Private objDB As db = objdbfrm

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value Is Nothing Then Return "--"
            Dim user As String = ""
            If TypeOf parameter Is String Then
                If parameter.ToString = "User" Then
                    If TypeOf value Is Integer Then
                        Dim [type] As Integer = DirectCast(value, Integer)
                        Select Case [type]
                            Case -16
                                Return "Script"
                            Case -8
                                Return "Patch Manager"
                            Case -4
                                Return "Location Based"
                            Case -2
                                Return "Group Based"
                            Case -1
                                Return "OverLap"
                        End Select

                        ' Reached for integers outside the fixed codes. For example, 42 gives the
                        ' Name of the users row with userid 42, followed by " (42)".
                        user = objDB.GetValue($"Select Name from users where userid={value.ToString}", "-9999", False)
                        Return $"{user} ({value.ToString})"
                    End If
                ElseIf parameter.ToString = "Ignore" Then
                    If TypeOf value Is Integer Then
                        Select Case DirectCast(value, Integer)
                            Case 1
                                Return "Alerts"
                            Case 2
                                Return "Scripts"
                            Case 3
                                Return "Alerts & Scripts"
                        End Select
                    End If
                End If
            End If
            ' Also reached for an unknown parameter, a non-Integer value, or an Ignore code other
            ' than 1 to 3.
            Return Nothing
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' Returns the value unchanged, so a two-way binding writes back whatever the target
            ' holds.
            Return value
        End Function
    End Class
End Namespace
