' Shows a data tile's content at one of three sizes, chosen by which sealed subclass is placed in
' the view. Each subclass fixes Mode in its constructor. Whenever DataContext changes, the base
' class picks the data template for that mode, either from the plugin's own view or from the
' TileWrapper mapping by view model type. It then waits for a render pass and assigns the matching
' content. A tile whose setup throws is logged and collapsed.
Imports IxbeDor.Integrations.Interfaces
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data

Namespace ComputerScreen.Controls
Public MustInherit Class TileContentControl
  Inherits System.Windows.Controls.ContentControl

  ''' <summary>
  ''' Set once by the subclass constructor; None makes the control ignore DataContext changes.
  ''' </summary>
  Protected Mode As TileMode

  Protected Sub New()
  End Sub

  Private ReadOnly Property ViewModel As IDataTileViewModel
    Get
      Return TryCast(DataContext, IDataTileViewModel)
    End Get
  End Property



  ''' <summary>
  ''' Async Sub so the handler can await rendering; exceptions inside the Try blocks are caught and
  ''' logged here instead of propagating.
  ''' </summary>
  Private Async Sub TileContentControl_DataContextChanged(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
    If Mode = TileMode.None Then
      Return
    End If
    Dim dataTileViewModel = ViewModel
    If dataTileViewModel Is Nothing Then
      Me.Content = Nothing
      Me.ContentTemplate = Nothing
    ElseIf TypeOf dataTileViewModel Is IComputerScreenPluginDataTileViewModel Then
      Dim pluginDTVM = DirectCast(dataTileViewModel, IComputerScreenPluginDataTileViewModel)
      ' Without a plugin view there are no templates, so the previous content and template stay.
      If pluginDTVM.View Is Nothing Then
        Return
      End If

      Try
        Select Case Mode
          Case TileMode.Normal
            Me.ContentTemplate = pluginDTVM.View.NormalContentTemplate
            ' The template is applied and rendered before content is set. If DataContext has
            ' changed during the await, a newer call owns the control, so this one stops.
            Await AsyncHelpers.RenderAsync()
            If ViewModel IsNot dataTileViewModel Then Return
            Me.Content = dataTileViewModel.NormalViewModel
          Case TileMode.Maximized
            Me.ContentTemplate = pluginDTVM.View.MaximizedContentTemplate
            Await AsyncHelpers.RenderAsync()
            If ViewModel IsNot dataTileViewModel Then Return
            Me.Content = dataTileViewModel.MaximizedViewModel
          Case TileMode.Minimized
            Me.ContentTemplate = pluginDTVM.View.MinimizedContentTemplate
            Await AsyncHelpers.RenderAsync()
            If ViewModel IsNot dataTileViewModel Then Return
            Me.Content = dataTileViewModel.MinimizedViewModel
        End Select
      Catch ex As Exception
        g_Logger.LogException(ex, $"Unable to set Plugin Data Tile state content or content template for {dataTileViewModel.Name} ({dataTileViewModel.Guid}). This plugin is being disabled from the view as it cannot be rendered.")
        Me.Content = Nothing
        ' Nothing in this class sets Visibility back, so the control stays hidden for later
        ' contexts.
        Me.Visibility = System.Windows.Visibility.Collapsed
      End Try
    Else
      Dim isLegacyTile As Boolean = False
      If TypeOf dataTileViewModel Is LegacyPluginDataTileViewModel Then
        ' A legacy tile view model is shown as its own content and is assigned before the
        ' template. The Content lines below keep it instead of a child view model.
        Me.Content = dataTileViewModel
        isLegacyTile = True
      End If

      Try
        Select Case Mode
          Case TileMode.Normal
            ' Indexed by the view model's runtime type, so a subclass gets the templates
            ' registered for its exact type, not its base type's.
            Me.ContentTemplate = Classes.TileWrapper.Mappings(dataTileViewModel.GetType()).NormalDataTemplate
            Await AsyncHelpers.RenderAsync()
            If ViewModel IsNot dataTileViewModel Then Return
            Me.Content = If(isLegacyTile, Me.Content, dataTileViewModel.NormalViewModel)
          Case TileMode.Maximized
            Me.ContentTemplate = Classes.TileWrapper.Mappings(dataTileViewModel.GetType()).MaximizedDataTemplate
            Await AsyncHelpers.RenderAsync()
            If ViewModel IsNot dataTileViewModel Then Return
            Me.Content = If(isLegacyTile, Me.Content, dataTileViewModel.MaximizedViewModel)
          Case TileMode.Minimized
            Me.ContentTemplate = Classes.TileWrapper.Mappings(dataTileViewModel.GetType()).MinimizedDataTemplate
            Await AsyncHelpers.RenderAsync()
            If ViewModel IsNot dataTileViewModel Then Return
            Me.Content = If(isLegacyTile, Me.Content, dataTileViewModel.MinimizedViewModel)
        End Select
      Catch ex As Exception
        g_Logger.LogException(ex, $"Unable to set Plugin Data Tile state content or content template for {dataTileViewModel.Name} ({dataTileViewModel.Guid}). This plugin is being disabled from the view as it cannot be rendered.")
        Me.Content = Nothing
        Me.Visibility = System.Windows.Visibility.Collapsed
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Numeric values are fixed at 0 to 3, with None being the value of an unset field.
  ''' </summary>
  Public Enum TileMode As Integer
    None = 0
    Minimized = 1
    Normal = 2
    Maximized = 3
  End Enum

End Class

Public NotInheritable Class MaximizedTileControl
  Inherits TileContentControl

  Public Sub New()
    Mode = TileMode.Maximized
  End Sub

End Class

Public NotInheritable Class NormalTileControl
  Inherits TileContentControl

  Public Sub New()
    Mode = TileMode.Normal
  End Sub

End Class

Public NotInheritable Class MinimizedTileControl
  Inherits TileContentControl

  Public Sub New()
    Mode = TileMode.Minimized
  End Sub

End Class
End Namespace
