Imports System.Globalization
Imports EvvaLinCommon.ManagedEnums

Namespace ComputerScreen.Converters
''' <summary>
''' Turns a network neighborhood device type into the maximum input length that a WPF binding
''' applies, converting one way only.
''' </summary>
Public Class NeighborhoodDeviceTypeToMaxLengthConverter
    Implements Windows.Data.IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements Windows.Data.IValueConverter.Convert
        ' Domain allows 1 and Workgroup allows 5. Every other device type is effectively unlimited
        ' through Integer.MaxValue.
        Select Case DirectCast(value, NetworkNeighborhoodDeviceType)
            Case NetworkNeighborhoodDeviceType.Domain : Return 1
            Case NetworkNeighborhoodDeviceType.Workgroup : Return 5
        End Select
        ' Reached by every other member and by any undefined numeric value of the enum, so those
        ' types get no practical length limit.
        Return Integer.MaxValue
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements Windows.Data.IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class

End Namespace
