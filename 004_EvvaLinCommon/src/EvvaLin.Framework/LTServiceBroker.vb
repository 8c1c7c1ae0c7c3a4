Namespace EvvaLin.Framework.Common.StateModel
    ''' <summary>
    ''' Stands in for the product's local service broker, whose web pages the patch dashboard calls
    ''' on this machine (http://localhost:port/...). The port is the appSettings value
    ''' "LTServiceBroker.ServicePort"; without it there is no broker here.
    ''' </summary>
    Public NotInheritable Class LTServiceBroker
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property ServicePort As Integer
            Get
                Dim port As Integer
                If Integer.TryParse(System.Configuration.ConfigurationManager.AppSettings("LTServiceBroker.ServicePort"), port) AndAlso port > 0 Then Return port
                Throw New InvalidOperationException("No local service broker is set up (appSettings LTServiceBroker.ServicePort).")
            End Get
        End Property
    End Class
End Namespace
