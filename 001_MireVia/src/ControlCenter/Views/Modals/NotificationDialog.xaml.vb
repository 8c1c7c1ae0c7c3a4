Option Strict On

Imports System.ComponentModel
Imports System.Windows.Input
Imports Microsoft.Win32

Namespace ControlCenter.Views.Modals
''' <summary>
''' Dialog that points the user to the server's web console. It can be hidden for good through the
''' "don't show" checkbox.
''' </summary>
Public Class NotificationDialog
    ''' <summary>
    ''' The URI to the devices defined site
    ''' </summary>

    Private ReadOnly _fqdn As String = String.Empty

    ''' <summary>
    ''' Initializer for the basic notif dialog
    ''' </summary>
    ''' <param name="fqdn">The fqdn of the server to retrieve hyperlink</param>
    Public Sub New(fqdn As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If (fqdn.StartsWith("https://") = False) Then
            ' A value without the https scheme gets it added. "/Automate" is appended in both
            ' branches. A Nothing fqdn throws here.
            _fqdn = [String].Format("https://{0}/Automate", fqdn)
        Else
            _fqdn = [String].Format("{0}/Automate", fqdn)
        End If

    End Sub

    ''' <summary>
    ''' Open the device's hyperlink when "configure device" is clicked
    ''' </summary>
    Private Sub ButtonAction_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles buttonAction.MouseDown
        Try
            ' Starting a URL through the shell opens it in the default browser. A failure is
            ' logged, and the window still closes.
            Process.Start(Me._fqdn)
        Catch ex As Exception
            modMain.g_Logger.LogException(ex, "Unable to find default web browser")
        End Try
        ' Closing raises the Closing handler, which stores the hide preference.
        Close()
    End Sub

    ''' <summary>
    ''' Close the notif window when X is clicked
    ''' </summary>
    Private Sub ButtonClose_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles buttonClose.MouseDown
        Close()
    End Sub

    ''' <summary>
    ''' Allow the window to move when clicked and dragged
    ''' </summary>
    Private Sub NotificationWindow_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles Me.MouseDown
        ' DragMove throws unless the left button is down, so only left clicks start a drag.
        If e.ChangedButton = MouseButton.Left Then [DragMove]()
    End Sub

    ''' <summary>
    ''' Save the hide preference to the registry when the window closes
    ''' </summary>
    Private Sub NotificationWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Dim closeRegistry As RegistryKey = Nothing
        If (checkboxDontShow.IsChecked.GetValueOrDefault()) Then
            Try
                ' If the Config key does not exist, OpenSubKey returns Nothing, and the resulting
                ' exception is only logged.
                closeRegistry = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\EvvaLin\Client\Config", True)
                Using notifDialog = closeRegistry.CreateSubKey("Options")
                    notifDialog.SetValue("HideNotificationDialog", True)
                End Using
            Catch ex As Exception
                modMain.g_Logger.LogException(ex, "Unable to set registry key for dialog preferences")
            Finally
                If closeRegistry IsNot Nothing Then closeRegistry.Close()
            End Try
        End If
    End Sub


End Class
End Namespace
