' Wraps a network device for display. The constructor copies every public writable instance
' property from the source device by reflection and keeps its name and integer id, which
' DeviceName joins when the global flag is set.
Imports System.Reflection

Namespace ControlCenter.ViewModels.Dataviews
Public Class NetworkDeviceModel
    Inherits EvvaLin.Models.NetworkDevice

    Private _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService = MireVia.Localization.LocalizationService.Instance
    Private ReadOnly Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService
        Get
            Return _localizationService
        End Get
    End Property

    Public Sub New(ByVal model As EvvaLin.Models.NetworkDevice)
        _name = model.Name
        ' If Id is null or not an integer, TryParse sets _id to 0, so DeviceId returns 0.
        Integer.TryParse(model.Id, _id)
        For Each info In _propInfos
            info.SetValue(Me, info.GetValue(model))
        Next
    End Sub

    ''' <summary>
    ''' The property array is fetched once, but the lazy Where filter runs again on each
    ''' enumeration.
    ''' </summary>
    Private Shared ReadOnly _propInfos As IEnumerable(Of PropertyInfo) = GetType(EvvaLin.Models.NetworkDevice) _
        .GetProperties(BindingFlags.Instance Or BindingFlags.Public) _
        .Where(Function(p) p.CanWrite)


    Private _id As Integer
    Private _name As String

    Public ReadOnly Property DeviceName As String
        Get
            ' Example: name "Gate" with id 7 gives "Gate (7)".
            Return If(
                objConfig.globallyShowIds,
                String.Format("{0} ({1})", _name, _id),
                _name
                )
        End Get
    End Property


    Public ReadOnly Property DeviceId As Integer
        Get
            Return _id
        End Get
    End Property
End Class
End Namespace
