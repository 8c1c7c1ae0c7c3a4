Imports System.Globalization
Imports System.Resources

Namespace Resources
    ''' <summary>
    ''' The texts of this library's controls, read from Strings.resx in the current UI culture
    ''' (XAML reads them through x:Static).
    ''' </summary>
    Public NotInheritable Class Strings
        Private Sub New()
        End Sub

        Private Shared _resourceManager As ResourceManager

        Public Shared ReadOnly Property ResourceManager As ResourceManager
            Get
                If _resourceManager Is Nothing Then
                    _resourceManager = New ResourceManager("IxbeDor.Strings", GetType(Strings).Assembly)
                End If
                Return _resourceManager
            End Get
        End Property

        Public Shared Property Culture As CultureInfo

        Public Shared ReadOnly Property Details_AgentStatus As String
            Get
                Return ResourceManager.GetString("Details_AgentStatus", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property Details_AMT As String
            Get
                Return ResourceManager.GetString("Details_AMT", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property Details_Device As String
            Get
                Return ResourceManager.GetString("Details_Device", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property Details_Heartbeat As String
            Get
                Return ResourceManager.GetString("Details_Heartbeat", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property Details_iLO As String
            Get
                Return ResourceManager.GetString("Details_iLO", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property Details_LocalAccount As String
            Get
                Return ResourceManager.GetString("Details_LocalAccount", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property Details_MaintenanceMode As String
            Get
                Return ResourceManager.GetString("Details_MaintenanceMode", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property Details_Master As String
            Get
                Return ResourceManager.GetString("Details_Master", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property Details_NetworkProbe As String
            Get
                Return ResourceManager.GetString("Details_NetworkProbe", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property Details_RebootRequired As String
            Get
                Return ResourceManager.GetString("Details_RebootRequired", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property Details_Tunnels As String
            Get
                Return ResourceManager.GetString("Details_Tunnels", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property Details_VirtualMachine As String
            Get
                Return ResourceManager.GetString("Details_VirtualMachine", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property Details_VirtualMachineHost As String
            Get
                Return ResourceManager.GetString("Details_VirtualMachineHost", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property Details_vPro As String
            Get
                Return ResourceManager.GetString("Details_vPro", Culture)
            End Get
        End Property

        Public Shared ReadOnly Property General_FastTalk As String
            Get
                Return ResourceManager.GetString("General_FastTalk", Culture)
            End Get
        End Property
    End Class
End Namespace
