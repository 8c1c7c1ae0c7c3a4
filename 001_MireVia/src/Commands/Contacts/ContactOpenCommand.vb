' Opens the contact window for one contact through the injected window opener. It accepts a
' positive integer id, a ContactModel, a Contact or a one-item Contact sequence. CanExecute checks
' the id that each input carries, and Execute turns that id into an Integer and calls ContactForm
' with the same fixed extra arguments for every input type. Unsupported types are logged at
' Information level by CanExecute and at Warning level by Execute. Any exception inside Execute is
' logged as an error and not rethrown.
Option Strict On
Option Explicit On
Option Infer Off

Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor.Classes
Imports EvvaLin.Models
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports System.Runtime.CompilerServices

Namespace Commands.Contacts
    Partial Public Class ContactOpenCommand
        Inherits CommandBase

        Public Sub New(windowOpener As ControlCenter.IOpenWindow)
            ' The window opener is kept for every branch of Execute.
            _windowOpener = windowOpener
        End Sub

#Region "Overrides"
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Open Contact"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.ContactOpenCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Because this is declared Shadows, it hides the base member instead of overriding it, so
        ''' calls made through a CommandBase reference run the base version.
        ''' </summary>
        Public Overridable Shadows Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(UserPermissions.CreateModifyDeleteContacts)
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean

            'Integer - used by the Open Object command.
            If TypeOf parameter Is Integer Then
                ' Zero and negative ids are refused.
                Return DirectCast(parameter, Integer) > 0

            ElseIf TypeOf parameter Is ContactModel Then
                ' ContactModel carries an integer ContactId, so no parsing is needed here.
                Return DirectCast(parameter, ContactModel).ContactId > 0

            ElseIf TypeOf parameter Is Contact Then
                Return DoesModelHaveValidData(DirectCast(parameter, Contact))

            ElseIf TypeOf parameter Is IEnumerable(Of Contact) Then
                ' Exactly one element is required, so ElementAtOrDefault(0) below always finds an
                ' item.
                If DirectCast(parameter, IEnumerable(Of Contact)).Count <> 1 Then Return False
                Return DoesModelHaveValidData(DirectCast(parameter, IEnumerable(Of Contact)).ElementAtOrDefault(0))
            Else

                g_Logger.LogEvent("Unable to perform Open Contact command. Parameter was of invalid data type.",
                                  EventLogEntryType.Information, 1, False)
                Return False
            End If
        End Function

        ''' <summary>
        ''' The Contact Id is a string and must parse to an integer of at least 1, so "12" passes
        ''' and "0", "abc" or a blank Id fail.
        ''' </summary>
        Private Function DoesModelHaveValidData(contactModel As Contact) As Boolean
            Dim i As Integer = 0
            If String.IsNullOrWhiteSpace(contactModel.Id) OrElse
                        Not Integer.TryParse(contactModel.Id, i) OrElse
                        i < 1 Then Return False
            Return True
        End Function

        Public Overrides Sub Execute(parameter As Object)
            Try
                ' The types are checked in the same order as in CanExecute.
                If TypeOf parameter Is Integer Then
                    _windowOpener.ContactForm(DirectCast(parameter, Integer), "", modEnums.ContactLoadModeType.None, 0, False)
                ElseIf TypeOf parameter Is ContactModel Then
                    _windowOpener.ContactForm(DirectCast(parameter, ContactModel).ContactId, "", modEnums.ContactLoadModeType.None, 0, False)
                ElseIf TypeOf parameter Is Contact Then
                    ' Convert.ToInt32 throws on a non-numeric Id, and the Catch below logs that
                    ' error.
                    _windowOpener.ContactForm(Convert.ToInt32(DirectCast(parameter, Contact).Id), "", modEnums.ContactLoadModeType.None, 0, False)
                ElseIf TypeOf parameter Is IEnumerable(Of Contact) Then
                    ' Only the first contact in the sequence is opened.
                    _windowOpener.ContactForm(Convert.ToInt32(DirectCast(parameter, IEnumerable(Of Contact)).ElementAtOrDefault(0).Id), "", modEnums.ContactLoadModeType.None, 0, False)
                Else
                    g_Logger.LogEvent("Unable to perform Open Contact command. Parameter was of invalid data type.",
                                      EventLogEntryType.Warning, 1, False)
                End If
            Catch ex As Exception
                ' Errors are logged and not rethrown, so the caller is not told that the window
                ' failed to open.
                g_Logger.LogEvent("Error in ContactOpenCommand. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try
        End Sub
#End Region

    End Class
End Namespace
