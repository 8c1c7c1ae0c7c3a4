' Maps a nullable Boolean to one of three configurable objects, True, False or Null, for one-way
' bindings. ConvertBack throws, so two-way use fails.
Imports System.Windows
Imports System.Windows.Data

Namespace ComputerScreen.Controls
    Public Class NullableBoolToObjectConverter
        Implements IValueConverter

        ''' <summary>
        ''' Any of the three outputs left unset is Nothing, so the matching input converts to
        ''' Nothing.
        ''' </summary>
        Public Property [True]() As Object
            Get
                Return _True
            End Get
            Set(ByVal value As Object)
                _True = Value
            End Set
        End Property
        Private _True As Object

        Public Property [False]() As Object
            Get
                Return _False
            End Get
            Set(ByVal value As Object)
                _False = Value
            End Set
        End Property
        Private _False As Object

        Public Property Null() As Object
            Get
                Return _Null
            End Get
            Set(ByVal value As Object)
                _Null = Value
            End Set
        End Property
        Private _Null As Object
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            ' Nothing stands for a null Boolean?; any other value that fails this type test returns Nothing.
            If value Is Nothing Then
                Return Me.Null
            End If
            ' A boxed Boolean also passes this test, so plain Boolean sources work too.
            If TypeOf value Is Boolean? Then
                Dim v = CType(value, Boolean?)
                If Not v.HasValue Then
                    Return Me.Null
                End If
                ' With True=Visible, False=Collapsed and Null=Hidden set in XAML, a bound False
                ' yields Collapsed.
                If v.Value Then
                    Return Me.True
                End If
                Return Me.False
            End If
            Return Nothing
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' Only Convert is supported.
            Throw New NotImplementedException
        End Function
    End Class
End Namespace
