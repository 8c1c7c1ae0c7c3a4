Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces

Namespace RemoteConnections.Tunnels.Controls.ViewModels
    ''' <summary>
    ''' Backs a modal dialog that collects a tunnel's target IPv4 address and a reason before the
    ''' host acts on OK or Cancel. The address setter checks each value against the anchored octet
    ''' pattern and falls back to loopback on a mismatch. The reason is seeded from configuration in
    ''' the constructor and decides, through CanUserSubmitEntry, whether the OK button is enabled.
    ''' The dialog host reads Buttons and ShowClose through IDialogButtonProvider, and
    ''' property-change subscriptions are passed through to the base view model. A help view model
    ''' for the in-app documentation pane is built lazily on first read.
    ''' </summary>
    Public Class TunnelCreationModalViewModel
        Inherits IxbeDor.ViewModelBase
        Implements IDialogButtonProvider, INotifyPropertyChanged, IDisposable


        ''' <summary>
        ''' Matches four dotted octets, each from 0 to 255. The pattern is anchored, so the whole
        ''' value must be the address.
        ''' </summary>
        Private ReadOnly _iPRegex As New Regex("\A(([01]?\d?\d|2[0-4]\d|25[0-5])\.){3}([01]?\d?\d|2[0-4]\d|25[0-5])\z")

        Sub New()
            MyBase.New()
            ' The default reason comes from configuration. A non-blank default leaves OK enabled
            ' when the dialog first opens.
            _reason = objConfig.Prop("CCVNCReason", "Requested by the user")
        End Sub

        Private _targetAddress As String = "127.0.0.1"
        Public Property TargetAddress As String
            Get
                Return _targetAddress
            End Get
            Set(value As String)
                If _iPRegex.IsMatch(value) Then
                    ' A valid address is stored straight into the field without going through
                    ' SetProperty.
                    _targetAddress = value
                Else
                    MessageBox.Show($"Invalid IP Address.")
                    ' A rejected value is never stored; the field resets to loopback instead of
                    ' keeping the previous address.
                    SetProperty(_targetAddress, "127.0.0.1")
                End If
            End Set
        End Property

        Private _reason As String
        Public Property Reason As String
            Get
                Return _reason
            End Get
            Set(value As String)
                _reason = value
            End Set
        End Property


        Private Class HelpViewModel
            Inherits MireVia.ControlCenter.Controls.InAppDoc.InAppDocViewModel

            ''' <summary>
            ''' Supplies the fixed documentation address that the in-app doc base class loads.
            ''' </summary>
            Protected Overrides Function GetUrl() As String
                Return "https://docs.velriren.com/?cid=CC_Computers_Redirectors_TunnelOnly&psa=1"
            End Function
        End Class

        Private _helpViewModel As HelpViewModel
        Public ReadOnly Property DocViewModel As INotifyPropertyChanged
            Get
                ' Created on first access and reused after that.
                If _helpViewModel Is Nothing Then _helpViewModel = New HelpViewModel()
                Return _helpViewModel
            End Get
        End Property

        ''' <summary>
        ''' OK is gated by CanUserSubmitEntry. Cancel carries no condition.
        ''' </summary>
        Private ReadOnly _buttons As New BindableCollection(Of IDialogButton) From
            {
                New DialogButton("OK", DialogResult.OK, AddressOf CanUserSubmitEntry),
                New DialogButton("CANCEL", DialogResult.Cancel)
            }

        Public ReadOnly Property Buttons As IBindableCollection(Of IDialogButton) Implements IDialogButtonProvider.Buttons
            Get
                Return _buttons
            End Get
        End Property

        ''' <summary>
        ''' Declared Shadows so that listeners attach to the base class's event; RaiseEvent is
        ''' empty, so notifications only arrive when the base raises them.
        ''' </summary>
        Public Shadows Custom Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
            AddHandler(value As PropertyChangedEventHandler)
                AddHandler MyBase.PropertyChanged, value
            End AddHandler
            RemoveHandler(value As PropertyChangedEventHandler)
                RemoveHandler MyBase.PropertyChanged, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As PropertyChangedEventArgs)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Called through the OK button's condition, so its result reflects the current Reason each
        ''' time the button is checked.
        ''' </summary>
        Public Function CanUserSubmitEntry() As Boolean
            ' A null, empty or whitespace-only reason blocks submission.
            If String.IsNullOrWhiteSpace(Reason) Then _
                Return False
            Return True
        End Function


#Region "IDisposable Support"
        Private disposedValue As Boolean

        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub
#End Region

        Public ReadOnly Property ShowClose As Boolean Implements IDialogButtonProvider.ShowClose
            Get
                ' Tells the dialog host not to offer a separate close control.
                Return False
            End Get
        End Property
    End Class
End Namespace
