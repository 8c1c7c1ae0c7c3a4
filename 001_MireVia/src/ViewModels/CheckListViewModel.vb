' Turns a list of approval policy categories into checkbox rows and back again. The constructor
' sorts the categories by name and ticks each row whose ID is among the selected options. The view
' then edits the Value flags on CategoryInfos, and GetSelectedCategories builds fresh options from
' the ticked rows, stamped with the constructor's policy ID and type.
Imports IxbeDor
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.Interfaces

Namespace ViewModels
    Public Class CheckListViewModel
        Inherits ViewModelBase

        Private _unitOfWorkFactory As IUnitOfWorkFactory
        Private _categories As List(Of ApprovalPolicyCategory)
        Private _selectedCategories As List(Of ApprovalPoliciesCategoryOption)
        Private _type As Integer
        Private _policyID As Integer

        Public Property CategoryInfos As List(Of CheckListItem)
            Get
                Return _categoryInfos
            End Get
            Set(value As List(Of CheckListItem))
                SetProperty(_categoryInfos, value, "CategoryInfos")
            End Set
        End Property
        ''' <summary>
        ''' Set when declared so the constructor can add rows straight into it; those adds do not go
        ''' through SetProperty.
        ''' </summary>
        Private _categoryInfos As New List(Of CheckListItem)

        Public ReadOnly Property SelectedCategories As List(Of ApprovalPoliciesCategoryOption)
            Get
                Return _selectedCategories
            End Get
        End Property

        Public Sub New(ByVal categories As List(Of ApprovalPolicyCategory), selectedCategories As List(Of ApprovalPoliciesCategoryOption), type As Integer, policyID As Integer)
            _categories = categories
            _selectedCategories = selectedCategories
            _type = type
            _policyID = policyID

            ' selectedCategories must not be Nothing; duplicate category IDs in it are harmless
            ' because only membership is tested.
            Dim selectedIDs = _selectedCategories.Select(Function(z) z.CategoryID).ToList

            ' Example: categories B (ID 2) and A (ID 1) with selected ID 2 give row A unticked,
            ' then row B ticked.
            For Each cat In _categories.OrderBy(Function(y) y.CategoryName).ToList
                Dim cl As New CheckListItem
                cl.ID = cat.Id
                cl.Name = cat.CategoryName
                If selectedIDs.Contains(cat.Id) Then
                    cl.Value = True
                    CategoryInfos.Add(cl)
                Else
                    cl.Value = False
                    CategoryInfos.Add(cl)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Returns new objects and leaves SelectedCategories as it was passed in; with no ticked
        ''' rows the result is an empty list.
        ''' </summary>
        Public Function GetSelectedCategories() As List(Of ApprovalPoliciesCategoryOption)
            Dim newSelected As New List(Of ApprovalPoliciesCategoryOption)
            For Each cat In CategoryInfos
                If cat.Value = True Then
                    Dim categoryOption As New ApprovalPoliciesCategoryOption
                    ' VB names are case-insensitive, so this reads the _policyID set in the
                    ' constructor.
                    categoryOption.ApprovalPolicyID = _PolicyID
                    categoryOption.CategoryID = cat.ID
                    categoryOption.Type = _type
                    newSelected.Add(categoryOption)
                End If
            Next
            Return newSelected
        End Function
    End Class

    Public Class CheckListItem
        Public Property ID As Integer
        Public Property Name As String
        Public Property Value As Boolean
        Public Property RequiresApproval As Boolean
    End Class
End Namespace
