Imports System.ComponentModel
Imports System.Windows.Controls
Imports IxbeDor
Imports MireVia.ControlCenter.ViewModels

Namespace ControlCenter.Views
''' <summary>
''' Main window; whether it closes is decided by the view model, told whether ForceClose was called.
''' </summary>
Public Class ControlCenterView

    ''' <summary>
    ''' Allows for the Forced Closing of the Window
    ''' </summary>
    ''' <remarks>Forced Closing intended for the application closing instances.</remarks>
    Private _forceClose As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Call once before the window can close or the logo is used; a second call would attach
    ''' Closing twice.
    ''' </summary>
    Public Sub Initialize(ControlCenterViewModel As ControlCenterViewModel)

        'Attach Closing handler
        AddHandler Closing, AddressOf ControlCenterView_Closing

        Me.DataContext = ControlCenterViewModel

    End Sub


    ''' <summary>
    ''' Throws unless DataContext is a ControlCenterViewModel.
    ''' </summary>
    Public Property ControlCenterLogo As Byte()
        Get
            Return CType(DataContext, ControlCenterViewModel).TopNavViewModel.ControlCenterLogo
        End Get
        Set(value As Byte())
            CType(DataContext, ControlCenterViewModel).TopNavViewModel.ControlCenterLogo = value
        End Set
    End Property


    Private Sub ControlCenterView_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded

        'The following code nests all setup task within the GUI thread 
        'instead of having the Delegate set things up in another thread.

        'Check if DataContext already set
        If DataContext IsNot Nothing Then
            Dim contextModel = TryCast(DataContext, ControlCenterViewModel)

            ' Runs only when Initialize set the view model before Loaded fired.
            contextModel?.TasksFollowingLoadCompletion()
        End If

    End Sub

    'Allow ViewModel to Access Window Title
    Public Sub SetWindowTitleMessage(message As String)

        'Replace Title with last message
        Dim title As String = "Automate Control Center"

        ' A non-blank branding entry replaces the default name.
        If objConfig.Branding(2) IsNot Nothing Then
            If Not String.IsNullOrWhiteSpace(objConfig.Branding(2).ToString()) Then _
                title = objConfig.Branding(2).ToString()
        End If

        Dim contextModel = TryCast(DataContext, ControlCenterViewModel)

        If contextModel IsNot Nothing Then

            If contextModel IsNot Nothing Then
                If String.IsNullOrWhiteSpace(message) Then
                    contextModel.WindowTitle = title
                Else
                    ' For example, "Automate Control Center" with message "Connecting" gives
                    ' "Automate Control Center - Connecting".
                    contextModel.WindowTitle = $"{title} - {message}"
                End If
            End If
        End If

    End Sub


    Public Sub ForceClose()
        'Set Force Flag to True to Allow Window Closing instead of hiding
        'tell form to forclose itself rather than hide
        _forceClose = True
        Close()
    End Sub

    ''' <summary>
    ''' Cancels the close whenever AttemptClose returns False.
    ''' </summary>
    Private Sub ControlCenterView_Closing(sender As Object, e As CancelEventArgs)
        'Check DataContext for local appplication closing instances
        e.Cancel = Not CType(DataContext, ControlCenterViewModel).AttemptClose(_forceClose)
    End Sub

End Class
End Namespace
