' Hosts a Windows Forms tab page, taken from the legacy tile view model in DataContext, inside
' this WPF control, and tears that hosting down on Dispose. Callers must call Dispose to release
' the Windows Forms controls, because nothing here does it automatically.
Imports System.Windows

Namespace ComputerScreen.Controls
Public Class LegacyTileControl
  Inherits System.Windows.Controls.UserControl
  Implements IDisposable

  Private disposedValue As Boolean

  Public Sub New()
    InitializeComponent()
  End Sub

  Private ReadOnly Property ViewModel As ViewModels.Tiles.Data.LegacyPluginDataTileViewModel
    Get
      Return TryCast(DataContext, ViewModels.Tiles.Data.LegacyPluginDataTileViewModel)
    End Get
  End Property

  Private Sub LegacyTileControl_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
    ' Any other DataContext, or a view model without a tab page, leaves the currently shown page
    ' in place.
    If ViewModel IsNot Nothing Then
      Dim tabPage As System.Windows.Forms.TabPage = ViewModel.TabPage
      If tabPage IsNot Nothing Then
        ' Clearing first keeps exactly one page shown after each context change.
        LegacyTabControl.TabPages.Clear()
        LegacyTabControl.TabPages.Add(tabPage)
      End If
    End If
  End Sub

  ' IDisposable
  Protected Overridable Sub Dispose(disposing As Boolean)
    If Not Me.disposedValue Then
      If disposing Then
        Me.LegacyTabControl.Dispose()
        Me.WinFormHost.Child = Nothing
        Me.WinFormHost.Dispose()
        Me.Container.Children.Clear()
        Me.LegacyTabControl.Visible = False
      End If
    End If
    Me.disposedValue = True
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
  End Sub


End Class
End Namespace
