' Wraps a Computer record as a display-ready view model. The constructor parses the agent id,
' picks a display name, copies every writable public Computer property onto itself through
' reflection, and sets OS flags from the operating system name. Name and the OS properties then
' read only that stored state.
Imports System.Reflection
Imports EvvaLin.Models

Namespace ControlCenter.ViewModels.Dataviews
Public Class ComputerModel
    Inherits Computer
    ''' <summary>
    ''' Computed once for the type and reused by every instance.
    ''' </summary>
    Private Shared ReadOnly _propInfos As IEnumerable(Of PropertyInfo) = GetType(Computer).GetProperties(BindingFlags.Instance Or BindingFlags.Public).Where(Function(p) p.CanWrite)

    Private _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService = MireVia.Localization.LocalizationService.Instance
    Private ReadOnly Property LocalizationService() As EvvaLin.Interfaces.Localization.ILocalizationService
        Get
            Return Me._localizationService
        End Get
    End Property

    Public Sub New(model As Computer)
        Dim i As Integer
        ' When Id is not an integer, TryParse leaves i at 0, so AgentId becomes 0.
        Integer.TryParse(model.Id, i)
        Me._id = i
        ' A whitespace-only friendly name, such as "  ", falls back to ComputerName.
        If model.FriendlyName Is Nothing OrElse String.IsNullOrWhiteSpace(model.FriendlyName) Then
            Me._name = model.ComputerName
        Else
            Me._name = model.FriendlyName
        End If

        For Each prop In _propInfos
            prop.SetValue(Me, prop.GetValue(model))
        Next

        ' The match is a case-insensitive substring test, and Linux is checked first. If neither
        ' name is found, both flags stay False and IsWindows returns True.
        If model.OperatingSystemName.IndexOf("linux", StringComparison.OrdinalIgnoreCase) > -1 Then
            Me._IsLinux = True
        ElseIf model.OperatingSystemName.IndexOf("darwin", StringComparison.OrdinalIgnoreCase) > -1 Then
            Me._IsMac = True
        End If
    End Sub

    Public ReadOnly Property Name As String
        Get
            If modMain.objConfig.globallyShowIds Then
                ' For example, name "Desk" with id 7 gives "Desk (7)".
                Return String.Concat(Me._name, " (", Me._id.ToString(), ")")
            End If
            Return Me._name
        End Get
    End Property

    Private _name As String

    Public ReadOnly Property AgentId As Integer
        Get
            Return Me._id
        End Get
    End Property

    Private _id As Integer

    Public ReadOnly Property IsWindows As Boolean
        Get
            Return Not Me.IsLinux AndAlso Not Me.IsMac
        End Get
    End Property

    Public ReadOnly Property IsLinux As Boolean
        Get
            Return Me._IsLinux
        End Get
    End Property

    Private _IsLinux As Boolean

    Public ReadOnly Property IsMac As Boolean
        Get
            Return Me._IsMac
        End Get
    End Property

    Private _IsMac As Boolean
End Class
End Namespace
