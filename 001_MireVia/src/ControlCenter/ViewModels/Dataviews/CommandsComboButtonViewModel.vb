' Provides a "Commands" combo button whose dropdown lists the redirector context menu for
' computers, and whose own click calls the tunnel manager. The dropdown items are built once, on
' first read of CommandChildren, which the constructor triggers, and are then cached. The button
' is enabled only when the parameter holds exactly one NetworkDeviceModel with a numeric client id
' and location id of at least 1, the user has remote access to that client, and the run-redirector
' command resolves. Separately, ButtonMayExecute requires objConfig and its TunnelManager to
' exist.
Option Strict On
Option Explicit On

Imports IxbeDor.Classes
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports IxbeDor.Interfaces
Imports IxbeDor.Controls.ComboButton.Classes
Imports EvvaLin.Interfaces
Imports EvvaLin.Models

Namespace ControlCenter.ViewModels.Dataviews
Public Class CommandsComboButtonViewModel
    Inherits ComboButtonViewModel

#Region " Public Constructor "

    Public Sub New()
        ' The base starts with an empty item list and Guid.Empty. The real children are added
        ' right after it.
        MyBase.New   (System.Linq.Enumerable.Empty (Of IxbeDor.Interfaces.IContextMenuItem),
                      Nothing,
                      Guid.Empty,
                      76)
        ' VB runs field initializers after MyBase.New, so _command and _localizationService are
        ' already set here. Reading CommandChildren builds the redirector menu now, during
        ' construction.
        Children.AddRange(CommandChildren, False)
    End Sub

#End Region

#Region " Private Fields "

    Private _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService =
            MireVia.Localization.LocalizationService.Instance

#End Region

#Region " Private Properties "

    Private ReadOnly Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService
        Get
            Return _localizationService
        End Get
    End Property

#End Region

#Region " Public Properties "

    Private _commandChildren As IEnumerable(Of IContextMenuItem)

    Public ReadOnly Property CommandChildren() As IEnumerable(Of IContextMenuItem)
        Get
            If _commandChildren Is Nothing Then
                ' Redirectors are initialised only when RedirectorDevice is still Nothing. The
                ' menu is built for ManagedType.Computer with the CommandParameter current at
                ' first read and is never rebuilt, so later parameter changes do not affect it.
                If modRedirectorMenus.RedirectorDevice Is Nothing Then modRedirectorMenus.InitRedirectors()
                _commandChildren = ContextMenuService.ContextMenuServiceHelper.GetRedirectorContextMenu(ManagedType.Computer, CommandParameter)
            End If
            Return _commandChildren
        End Get
    End Property

    Private _backingCommand As MireVia.Commands.Redirectors.RunRedirectorCommand

    Public ReadOnly Property BackingCommand() As MireVia.Commands.Redirectors.RunRedirectorCommand
        Get
            ' Only a non-Nothing result is cached, so if the lookup or cast fails, it is retried
            ' on every access.
            If _backingCommand Is Nothing Then _
                _backingCommand = TryCast(MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.RunRedirectorCommandGuid), MireVia.Commands.Redirectors.RunRedirectorCommand)
            Return _backingCommand
        End Get
    End Property

    Private _header As String

    ''' <summary>
    '''     The display text of the item
    ''' </summary>
    ''' <value>Text Displayed</value>
    ''' <returns>the display text</returns>
    Public Overrides ReadOnly Property Header() As String
        Get
            ' Localised once. Later reads return the cached string.
            If _header Is Nothing Then _header = LocalizationService.GetString("Global", "Commands", True)
            Return _header
        End Get
    End Property

    Public Overrides ReadOnly Property VisibleStateWithNoChildren As IxbeDor.Controls.ComboButton.Interfaces.IComboButtonViewModel.VisibleState
        Get
            ' Keeps the button in the Normal state even when no children were found.
            Return IxbeDor.Controls.ComboButton.Interfaces.IComboButtonViewModel.VisibleState.Normal
        End Get
    End Property

    ''' <summary>
    ''' The three delegates feed Command. A click runs ButtonAction, enablement comes from
    ''' ButtonCanExecute, and permission comes from ButtonMayExecute.
    ''' </summary>
    Private _command As IxbeDor.Interfaces.IPermissionCommand = New IxbeDor.RelayCommand(AddressOf ButtonAction,
                                                                 AddressOf ButtonCanExecute,
                                                                 AddressOf ButtonMayExecute,
                                                                 False,
                                                                 Nothing)

    ''' <summary>
    '''     The command object for the item that executes when the item is clicked
    ''' </summary>
    ''' <value>command object</value>
    ''' <returns>Command Object</returns>
    Public Overrides ReadOnly Property Command() As IxbeDor.Interfaces.IPermissionCommand
        Get
            Return _command
        End Get
    End Property

#End Region

#Region " Private Methods "

    Private Sub ButtonAction(param As Object)
        ' param is not consulted here. The device checks happen in ButtonCanExecute.
        objConfig.TunnelManager.SetTunnelEnabledCommputers()
    End Sub

    Private Function ButtonCanExecute(param As Object) As Boolean
        ' Any parameter that is not a sequence of NetworkDeviceModel becomes Nothing and falls
        ' through to False.
        Dim deviceModels = TryCast(param, IEnumerable (Of NetworkDeviceModel))

        ' Exactly one device is required. Selecting two devices, or having no backing command,
        ' disables the button.
        If deviceModels IsNot Nothing AndAlso deviceModels.Count = 1 AndAlso BackingCommand IsNot Nothing Then
            Dim device = deviceModels.ElementAt(0)

            Dim clientId As Integer = -1
            ' The client id must parse as an Integer of at least 1. For example, "abc", "0" and
            ' "-3" all return False.
            If device.Client Is Nothing OrElse Not Integer.TryParse(device.Client.Id, clientId) OrElse
                    clientId < 1 Then _
                Return False
            ' Val reads the leading number, so "12x" gives 12 and passes, while "" gives 0 and
            ' fails.
            If device.Location Is Nothing OrElse Val(device.Location.Id) < 1 Then Return False

            ' The final answer is the user's Remote permission on the parsed client.
            Return g_Permissions.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Remote, clientId)
        Else
            Return False
        End If
    End Function

    Private Function ButtonMayExecute(param As Object) As Boolean
        ' Requires both objects that ButtonAction dereferences.
        Return objConfig IsNot Nothing AndAlso objConfig.TunnelManager IsNot Nothing
    End Function

#End Region

End Class
End Namespace
