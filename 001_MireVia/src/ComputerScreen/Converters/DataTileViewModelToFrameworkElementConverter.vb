' For a tile view model, finds the element in a CustomTileLayoutControl whose DataContext is that
' view model, and maps such an element back again. values(0) must be the view model and values(1)
' the layout control. The layout control from the latest Convert call is kept in a field, so
' ConvertBack returns one only after Convert has run on the same instance.
Imports System.Windows
Imports System.Windows.Data
Imports IxbeDor.Classes
Namespace ComputerScreen.Converters
''' <summary>Converts a DataTileViewModel to a FrameworkElement</summary>
Public Class DataTileViewModelToFrameworkElementConverter
    Implements IMultiValueConverter

    ''' <summary>
    ''' Shared by Convert and ConvertBack, and reassigned on each Convert call, even when that call
    ''' returns Nothing.
    ''' </summary>
    Dim _layoutControl As CustomTileLayoutControl

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
        _layoutControl = TryCast(values(1), CustomTileLayoutControl)
        Dim viewModel As Interfaces.IEvvaLinComputerScreenDataTileViewModel = TryCast(values(0), Interfaces.IEvvaLinComputerScreenDataTileViewModel)

        If viewModel Is Nothing OrElse _layoutControl Is Nothing Then
            Return Nothing
        End If

        'Find the tile's view corresponding to the viewmodel's DataContext
        For Each tile As FrameworkElement In _layoutControl.Children
            ' Matching is by reference, so an equal but distinct view model object does not match.
            If tile.DataContext Is viewModel Then
                Return {tile}
            End If
        Next

        'Unable to find view associated with this viewModel
        If values(0) Is Nothing Then
            Return Nothing
        End If
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        If value Is Nothing Then
            Return Nothing
        End If
        ' Returns the element's DataContext cast to the tile view model interface, followed by the
        ' stored layout control, in the same order as Convert's inputs.
        Return {DirectCast(DirectCast(value, FrameworkElement).DataContext, Interfaces.IEvvaLinComputerScreenDataTileViewModel), _layoutControl}
    End Function
End Class
End Namespace
