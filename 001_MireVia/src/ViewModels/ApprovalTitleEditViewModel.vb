Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Input
Imports IxbeDor

Namespace ViewModels
    ''' <summary>
    ''' Edits the approval titles, which are stored as one pipe-separated string. SetChanges is
    ''' invoked after each add, update, edit start and removal.
    ''' </summary>
    Public Class ApprovalTitleEditViewModel
        Inherits ViewModelBase
        ' used for the DB column in which the approval titles are stored as one long string
        Private _dbTitles As String
        ' collection of titles used to populate the ListBox
        Private _titlesCollection As ObservableCollection(Of String)
        ' will hold selected title from the ListBox
        Private _selectedTitle As String
        ' will hold the index of the item selected in the ListBox
        Private _selectedIndex As Integer
        ' will hold the index of the title loaded by TitleEditAction
        Private _editIndex As Integer
        ' will hold the edited data before it is applied back to the titles collection
        Private _editTitle As String
        ' allows the action to cancel an edit by showing the cancel button
        Private _cancelTitleVisibility As Visibility = Visibility.Hidden
        ' allows of a save of an update to the title collection or adding a new title to the title collection
        Private _titleButton As String = "ADD"
        'Actions
        Public SetChanges As Action

        ' handles the parsing of the long DB string into the collection
        ' and reparsing of the collection back into a long string
        Public Property DBTitles As String
            Get
                ' Each read rebuilds the string from the current collection. TitlesCollection must
                ' already exist, so set DBTitles first.
                Call BuildDBList()
                Return _dbTitles
            End Get
            Set(value As String)
                _dbTitles = value
                Call UpdateTitlesCollection()
            End Set
        End Property

        ' the collection that provides data to the ListBox
        Public Property TitlesCollection As ObservableCollection(Of String)
            Get
                Return _titlesCollection
            End Get
            Set(value As ObservableCollection(Of String))
                SetProperty(Of ObservableCollection(Of String))(_titlesCollection, value, "TitlesCollection")
            End Set
        End Property

        ' will hold selected title from the ListBox
        Public Property SelectedTitle As String
            Get
                Return _selectedTitle
            End Get
            Set(value As String)
                SetProperty(Of String)(_selectedTitle, value, "SelectedTitle")
            End Set
        End Property

        ' will hold the index of the item selected in the ListBox
        Public Property SelectedIndex As Integer
            Get
                Return _selectedIndex
            End Get
            Set(value As Integer)
                SetProperty(Of Integer)(_selectedIndex, value, "SelectedIndex")
            End Set
        End Property

        ' will hold the edited data before it is applied back to the titles collection
        Public Property EditTitle As String
            Get
                Return _editTitle
            End Get
            Set(value As String)
                SetProperty(Of String)(_editTitle, value, "EditTitle")
            End Set
        End Property

        ' allows the action to cancel an edit by showing the cancel button
        Public Property CancelTitleVisibility As Visibility
            Get
                Return _cancelTitleVisibility
            End Get
            Set(value As Visibility)
                SetProperty(Of Visibility)(_cancelTitleVisibility, value, "CancelTitleVisibility")
            End Set
        End Property

        ' allows for save of update to a title in the collection or adding a new title to the collection
        Public Property TitleButton As String
            Get
                Return _titleButton
            End Get
            Set(value As String)
                SetProperty(Of String)(_titleButton, value, "TitleButton")
            End Set
        End Property

        Public Sub New(ByVal changeAction As Action)
            SetChanges = changeAction
        End Sub

        Private _title As RelayCommand = New RelayCommand(AddressOf TitleAction)
        Public ReadOnly Property TitleCommand As ICommand
            Get
                Return _title
            End Get
        End Property
        Public Sub TitleAction(ByVal prop As Object)
            ' The button caption is also the mode flag. "ADD" appends a title. Any other text
            ' replaces the item at SelectedIndex.
            If Me.TitleButton = "ADD" Then ' adding a title
                If Me.TitlesCollection Is Nothing Then
                    Me.TitlesCollection = New ObservableCollection(Of String)
                End If
                ' Blank input returns early, without any change and without calling SetChanges.
                If Not String.IsNullOrWhiteSpace(Me.EditTitle) Then ' protection for accidental blank titles
                    Me.TitlesCollection.Add(Me.EditTitle)
                    Me.EditTitle = ""
                Else
                    Exit Sub
                End If
            Else ' updating a title
                If Not String.IsNullOrWhiteSpace(Me.EditTitle) Then ' protection for accidental blank titles
                    ' _editIndex points at the title loaded by TitleEditAction.
                    Me.TitlesCollection.Item(_editIndex) = Me.EditTitle
                    Me.EditTitle = ""
                    Me.SelectedTitle = Nothing
                    ' Nothing assigned to an Integer is 0, so the index resets to 0, not to -1.
                    Me.SelectedIndex = Nothing
                    Me.TitleButton = "ADD"
                    Me.CancelTitleVisibility = Visibility.Hidden
                Else
                    Exit Sub
                End If
            End If
            SetChanges.Invoke()
        End Sub

        Private _titleCancel As RelayCommand = New RelayCommand(AddressOf TitleCancelAction)
        Public ReadOnly Property TitleCancelCommand As ICommand
            Get
                Return _titleCancel
            End Get
        End Property
        Public Sub TitleCancelAction(ByVal prop As Object)
            Me.EditTitle = ""
            Me.SelectedTitle = Nothing
            Me.SelectedIndex = Nothing
            Me.TitleButton = "ADD"
            Me.CancelTitleVisibility = Visibility.Hidden
        End Sub


        Private _titleEdit As RelayCommand = New RelayCommand(AddressOf TitleEditAction)
        Public ReadOnly Property TitleEditCommand As ICommand
            Get
                Return _titleEdit
            End Get
        End Property
        ''' <summary>
        ''' Loads the selected title into the edit box and switches the button to SAVE mode.
        ''' </summary>
        Public Sub TitleEditAction(ByVal prop As Object)
            If Not Me.SelectedTitle Is Nothing Then
                Me.EditTitle = Me.SelectedTitle
                _editIndex = Me.SelectedIndex
                Me.TitleButton = "SAVE"
                Me.CancelTitleVisibility = Visibility.Visible
                SetChanges.Invoke()
            End If
        End Sub

        Private _titleRemove As RelayCommand = New RelayCommand(AddressOf TitleRemoveAction)
        Public ReadOnly Property TitleRemoveCommand As ICommand
            Get
                Return _titleRemove
            End Get
        End Property
        Public Sub TitleRemoveAction(ByVal prop As Object)
            If Not Me.SelectedTitle Is Nothing Then
                ' Remove deletes the first equal string. With duplicate titles, the earliest copy
                ' is removed.
                Me.TitlesCollection.Remove(Me.SelectedTitle)
                Me.SelectedTitle = Nothing
                Me.SelectedIndex = Nothing
                SetChanges.Invoke()
            End If
        End Sub

        ' initial parsing of DB string into the collection
        Public Sub UpdateTitlesCollection()
            ' clear the collection
            Me.TitlesCollection = New ObservableCollection(Of String)()

            ' parse out the DB string based on the pipes and convert back the URL encoding pipe into the collection
            If Not _dbTitles Is Nothing AndAlso _dbTitles <> "" Then
                ' Decoding reverses BuildDBList: %7c is decoded before %25. Example: "a%7cb%257c"
                ' becomes "a|b%257c" and then "a|b%7c". Only lowercase %7c is matched, which is
                ' what BuildDBList writes.
                For Each part In _dbTitles.Split("|"c)
                    ' protection for accidently saving of empty/null titles
                    If Not String.IsNullOrWhiteSpace(part) Then
                        Me.TitlesCollection.Add(part.Replace("%7c", "|").Replace("%25", "%"))
                    End If
                Next
            End If
            Me.EditTitle = ""
            Me.TitleButton = "ADD"
            Me.CancelTitleVisibility = Visibility.Hidden
        End Sub

        ' re-parse the collection back into a long string
        Public Sub BuildDBList()
            ' prep for adding into the DB
            _dbTitles = ""
            For Each entry In TitlesCollection
                If Not String.IsNullOrWhiteSpace(entry) Then
                    ' protection for saving accidently added empty/null titles
                    _dbTitles = If(String.IsNullOrWhiteSpace(_dbTitles), $"{entry.Replace("%", "%25").Replace("|", "%7c")}", $"{_dbTitles}|{entry.Replace("%", "%25").Replace("|", "%7c")}")
                End If
            Next
        End Sub

    End Class
End Namespace
