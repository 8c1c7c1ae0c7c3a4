' Represents one selectable option in a filter section, with an ID, display name, category and
' value. Changing IsSelected notifies listeners through FilterOptionSelectionChanged unless
' Loading is set.
Namespace ViewModels
Public Class PatchFilterItemViewModel
    Inherits IxbeDor.ViewModelBase
    ''' <summary>
    ''' While this is True, IsSelected changes raise no event, and bulk updates set it around each
    ''' change.
    ''' </summary>
    Public Loading As Boolean


    Private _id As Integer
    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set
            SetProperty(_id, value)
        End Set
    End Property

    Private _name As String
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set
            SetProperty(_name, value)
        End Set
    End Property

    Private _categoryID As Integer

    Public Property CategoryID() As Integer
        Get
            Return _categoryID
        End Get
        Set
            SetProperty(_categoryID, value)
        End Set
    End Property

    Private _isSelected As Boolean
    Public Property IsSelected() As Boolean
        Get
            Return _isSelected
        End Get
        Set
            SetProperty(_isSelected, value)
            ' The check runs after SetProperty and regardless of its result, so each set made with
            ' Loading False raises the event, even when the value did not change.
            If Loading = False Then
                RaiseEvent FilterOptionSelectionChanged()
            End If
        End Set
    End Property

    Public Event FilterOptionSelectionChanged()

    Private _value As String
    Public Property Value() As String
        Get
            Return _value
        End Get
        Set
            SetProperty(_value, value)
        End Set
    End Property
End Class

End Namespace
