' Opens a help address, given as the command parameter, through the operating system shell.
' Execute accepts only a non-blank String, logs anything else, and hands the address to the shared
' OpenHelp. OpenHelp can also be called directly; it throws on null or blank input and logs any
' failure to start the process instead of raising it.
Imports EvvaLin.Interfaces
Imports System.Diagnostics

Namespace Commands.General
    Public Class OpenHelpCommand
        Inherits CommandBase

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Open Help Command"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.OpenHelpCommandGuid
            End Get
        End Property

        Private _logger As ILogger = Nothing

        Public Sub New(logger As ILogger)
            Me._logger = logger
        End Sub

        Public Overrides Sub Execute(parameter As Object)
            If (parameter IsNot Nothing) Then
                Try
                    ' A non-null parameter that is not a String leaves url as Nothing and is
                    ' logged as invalid, just like a blank string; a Nothing parameter is ignored
                    ' without logging.
                    Dim url As String = Nothing
                    If (TypeOf parameter Is String) Then
                        url = CType(parameter, String)
                    End If

                    If (Not String.IsNullOrWhiteSpace(url)) Then
                        OpenHelp(url)
                    Else
                        g_Logger.LogError("Invalid url provided for in-app help. url: Null or Whitespace")
                    End If
                Catch ex As Exception
                    g_Logger.LogException(ex, Nothing)
                End Try
            End If
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' Always enabled; checking the parameter is left to Execute.
            Return True
        End Function

        Public Shared Sub OpenHelp(url As String)
            If (String.IsNullOrWhiteSpace(url)) Then
                If (url Is Nothing) Then
                    Throw New ArgumentNullException("url")
                Else
                    Throw New ArgumentException("Empty and whitespace are not accepted as parameters to OpenHelp", "url")
                End If
            End If

            Try
                Process.Start(url)
            Catch ex As Exception
                g_Logger.LogException(ex)
            End Try
        End Sub
    End Class
End Namespace
