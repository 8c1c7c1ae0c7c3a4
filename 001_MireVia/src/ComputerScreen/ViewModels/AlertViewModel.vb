' Holds the data of one alert for display: its id, the monitor it came from (id and name), source,
' severity, date and message. The full constructor fills every field at once and turns the
' incoming AlertSeverity into an AlertSeverityProper through HelperMethods. The parameterless
' constructor leaves every field at its default so callers can fill it through the properties.
' Each property only reads or writes its backing field, and nothing here raises a change
' notification.
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLinCommon.Utilities
Imports MireVia.ComputerScreen.Helper_Classes
Imports MireVia.ComputerScreen.Views
Imports EvvaLinRepositories.Contracts

Namespace ComputerScreen.ViewModels
  Public Class AlertViewModel
    Inherits IxbeDor.ViewModelBase
    Public Sub New(alertId As Int32, monitorId As Int32, monitorName As String, alertSource As String, alertSeverity As AlertSeverity, alertDate As Date, alertMessage As String)
      _AlertId = alertId
      _MonitorId = monitorId
      _MonitorName = monitorName
      _AlertSource = alertSource
      ' Severity is converted only here; the AlertSeverity setter takes an AlertSeverityProper as
      ' given, so code that sets it later must pass the converted type itself.
      _AlertSeverity = HelperMethods.GetAlertSeverityProper(alertSeverity)
      _AlertDate = alertDate
      _AlertMessage = alertMessage
    End Sub

    ''' <summary>
    ''' Ids stay 0, strings stay Nothing, and the date and severity keep their type defaults until
    ''' they are set.
    ''' </summary>
    Public Sub New()

    End Sub

    Private _AlertId As Int32
    Public Property AlertId As Int32
      Get
        Return _AlertId
      End Get
      Set(value As Int32)
        _AlertId = value
      End Set
    End Property

    Private _MonitorId As Int32
    Public Property MonitorId As Int32
      Get
        Return _MonitorId
      End Get
      Set(value As Int32)
        _MonitorId = value
      End Set
    End Property

    Private _MonitorName As String
    Public Property MonitorName As String
      Get
        Return _MonitorName
      End Get
      Set(value As String)
        _MonitorName = value
      End Set
    End Property

    Private _AlertSource As String
    Public Property AlertSource As String
      Get
        Return _AlertSource
      End Get
      Set(value As String)
        _AlertSource = value
      End Set
    End Property

    ''' <summary>
    ''' The stored type differs from the constructor's AlertSeverity parameter, so the converted
    ''' value is what bindings and readers see.
    ''' </summary>
    Private _AlertSeverity As AlertSeverityProper
    Public Property AlertSeverity As AlertSeverityProper
      Get
        Return _AlertSeverity
      End Get
      Set(value As AlertSeverityProper)
        _AlertSeverity = value
      End Set
    End Property

    Private _AlertDate As Date
    Public Property AlertDate As Date
      Get
        Return _AlertDate
      End Get
      Set(value As Date)
        _AlertDate = value
      End Set
    End Property

    Private _AlertMessage As String
    Public Property AlertMessage As String
      Get
        Return _AlertMessage
      End Get
      Set(value As String)
        _AlertMessage = value
      End Set
    End Property
  End Class
End Namespace
