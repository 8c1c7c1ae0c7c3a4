Option Strict On
Option Explicit On
Option Infer Off

Imports HttpClients
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor
Imports IxbeDor.Controls
Imports IxbeDor.Services
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.Localization
Imports MireVia.MessagingService.InternalCommands.NetworkProbe

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Partial Public Class NetworkProbeMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase
        Implements IGridControlMenuProvider

#Region "Commands"

#Region "Probe tab"

#Region "Enable New Probe"

        ''' <summary>
        ''' Determines if the probe can be enabled 
        ''' </summary>
        ''' <param name="sender"></param>
        Private Async Sub EnableNewProbe(sender As Object)

            'Are we re-enabling a probe or enabling for the first time?
            'If we already have a probe then we just need to call NewProbeCheck to determine if this probe is good to go
            'and the user can decline to upgrade

            'window service for the service dialogs/fail messages, etc
            Dim windowDialogService As IWindowService = New WindowService.WindowService()
            Dim httpClient As IHttpClient = IoC.Instance.GetInstance(Of IHttpClient)()

            'collects the reasons why the new probe cannot be enabled
            Dim failDots As String = String.Empty

            ' An existing second generation probe adds a fail reason, which keeps UpgradeProbe
            ' from running below.
            Me.IsGenTwoProbe = Await Me.NewProbeCheck()

            If Me.IsGenTwoProbe Then
                failDots = $"{failDots}{FailIsNewProbe}{Environment.NewLine}"
            End If

            If Not Await IsProbeCheck(httpClient) Then
                failDots = $"{failDots}{FailNotAProbe}{Environment.NewLine}"
            End If

            If Not Await IsNet40Installed(httpClient) Then
                failDots = $"{failDots}{FailNoDotNet40}{Environment.NewLine}"
            End If

            If Await IsNetMapPluginEnabled(httpClient) Then
                failDots = $"{failDots}{FailNetMapPluginEnabled}{Environment.NewLine}"
            End If

            'check if the fail messages are totally empty.  If it is, then we should upgrade (unless declined).  
            'if not, then these fail messages show why the probe is not available
            If String.IsNullOrEmpty(failDots) Then

                ' This runs only when no check produced a fail reason.
                If Not Await UpgradeProbe(httpClient, windowDialogService) Then
                    failDots = $"{failDots}{FailUpgradeError}{Environment.NewLine}"
                End If

            End If

            ' Success is judged by this second check, not by the upgrade result. A probe that was
            ' already second generation therefore still gets the success audit, even though
            ' failDots is not empty.
            Me.IsGenTwoProbe = Await Me.NewProbeCheck()

            If Me.IsGenTwoProbe Then

                g_Audit.AuditAction("The 2nd generation probe was successfully enabled.", NewProbeEnabledAudit, Me.GeneralComputerInfo.ComputerId, Nothing, "", "Success", "New Probe Enablement")
            Else
                ' An empty list here means every check passed and UpgradeProbe returned True, yet
                ' the probe is still not second generation. This is recorded as a decline and no
                ' dialog is shown.
                If String.IsNullOrEmpty(failDots) Then
                    failDots = "User declined upgrade."
                Else
                    windowDialogService.ShowDialog(failDots, "Upgrade Probe", WindowService.Enums.DialogButtons.Ok)
                End If
                ' The collected reasons, or the decline text, become the audit detail.
                g_Audit.AuditAction("The 2nd generation probe was not successfully enabled", NewProbeEnabledAudit, Me.GeneralComputerInfo.ComputerId, Nothing, "", "Failure", $"{failDots}")
            End If
        End Sub

#End Region

#Region "Delete Probe Command"

        Private Async Sub DeleteProbeCommandAction(sender As Object)

            For Each item As ProbeCommandViewModel In Me.SelectedObjects.OfType(Of ProbeCommandViewModel)()

                'get the correct model by the filter for cmdid
                Dim dbCommand As ProbeCommand = Me.GetUnitOfWork().ProbeCommands.GetAll() _
                    .Where(Function(p) p.CmdId = item.CommandId) _
                    .FirstOrDefault()

                ' The lookup takes the row whose CmdId matches the item's CommandId. When
                ' there is no match, the item is skipped without a message.
                If dbCommand Is Nothing Then
                    Continue For
                End If

                ' Each blocked item shows its own dialog, so selecting several unfinished commands
                ' shows several dialogs.
                If Not New NetworkProbeCommandStatus() {NetworkProbeCommandStatus.Success, NetworkProbeCommandStatus.Cancelled}.Contains(CType(dbCommand.Status, NetworkProbeCommandStatus)) Then

                    'Only finished or cancelled commands may be removed.
                    DialogService.ShowDialog(LocalizationService.Instance.GetString("NetworkTile", "ProbeCommandRemoveError", True),
                                             LocalizationService.Instance.GetString("Global", "Error", True),
                                             IDialogService.DialogButtons.Ok,
                                             Nothing)
                    Continue For

                End If

                MessagingService.Publish(Of DeleteProbeCommandMessage)(New DeleteProbeCommandMessage(dbCommand.CmdId))
            Next

            ' The tile reloads once after the loop, even when every item was skipped.
            Await Me.Load(True, False)
        End Sub

#End Region

#End Region

#Region "Probe Data tab"

#Region "Delete Received Trap"

        Private Async Sub DeleteReceivedTrapAction(sender As Object)

            For Each dbtrap As ReceivedSnmpTrap In Me.SelectedObjects.OfType(Of ReceivedSnmpTrap)()

                ' The trap is identified by the computer plus its oids, value and received time.
                Dim deleteTrapMsg As New DeleteReceivedSnmpTrapMessage(Me.ObjectId,
                                                                       dbtrap.Oid,
                                                                       dbtrap.TrapOid,
                                                                       dbtrap.TrapValue,
                                                                       dbtrap.ReceivedTime.DateTime)

                'message the service
                MessagingService.Publish(Of DeleteReceivedSnmpTrapMessage)(deleteTrapMsg)
            Next

            Await Me.Load(True, False)
        End Sub

#End Region

#End Region

#End Region

    End Class

End Namespace
