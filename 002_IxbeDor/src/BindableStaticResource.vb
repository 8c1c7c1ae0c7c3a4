' Resolves a dynamic resource whose key comes from a binding evaluated against the target
' element's DataContext. ProvideValue rebuilds the binding with that DataContext as Source and
' evaluates it on a throwaway object. It stores the result as ResourceKey, then defers to
' DynamicResourceExtension. The key is read once, when the markup is applied.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Markup

Public Class BindableStaticResource
    Inherits System.Windows.DynamicResourceExtension

    Public Property Binding() As Binding
        Get
            Return Me._Binding
        End Get
        Set(ByVal value As Binding)
            Me._Binding = value
        End Set
    End Property
    Private _Binding As Binding

    Public Sub New()

    End Sub

    Public Sub New(sourceBinding As Binding)
        Binding = sourceBinding
    End Sub

    ''' <summary>
    ''' Registered as attached so a plain DependencyObject can serve as the target of the copied
    ''' binding.
    ''' </summary>
    Private Shared ReadOnly DummyProperty As DependencyProperty = DependencyProperty.RegisterAttached("Dummy", GetType(Object), GetType(DependencyObject), New UIPropertyMetadata(Nothing))

    Public Overrides Function ProvideValue(ByVal serviceProvider As IServiceProvider) As Object
        Dim provideValueTarget As IProvideValueTarget = DirectCast(serviceProvider.GetService(GetType(IProvideValueTarget)), IProvideValueTarget)
        Dim targetObject As Object = provideValueTarget.TargetObject

        ' The target must be a FrameworkElement and Binding must already be set; otherwise this
        ' line or the next throws.
        Dim targetElement As FrameworkElement = DirectCast(targetObject, FrameworkElement)

        Dim localBinding As New Binding() With {.Path = Binding.Path, .XPath = Binding.XPath, .Mode = Binding.Mode, .Converter = Binding.Converter, .ConverterParameter = Binding.ConverterParameter, .ConverterCulture = Binding.ConverterCulture, .StringFormat = Binding.StringFormat, .FallbackValue = Binding.FallbackValue, .TargetNullValue = Binding.TargetNullValue, .Source = targetElement.DataContext}

        Dim bindableSourceProvider As New DependencyObject()

        BindingOperations.SetBinding(bindableSourceProvider, DummyProperty, localBinding)

        ' Example: Path BrushKey with a DataContext whose BrushKey is "AccentBrush" yields
        ' ResourceKey "AccentBrush".
        Me.ResourceKey = bindableSourceProvider.GetValue(DummyProperty)

        Return MyBase.ProvideValue(serviceProvider)
    End Function
End Class
