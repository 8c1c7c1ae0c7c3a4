' Maps a patching stage to a Boolean. The result is False only for Production or a missing value,
' and True for every other defined stage. Strings are parsed as PatchingStages; any other value is
' converted to the enum directly.
Imports System.Globalization
Imports System.Windows.Data
Imports MireVia.PatchManagerModels

Namespace Converters

    ''' <summary>
    ''' Converts approval policy values for visibility in the patch view user interface
    ''' </summary>
    Public Class StageToBooleanConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If Value Is Nothing Then
                Return False
            Else
                Dim Stage As PatchingStages
                If TypeOf Value Is String Then
                    ' Enum.Parse here is case-sensitive and also accepts numeric strings. An
                    ' unknown name throws, and a number that is not a member parses but then fails
                    ' the IsDefined check with an ArgumentException.
                    Stage = [Enum].Parse(GetType(PatchingStages), Value.ToString)
                Else
                    Stage = Value
                End If

                'check if parameter is a member of the PatchingStages type
                If Not [Enum].IsDefined(GetType(PatchingStages), Stage) Then Throw New ArgumentException(Value.ToString & " is not a patching stage")

                Select Case Stage
                    Case PatchingStages.Production
                        Return False
                    Case Else
                        Return True
                End Select
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException
        End Function
    End Class
End Namespace
