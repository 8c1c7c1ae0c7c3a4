' Returns the DataTemplate for a data tile view model, chosen by the converter's Mode. The
' template comes from the TileWrapper.Mappings entry for the view model's runtime type. A value
' that is not an IDataTileViewModel yields Nothing.
Imports System.Globalization
Imports System.Windows.Data
Imports IxbeDor.Integrations.Interfaces

Namespace ComputerScreen.Converters
Public Class TileTemplateConverter
    Implements IValueConverter

    'Gets or sets the mode with which to template the view model
    Public Property Mode As TileMode

    ''' <summary>
    ''' Normal is 0, so a converter whose Mode is never set uses the normal template.
    ''' </summary>
    Public Enum TileMode
        Minimized = -1
        Normal = 0
        Maximized = 1
    End Enum

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim viewModel = TryCast(value, IDataTileViewModel)
        If viewModel Is Nothing Then
            Return Nothing
        End If

        Select Case Mode
            Case TileMode.Minimized
                ' The key is GetType, the concrete runtime type, so each concrete view model class
                ' needs its own mapping.
                Return Classes.TileWrapper.Mappings(viewModel.GetType).MinimizedDataTemplate
            Case TileMode.Normal
                Return Classes.TileWrapper.Mappings(viewModel.GetType).NormalDataTemplate
            Case TileMode.Maximized
                Return Classes.TileWrapper.Mappings(viewModel.GetType).MaximizedDataTemplate
        End Select

        ' Reached only for a Mode outside the three named members.
        Return Nothing

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
