Imports System.Windows

Namespace ComputerScreen.Controls
    ''' <summary>
    ''' The icon and caption of the computer screen's toolbar buttons (Tools, Screenshot, Chat,
    ''' Plug-ins in ComputerScreenView.xaml), which their template shows.
    ''' </summary>
    Partial Public Class IconButton

        Public Shared ReadOnly IconTextProperty As DependencyProperty =
            DependencyProperty.Register(NameOf(IconText), GetType(Object), GetType(IconButton))

        Public Shared ReadOnly ButtonTextProperty As DependencyProperty =
            DependencyProperty.Register(NameOf(ButtonText), GetType(String), GetType(IconButton))

        Public Property IconText As Object
            Get
                Return GetValue(IconTextProperty)
            End Get
            Set(ByVal value As Object)
                SetValue(IconTextProperty, value)
            End Set
        End Property

        Public Property ButtonText As String
            Get
                Return CStr(GetValue(ButtonTextProperty))
            End Get
            Set(ByVal value As String)
                SetValue(ButtonTextProperty, value)
            End Set
        End Property
    End Class
End Namespace
