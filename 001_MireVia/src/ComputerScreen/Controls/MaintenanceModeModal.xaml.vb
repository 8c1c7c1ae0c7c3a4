' Code-behind for a window that can be dragged by its body and that records itself in the shared
' g_OpenWindows.List under one fixed key while it is open. Loaded adds the entry and Closing
' removes it.
Imports MireVia.Localization
Imports EvvaLinCommon
Imports System.ComponentModel

Namespace ComputerScreen.Controls
    Public Class MaintenanceModeWindow

        Private nodeKey As String = "ComputerScreen\Maintenance Mode"

        Public Sub New()

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.

        End Sub

        Protected Overloads Sub OnMouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Me.MouseLeftButtonDown
            MyBase.OnMouseLeftButtonDown(e)
            ' DragMove lets the user move the window by pressing the left button on any part that
            ' a child control does not handle.
            Me.DragMove()
        End Sub

        Private Sub MaintenanceModeWindow_Closing() Handles Me.Closing
            If g_OpenWindows.List.ContainsKey(nodeKey) Then
                g_OpenWindows.List.Remove(nodeKey)
            End If
        End Sub

        Private Sub MaintenanceModeWindow_Loaded() Handles Me.Loaded
            ' The ContainsKey check keeps Add from throwing when an entry for this key already
            ' exists.
            If Not g_OpenWindows.List.ContainsKey(nodeKey) Then
                g_OpenWindows.List.Add(nodeKey, Me)
            End If
        End Sub
    End Class
End Namespace
