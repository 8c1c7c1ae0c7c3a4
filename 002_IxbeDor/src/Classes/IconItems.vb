Imports System.Windows.Controls
Imports System.Windows.Media

Namespace Classes
    ''' <summary>
    ''' An icon named by its provider and value: Guid.Empty is this library's Constants.Icons,
    ''' another Guid an add-on's icon provider.
    ''' </summary>
    Public Class IconItem
        Public Sub New(iconProviderGuid As Guid, iconValue As Integer)
            Me.IconProviderGuid = iconProviderGuid
            Me.IconValue = iconValue
        End Sub

        Public ReadOnly Property IconProviderGuid As Guid
        Public ReadOnly Property IconValue As Integer

        ''' <summary>
        ''' The resource key the icon is drawn from: the Icons name for built-in icons, else
        ''' "provider:value".
        ''' </summary>
        Public ReadOnly Property ResourceKey As String
            Get
                If IconProviderGuid = Guid.Empty Then Return CType(IconValue, Constants.Icons).ToString()
                Return String.Format("{0}:{1}", IconProviderGuid, IconValue)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' An icon with a tool tip (shown when ShowToolTip).
    ''' </summary>
    Public Class ToolTipIconItem
        Inherits IconItem

        Public Sub New(iconProviderGuid As Guid, iconValue As Integer, toolTip As String, showToolTip As Boolean)
            MyBase.New(iconProviderGuid, iconValue)
            Me.ToolTip = toolTip
            Me.ShowToolTip = showToolTip
        End Sub

        Public ReadOnly Property ToolTip As String
        Public ReadOnly Property ShowToolTip As Boolean
    End Class

    ''' <summary>
    ''' Marks a control by whether it has icons to show (VisibilityIcons.True) or none (False),
    ''' so styles can collapse empty icon rows.
    ''' </summary>
    Public NotInheritable Class VisibilityHelper
        Private Sub New()
        End Sub

        Public Enum VisibilityIcons
            [True]
            [False]
        End Enum

        Public Shared ReadOnly VisibilityIconsProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("VisibilityIcons", GetType(VisibilityIcons), GetType(VisibilityHelper),
                                                New PropertyMetadata(VisibilityIcons.False))

        Public Shared Function GetVisibilityIcons(element As DependencyObject) As VisibilityIcons
            Return DirectCast(element.GetValue(VisibilityIconsProperty), VisibilityIcons)
        End Function

        Public Shared Sub SetVisibilityIcons(element As DependencyObject, value As VisibilityIcons)
            element.SetValue(VisibilityIconsProperty, value)
        End Sub
    End Class

    ''' <summary>
    ''' Shows a row of icons (IconItems) in IconBrush; each icon is the resource named by its
    ''' ResourceKey, with its tool tip in ToolTipStyle.
    ''' </summary>
    Public Class MultiIconPresenter
        Inherits ItemsControl

        Public Shared ReadOnly IconProperty As DependencyProperty =
            DependencyProperty.Register("Icon", GetType(IEnumerable(Of IconItem)), GetType(MultiIconPresenter),
                                        New PropertyMetadata(Nothing, AddressOf OnIconChanged))
        Public Shared ReadOnly IconBrushProperty As DependencyProperty =
            DependencyProperty.Register("IconBrush", GetType(Brush), GetType(MultiIconPresenter))
        Public Shared ReadOnly ToolTipStyleProperty As DependencyProperty =
            DependencyProperty.Register("ToolTipStyle", GetType(Style), GetType(MultiIconPresenter))

        Public Sub New()
            Dim panel As New FrameworkElementFactory(GetType(StackPanel))
            panel.SetValue(StackPanel.OrientationProperty, Orientation.Horizontal)
            ItemsPanel = New ItemsPanelTemplate(panel)
        End Sub

        Public Property Icon As IEnumerable(Of IconItem)
            Get
                Return DirectCast(GetValue(IconProperty), IEnumerable(Of IconItem))
            End Get
            Set(value As IEnumerable(Of IconItem))
                SetValue(IconProperty, value)
            End Set
        End Property

        Public Property IconBrush As Brush
            Get
                Return DirectCast(GetValue(IconBrushProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(IconBrushProperty, value)
            End Set
        End Property

        Public Property ToolTipStyle As Style
            Get
                Return DirectCast(GetValue(ToolTipStyleProperty), Style)
            End Get
            Set(value As Style)
                SetValue(ToolTipStyleProperty, value)
            End Set
        End Property

        Private Shared Sub OnIconChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim presenter = DirectCast(d, MultiIconPresenter)
            Dim icons = TryCast(e.NewValue, IEnumerable(Of IconItem))
            presenter.ItemsSource = icons
            VisibilityHelper.SetVisibilityIcons(presenter, If(icons IsNot Nothing AndAlso icons.Any(), VisibilityHelper.VisibilityIcons.True, VisibilityHelper.VisibilityIcons.False))
        End Sub

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New Controls.IconImage() With {.Width = 16, .Height = 16, .Margin = New Thickness(1, 0, 1, 0)}
        End Function

        Protected Overrides Sub PrepareContainerForItemOverride(element As DependencyObject, item As Object)
            MyBase.PrepareContainerForItemOverride(element, item)
            Dim image = DirectCast(element, Controls.IconImage)
            Dim icon = DirectCast(item, IconItem)
            image.Icon = TryCast(TryFindResource(icon.ResourceKey), Geometry)
            If IconBrush IsNot Nothing Then image.Foreground = IconBrush
            Dim tip = TryCast(icon, ToolTipIconItem)
            If tip IsNot Nothing AndAlso tip.ShowToolTip Then
                image.ToolTip = New ToolTip() With {.Content = tip.ToolTip, .Style = ToolTipStyle}
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Helpers for walking the WPF element tree.
    ''' </summary>
    Public NotInheritable Class HelperFunctions
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The nearest ancestor of type T of child (child itself when includeSelf), through the
        ''' visual tree and, where that ends, the logical tree; Nothing when there is none.
        ''' </summary>
        Public Shared Function TryFindParent(Of T As DependencyObject)(child As DependencyObject, Optional includeSelf As Boolean = False) As T
            Dim current = If(includeSelf, child, GetParent(child))
            While current IsNot Nothing
                Dim found = TryCast(current, T)
                If found IsNot Nothing Then Return found
                current = GetParent(current)
            End While
            Return Nothing
        End Function

        Private Shared Function GetParent(child As DependencyObject) As DependencyObject
            If child Is Nothing Then Return Nothing
            Dim contentElement = TryCast(child, ContentElement)
            If contentElement IsNot Nothing Then
                Dim parent = ContentOperations.GetParent(contentElement)
                If parent IsNot Nothing Then Return parent
                Dim frameworkContent = TryCast(contentElement, FrameworkContentElement)
                Return If(frameworkContent IsNot Nothing, frameworkContent.Parent, Nothing)
            End If
            If TypeOf child Is Visual OrElse TypeOf child Is Media3D.Visual3D Then
                Dim parent = VisualTreeHelper.GetParent(child)
                If parent IsNot Nothing Then Return parent
            End If
            Dim element = TryCast(child, FrameworkElement)
            Return If(element IsNot Nothing, element.Parent, Nothing)
        End Function
    End Class
End Namespace
