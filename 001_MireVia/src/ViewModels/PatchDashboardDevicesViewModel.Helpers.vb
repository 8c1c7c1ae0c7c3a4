' Supports the patch dashboard devices view model. It turns the user's compliance setting into a
' display format, and builds the collection for whichever page toggle is checked. It also joins
' integer lists into comma-separated text and labels how old a device's last patch inventory is. A
' small nested holder presents a computer id as a context-menu target.
Imports EvvaLin.Data.Access.Interfaces
Imports DevExpress.Mvvm
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Data.Access.Models
Imports DevExpress.Mvvm.DataAnnotations
Imports EvvaLin.Data.Access
Imports System.Windows.Media.Effects
Imports EvvaLin.Data.Utilities.PatchManagerHelpers
Imports EvvaLinCommon
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Messages.Patching
Imports Newtonsoft.Json
Imports MireVia.PatchManagerModels


Namespace ViewModels
Partial Public Class PatchDashboardDevicesViewModel
    Inherits IxbeDor.ViewModelBase

    Public Delegate Sub WorkCompleteEventHandler()

    ''' <summary>
    ''' Each call asks the factory for a new unit of work, so callers never share one.
    ''' </summary>
    Private Function GetUnitOfWork() As IUnitOfWork
        Return _unitOfWorkFactory.CreateUnitOfWork
    End Function

    Private Sub SetComplianceFormat()
        Try
            Dim uow = GetUnitOfWork()
            ' Takes the first "Compliance" row for the current user. For example, a value of "2"
            ' gives " {0:#.##} ", so 87.456 displays as " 87.46 ". A missing row or any other
            ' value falls back to whole numbers.
            Dim complianceDecimalSetting = (From c In uow.PatchManagerSettings.GetAll
                                            Where c.Name = "Compliance" AndAlso
                                                c.UserId = g_Permissions.User.UserID).FirstOrDefault
            If complianceDecimalSetting Is Nothing Then
                ComplianceFormat = " {0:0} "
            Else
                If complianceDecimalSetting.Value = "1" Then
                    ComplianceFormat = " {0:#.#} "
                ElseIf complianceDecimalSetting.Value = "2" Then
                    ComplianceFormat = " {0:#.##} "
                Else
                    ComplianceFormat = " {0:0} "
                End If
            End If
        Catch ex As Exception
            ' On failure the error is logged and shown through the dialog service, and
            ' ComplianceFormat keeps its previous value.
            modPatch.LogExceptionAndShowMessage("Setting compliance decimal format", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles are tested in a fixed order and only the first checked one is built. If none is
    ''' checked, nothing is rebuilt.
    ''' </summary>
    Private Sub LoadSelectedPage()
        If PatchesChecked Then
            BuildDevicePatchCollection()
            Return
        End If

        If PatchHistoryChecked Then
            BuildPatchHistoryCollection()
            Return
        End If

        If PatchJobChecked Then
            BuildPatchJobCollection()
            Return
        End If

        If WULChecked Then
            BuildDeviceWULCollection()
            Return
        End If

        If GroupsChecked Then
            BuildDeviceGroupCollection()
        End If
    End Sub

    ''' <summary>
    ''' For example, {3, 7, 9} becomes "3,7,9".
    ''' </summary>
    Private Function ListToCSV(previousPolicies As List(Of Integer)) As String
        Return String.Join(",", previousPolicies.ToArray())
    End Function

    ''' <summary>
    ''' As an Async Sub it cannot be awaited, so DetailInventory is only updated once the lookup
    ''' returns.
    ''' </summary>
    Private Async Sub DetermineInventoryAge()
        Dim inventoryDate As DateTime? = Await modUtil.GetInventoryDateByCommandId(_selectedDevice.ComputerID, modEnums.RemoteCommandIDs.Inventory_Patches)
        ' A missing date or the default DateTime counts as no inventory.
        If inventoryDate.HasValue AndAlso inventoryDate <> New DateTime() Then
            ' Days truncates to whole days: 47 hours old gives 1 ("1 Day Old"), 23 hours gives 0
            ' ("Today"), and a future date also ends up as "Today".
            Dim days As Integer = DateTime.Now.Subtract(Convert.ToDateTime(inventoryDate)).Days
            If days > 1 Then
                DetailInventory = CStr(days) & " Days Old"
            ElseIf days = 1 Then
                DetailInventory = "1 Day Old"
            Else
                DetailInventory = "Today"
            End If
        Else
            DetailInventory = "Unknown"
        End If
    End Sub

    ''' <summary>
    ''' Wraps a computer id so it can be passed where an ITargetedObject is expected, with the
    ''' target type fixed to Computer.
    ''' </summary>
    Private Class ComputerItemHolder
        Implements Classes.ContextMenuHelper.Interfaces.ITargetedObject

        Public Property TargetId As Integer Implements Classes.ContextMenuHelper.Interfaces.ITargetedObject.TargetId
        Public Property TargetType As MessagingService.Constants.TargetTypes Implements Classes.ContextMenuHelper.Interfaces.ITargetedObject.TargetType

        Public Sub New(computerId As Integer)
            Me.TargetId = computerId
            Me.TargetType = MessagingService.Constants.TargetTypes.Computer
        End Sub
    End Class


End Class

End Namespace
