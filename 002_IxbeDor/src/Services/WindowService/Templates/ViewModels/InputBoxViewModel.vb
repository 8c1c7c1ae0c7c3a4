Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces

Namespace Services.WindowService.Templates.ViewModels
    Public Enum InputBoxType
        Text
        MultilineText
    End Enum

    ''' <summary>
    ''' The view model of an input box: a prompt, the text, and the confirming button (enabled
    ''' while validate accepts the text) next to Cancel. A read-only box only shows the text.
    ''' </summary>
    Public Class InputBoxViewModel
        Inherits ViewModelBase
        Implements IDialogButtonProvider

        Private ReadOnly _buttons As New BindableCollection(Of IDialogButton)
        Private ReadOnly _validate As Func(Of String, Boolean)
        Private _value As String

        Public Sub New(type As InputBoxType, prompt As String, value As String, validate As Func(Of String, Boolean),
                       actionText As String, Optional isReadOnly As Boolean = False)
            Me.Type = type
            Me.Prompt = prompt
            _value = value
            _validate = validate
            Me.IsReadOnly = isReadOnly
            _buttons.Add(New DialogButton(If(String.IsNullOrEmpty(actionText), "OK", actionText), DialogResult.OK, AddressOf IsValid))
            If Not isReadOnly Then _buttons.Add(New DialogButton("CANCEL", DialogResult.Cancel))
        End Sub

        Public ReadOnly Property Type As InputBoxType
        Public ReadOnly Property Prompt As String
        Public ReadOnly Property IsReadOnly As Boolean

        Public ReadOnly Property IsMultiline As Boolean
            Get
                Return Type = InputBoxType.MultilineText
            End Get
        End Property

        Public Property Value As String
            Get
                Return _value
            End Get
            Set(value As String)
                SetProperty(_value, value, "Value")
            End Set
        End Property

        Public Function IsValid() As Boolean
            Return IsReadOnly OrElse _validate Is Nothing OrElse _validate(_value)
        End Function

        Public ReadOnly Property Buttons As IBindableCollection(Of IDialogButton) Implements IDialogButtonProvider.Buttons
            Get
                Return _buttons
            End Get
        End Property

        Public ReadOnly Property ShowClose As Boolean Implements IDialogButtonProvider.ShowClose
            Get
                Return True
            End Get
        End Property
    End Class
End Namespace
