''' <summary>
''' Carries one alert as ten plain strings: alert, LocID, client, computer and drive identifiers,
''' the check action, level, alert action, contact and parameters. The constructor copies its
''' arguments into the fields in the order they are declared. Every argument is a String, so two
''' swapped arguments still compile and land in the wrong fields. The properties read and write
''' those fields directly, with no validation, trimming or conversion, and they accept Nothing.
''' Identifiers and levels stay as text, so callers must do any numeric parsing or comparison.
''' </summary>
Friend Class clsAlerts
    Dim strAlertID As String
    Dim strLocID As String
    Dim strClientID As String
    Dim strComputerID As String
    Dim strDriveID As String
    Dim strCheckAction As String
    Dim strAlertLevel As String
    Dim strAlertAction As String
    Dim strContactID As String
    Dim strParameters As String

    Friend Property AlertID() As String
        Get
            Return strAlertID
        End Get
        Set(v As String)
            strAlertID = v
        End Set
    End Property

    Friend Property LocID() As String
        Get
            Return strLocID
        End Get
        Set(v As String)
            strLocID = v
        End Set
    End Property

    Friend Property ClientID() As String
        Get
            Return strClientID
        End Get
        Set(v As String)
            strClientID = v
        End Set
    End Property

    Friend Property ComputerID() As String
        Get
            Return strComputerID
        End Get
        Set(v As String)
            strComputerID = v
        End Set
    End Property

    Friend Property DriveID() As String
        Get
            Return strDriveID
        End Get
        Set(v As String)
            strDriveID = v
        End Set
    End Property

    Friend Property CheckAction() As String
        Get
            Return strCheckAction
        End Get
        Set(v As String)
            strCheckAction = v
        End Set
    End Property

    Friend Property AlertLevel() As String
        Get
            Return strAlertLevel
        End Get
        Set(v As String)
            strAlertLevel = v
        End Set
    End Property

    Friend Property AlertAction() As String
        Get
            Return strAlertAction
        End Get
        Set(v As String)
            strAlertAction = v
        End Set
    End Property

    Friend Property ContactID() As String
        Get
            Return strContactID
        End Get
        Set(v As String)
            strContactID = v
        End Set
    End Property

    Friend Property Parameters() As String
        Get
            Return strParameters
        End Get
        Set(v As String)
            strParameters = v
        End Set
    End Property

    Sub New(alertID As String, locID As String, clientID As String, computerID As String, driveID As String, checkAction As String, alertLevel As String, alertAction As String, contactID As String, parameters As String)
        strAlertID = alertID
        strLocID = locID
        strClientID = clientID
        strComputerID = computerID
        strDriveID = driveID
        strCheckAction = checkAction
        strAlertLevel = alertLevel
        strAlertAction = alertAction
        strContactID = contactID
        strParameters = parameters
    End Sub
End Class
