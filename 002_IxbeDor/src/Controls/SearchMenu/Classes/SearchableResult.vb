' Represents one selectable entry in the search menu. SearchableFamily matches against its text
' and keywords, Execute is the action run when the entry is chosen, and Tag carries an identifier.
' Only Visible changes after construction, and it raises PropertyChanged through SetProperty. The
' second constructor adapts an ICommand into the stored action.
Imports IxbeDor.Controls.SearchMenu.Interfaces

Namespace Controls.SearchMenu.Classes
Public Class SearchableResult : Inherits ViewModelBase : Implements ISearchableResult

    Public ReadOnly Property DisplayText As String Implements ISearchableResult.DisplayText
        Get
            Return _displayText
        End Get
    End Property

    Public ReadOnly Property Glyph As Object Implements ISearchableResult.Glyph
        Get
            Return _glyph
        End Get
    End Property

    Public ReadOnly Property Execute As System.Action(Of Object) Implements ISearchableResult.Execute
        Get
            Return _execute
        End Get
    End Property

    Public ReadOnly Property Keywords As IList(Of String) Implements ISearchableResult.Keywords
        Get
            ' A Nothing keyword list is replaced with an empty one, so keyword matching can call
            ' Any without a null check.
            If _keywords Is Nothing Then
                _keywords = New List(Of String)
            End If
            Return _keywords
        End Get
    End Property


    Public ReadOnly Property Tag As Object Implements ISearchableResult.Tag
        Get
            Return _tag
        End Get
    End Property

    Public Property Visible As Boolean Implements Interfaces.ISearchable.Visible
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            SetProperty(_visible, value, "Visible")
        End Set
    End Property
    Private _visible As Boolean = True

    Private _displayText As String
    Private _glyph As Object
    Private _execute As System.Action(Of Object)
    Private _keywords As IList(Of String)
    Private _tag As Object


    ''' <summary>
    ''' Keywords may be Nothing; the Keywords getter fills it in on first read.
    ''' </summary>
    Public Sub New(ByVal DisplayText As String, ByRef Glyph As Object, ByVal Keywords As IList(Of String), ByVal ExecuteAction As System.Action(Of Object), ByVal Tag As Object)
        _displayText = DisplayText
        _glyph = Glyph
        _keywords = Keywords
        _execute = ExecuteAction
        _tag = Tag
    End Sub

    ''' <summary>
    ''' A result that runs a command when chosen; id (a tile's GUID, a menu item's tag) is kept
    ''' as its Tag.
    ''' </summary>
    Public Sub New(displayText As String, command As System.Windows.Input.ICommand, Optional glyph As Object = Nothing, Optional keywords As IList(Of String) = Nothing, Optional id As Object = Nothing)
        ' The wrapper ignores a missing command and skips execution when CanExecute returns False
        ' for the given parameter; id becomes Tag.
        Me.New(displayText, glyph, keywords,
               Sub(param)
                   If command IsNot Nothing AndAlso command.CanExecute(param) Then command.Execute(param)
               End Sub, id)
    End Sub

End Class
End Namespace
