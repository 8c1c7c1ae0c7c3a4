' Fills the wizard's import page with one row for each eligible master group when the page is
' built. Groups are read through a fresh unit of work and kept only if their type is 3 or 0 and
' they have at least one non-null patch group. Each kept group becomes a PolicyImportItem. Three
' groups, matched by GUID, get fixed policy names and are marked for policy creation, while the
' rest reuse their full name and stay unmarked.
Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports MireVia.PatchManagerModels
Imports IxbeDor.WizardControl

Namespace ViewModels
    Public Class PMWizardImportPatchApprovalsViewModel
        Inherits WizardPageBase

        Public Property PatchApprovals As ObservableCollection(Of PolicyImportItem)
            Get
                Return _patchApprovals
            End Get
            Set(value As ObservableCollection(Of PolicyImportItem))
                SetProperty(_patchApprovals, value, "PatchApprovals")
            End Set
        End Property
        Dim _patchApprovals As ObservableCollection(Of PolicyImportItem)

        Public Property SelectedApproval As PolicyImportItem
            Get
                Return _selectedApproval
            End Get
            Set(value As PolicyImportItem)
                SetProperty(_selectedApproval, value, "SelectedApproval")
            End Set
        End Property
        Dim _selectedApproval As PolicyImportItem

        Private _unitOfWorkFactory As IUnitOfWorkFactory

        Public Sub New(ByVal unitOfWorkFactory As IUnitOfWorkFactory)
            Title = "Import Patch Approvals"
            FinishAction.IsVisible = False
            PrevAction.IsVisible = True

            _unitOfWorkFactory = unitOfWorkFactory

            ' This runs in the constructor, so the database is read as soon as the page is
            ' created.
            Dim masterOSGroups = GetUnitOfWork().MasterGroups.GetAll.Where(Function(g) (g.GroupType = 3 OrElse g.GroupType = 0) AndAlso g.PatchGroups.Any(Function(p) p IsNot Nothing)).ToList

            Dim initList As New ObservableCollection(Of PolicyImportItem)
            For Each masterGroup In masterOSGroups
                Dim defaultItem As New PolicyImportItem
                defaultItem.GroupName = masterGroup.FullName
                defaultItem.GroupId = masterGroup.GroupID
                defaultItem.GroupType = masterGroup.GroupType
                ' Example: an AutoJoinScript of 5 gives Membership 0, and 0 or a negative value
                ' gives 1.
                defaultItem.Membership = If(masterGroup.AutoJoinScript > 0, 0, 1)
                defaultItem.GUID = masterGroup.GUID
                If masterGroup.GUID = "3ac1e891-f1fb-11e1-b4ec-1231391d2d19" Then
                    defaultItem.ApprovalPolicyName = "Default"
                    defaultItem.CreatePolicy = True
                ElseIf masterGroup.GUID = "3ac40478-f1fb-11e1-b4ec-1231391d2d19" Then
                    defaultItem.ApprovalPolicyName = "Server OS"
                    defaultItem.CreatePolicy = True
                ElseIf masterGroup.GUID = "3ac40b79-f1fb-11e1-b4ec-1231391d2d19" Then
                    defaultItem.ApprovalPolicyName = "Workstation OS"
                    defaultItem.CreatePolicy = True
                Else
                    defaultItem.ApprovalPolicyName = masterGroup.FullName
                    defaultItem.CreatePolicy = False
                End If
                initList.Add(defaultItem)
            Next
            ' The collection is filled first and assigned once, so SetProperty raises a single
            ' change for the whole list.
            PatchApprovals = initList
        End Sub

        ''' <summary>
        ''' Each call asks the factory for a new unit of work.
        ''' </summary>
        Private Function GetUnitOfWork() As IUnitOfWork
            Return _unitOfWorkFactory.CreateUnitOfWork()
        End Function
    End Class
End Namespace
