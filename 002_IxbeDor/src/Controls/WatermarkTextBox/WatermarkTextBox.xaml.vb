' Adds a watermark to a TextBox as two dependency properties: Watermark holds any object and
' WatermarkTemplate an optional DataTemplate for showing it, and both default to Nothing. The
' shared constructor overrides DefaultStyleKey, so WPF looks for a style keyed on this type
' instead of TextBox's, and that style is where the watermark is drawn.
Imports System.Windows

Namespace Controls.WatermarkTextBox
Public Class WatermarkTextBox
    Inherits System.Windows.Controls.TextBox
    ''' <summary>
    ''' Watermark is typed Object so text, an element or data can be supplied and rendered through
    ''' WatermarkTemplate.
    ''' </summary>
    Public Shared ReadOnly WatermarkProperty As DependencyProperty = _
         DependencyProperty.Register("Watermark", GetType(Object), GetType(WatermarkTextBox), New UIPropertyMetadata(Nothing))
    Public Property Watermark() As Object
        Get
            Return GetValue(WatermarkProperty)
        End Get
        Set(ByVal value As Object)
            SetValue(WatermarkProperty, value)
        End Set
    End Property
    Public Shared ReadOnly WatermarkTemplateProperty As DependencyProperty = _
         DependencyProperty.Register("WatermarkTemplate", GetType(DataTemplate), GetType(WatermarkTextBox), New UIPropertyMetadata(Nothing))
    Public Property WatermarkTemplate() As DataTemplate
        Get
            Return CType(GetValue(WatermarkTemplateProperty), DataTemplate)
        End Get
        Set(ByVal value As DataTemplate)
            SetValue(WatermarkTemplateProperty, value)
        End Set
    End Property
    Public Sub New()
    End Sub

    Shared Sub New()
        DefaultStyleKeyProperty.OverrideMetadata(GetType(WatermarkTextBox), New FrameworkPropertyMetadata(GetType(WatermarkTextBox)))
    End Sub
End Class
End Namespace
