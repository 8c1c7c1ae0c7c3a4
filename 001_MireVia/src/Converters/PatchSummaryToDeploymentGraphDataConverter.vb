' Builds a DeploymentGraphViewModel from a patch summary row's visible success, failed and
' unattempted counts. Placeholder rows and unrecognised values pass through unchanged.
Imports System.Globalization
Imports System.Windows.Data
Imports EvvaLin.Data.Access.ViewModels
Imports MireVia.ViewModels
Imports DevExpress.Data.Async.Helpers
Imports DevExpress.Data

Namespace Converters
Public Class PatchSummaryToDeploymentGraphDataConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' A DevExpress placeholder for a row that is not loaded yet is returned as is.
        If TypeOf value Is NotLoadedObject Then
            Return value
        End If
        ' Rows delivered through a DevExpress cross-thread proxy are unwrapped to their original
        ' row, so that the patch summary type test can match.
        If TypeOf value Is ReadonlyThreadSafeProxyForObjectFromAnotherThread Then
            value = CType(value, ReadonlyThreadSafeProxyForObjectFromAnotherThread).OriginalRow
        End If

        Dim viewModel = TryCast(value, PMPatchSummaryViewModel)
        If viewModel IsNot Nothing Then
            Return New DeploymentGraphViewModel(viewModel.VisiblePatchSuccessCount, viewModel.VisiblePatchFailedCount, viewModel.VisiblePatchUnattemptedCount)
        End If

        ' A value that is not a patch summary, including null, is returned unchanged.
        Return value
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
