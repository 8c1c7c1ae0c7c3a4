' Holds the prompt and the typed answer for a dialog that maps a network drive or printer, with
' the prompt chosen from the device type.
Namespace ComputerScreen.Controls
Public Class MapNetworkDriveModalViewModel
    Public Sub New(ByVal Type As EvvaLinCommon.ManagedEnums.NetworkNeighborhoodDeviceType)
        ' Any type other than Drive gets the printer prompt, which also accepts * for the next
        ' available device.
        If Type = EvvaLinCommon.ManagedEnums.NetworkNeighborhoodDeviceType.Drive Then
            PromptText = "Enter a drive letter for this network drive:"
        Else
            PromptText = "Enter a printer port for this network printer or enter * for the next available device:"
        End If
        Me.Type = Type
    End Sub
    Private _Type As EvvaLinCommon.ManagedEnums.NetworkNeighborhoodDeviceType
    Private _PromptText As String
    Private _Input As String

    Public Property Type() As EvvaLinCommon.ManagedEnums.NetworkNeighborhoodDeviceType
        Get
            Return _Type
        End Get
        Set(ByVal value As EvvaLinCommon.ManagedEnums.NetworkNeighborhoodDeviceType)
            _Type = value
        End Set
    End Property

    Public Property PromptText() As String
        Get
            Return _PromptText
        End Get
        Set(ByVal value As String)
            _PromptText = value
        End Set
    End Property

    ''' <summary>
    ''' Stores whatever is typed without checking it against the prompt.
    ''' </summary>
    Public Property Input() As String
        Get
            Return _Input
        End Get
        Set(ByVal value As String)
            _Input = value
        End Set
    End Property
End Class
End Namespace
