Imports System.Windows.Input
Imports EvvaLinCommon.ManagedEnums

Namespace Classes
    ''' <summary>
    ''' One extra data field of a computer or probe as the tiles edit it: Value is what is stored,
    ''' CurrentValue what is being edited. An edit makes the field dirty; SaveCommand takes the
    ''' edit as the stored value, UndoCommand goes back to it.
    ''' </summary>
    Public Class ExtraFieldViewModel
        Inherits ViewModelBase

        Private _value As Object
        Private _currentValue As Object
        Private _isDirty As Boolean
        Private ReadOnly _saveCommand As ICommand
        Private ReadOnly _undoCommand As ICommand

        Private Sub New(id As Integer, name As String, type As ExtraFieldType, value As Object, section As String, fill As String,
                        titleType As ExtraFieldTitleType, isReadOnly As Boolean, isEncrypted As Boolean)
            ExtraFieldDefinitionId = id
            Me.Name = name
            Me.Type = type
            _value = value
            _currentValue = value
            Me.Section = section
            Me.Fill = fill
            Me.TitleType = titleType
            Me.IsReadOnly = isReadOnly
            Me.IsEncrypted = isEncrypted
            _saveCommand = New RelayCommand(Sub(p) Save())
            _undoCommand = New RelayCommand(Sub(p) Undo(), Function(p) _isDirty)
        End Sub

        Public Shared Function CreateTextBox(id As Integer, name As String, value As String, section As String, fill As String,
                                             titleType As ExtraFieldTitleType, isReadOnly As Boolean, isEncrypted As Boolean,
                                             Optional isPassword As Boolean = False) As ExtraFieldViewModel
            Return New ExtraFieldViewModel(id, name, ExtraFieldType.String, value, section, fill, titleType, isReadOnly, isEncrypted) With {.IsPassword = isPassword}
        End Function

        ''' <summary>
        ''' items maps each choice's value to the text shown for it.
        ''' </summary>
        Public Shared Function CreateComboBox(id As Integer, name As String, value As String, section As String, fill As String,
                                              titleType As ExtraFieldTitleType, isReadOnly As Boolean, isEncrypted As Boolean,
                                              items As IDictionary(Of String, String)) As ExtraFieldViewModel
            Return New ExtraFieldViewModel(id, name, ExtraFieldType.Combo, value, section, fill, titleType, isReadOnly, isEncrypted) With {
                .Items = If(items, New Dictionary(Of String, String))}
        End Function

        Public Shared Function CreateCheckBox(id As Integer, name As String, value As Boolean, section As String, fill As String,
                                              titleType As ExtraFieldTitleType, isReadOnly As Boolean, isEncrypted As Boolean) As ExtraFieldViewModel
            Return New ExtraFieldViewModel(id, name, ExtraFieldType.Boolean, value, section, fill, titleType, isReadOnly, isEncrypted)
        End Function

        Public ReadOnly Property ExtraFieldDefinitionId As Integer
        Public ReadOnly Property Name As String
        Public ReadOnly Property Type As ExtraFieldType
        Public ReadOnly Property Section As String
        ''' <summary>
        ''' The field's fill text from its definition (default or hint).
        ''' </summary>
        Public ReadOnly Property Fill As String
        Public ReadOnly Property TitleType As ExtraFieldTitleType
        Public ReadOnly Property IsReadOnly As Boolean
        Public ReadOnly Property IsEncrypted As Boolean
        Public Property IsPassword As Boolean
        Public Property Items As IDictionary(Of String, String)
        Public Property Sort As Integer

        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                SetProperty(_value, value, "Value")
            End Set
        End Property

        Public Property CurrentValue As Object
            Get
                Return _currentValue
            End Get
            Set(value As Object)
                SetProperty(_currentValue, value, "CurrentValue")
            End Set
        End Property

        Public Property IsDirty As Boolean
            Get
                Return _isDirty
            End Get
            Set(value As Boolean)
                SetProperty(_isDirty, value, "IsDirty")
            End Set
        End Property

        Public ReadOnly Property SaveCommand As ICommand
            Get
                Return _saveCommand
            End Get
        End Property

        Public ReadOnly Property UndoCommand As ICommand
            Get
                Return _undoCommand
            End Get
        End Property

        Private Sub Save()
            Value = CurrentValue
            IsDirty = False
        End Sub

        Private Sub Undo()
            CurrentValue = Value
            IsDirty = False
        End Sub
    End Class
End Namespace
