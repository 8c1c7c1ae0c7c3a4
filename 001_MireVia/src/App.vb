' Runs application startup: after the base startup, it registers the context menu and tooltip
' helpers, then routes dispatcher unhandled exceptions to DispatcherExceptionHandler.
Imports System.Windows
Imports System.Windows.Threading

Partial Public Class App

    Protected Overrides Sub OnStartup(ByVal e As StartupEventArgs)
        MyBase.OnStartup(e)

        ControlCenter.Classes.ContextMenuUtilities.RegisterPreviewForLeftClick()
        ControlCenter.Classes.ContextMenuUtilities.RegisterStyleEnforcement()
        ControlCenter.Classes.ToolTipUtilities.RegisterToolTipDuration()
        ControlCenter.Classes.ToolTipUtilities.RegisterToolTipShowDelay()

        AddHandler Dispatcher.UnhandledException, AddressOf DispatcherExceptionHandler
    End Sub


End Class
