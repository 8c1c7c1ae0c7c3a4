' Shows which users are logged into one selected computer by reading that computer's row straight
' from the database, not by sending a remote command. ComputerPerformCommand opens a connection
' from the instance's own factory with the injected settings and reads the idle time. Only when
' the idle time is under 600 does it read the username field, parse it into short names and show
' them through the window service. Every other outcome ends in the same "no users" dialog.
' SingleSelect limits the command to one target, and MayExecute grants it unconditionally.
Imports EvvaLin.Models
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Classes.Commands
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.EvvaLinConnection


Namespace Commands.Computer.General


    Public Class ShowLoggedInUsersCommand
        Inherits RemoteCommandBase

        Private ReadOnly _windowService As IWindowService
        Private ReadOnly _connectionInformation As IEvvaLinConnectionSettings
        ''' <summary>
        ''' The factory is created here rather than passed to New, so every instance opens
        ''' connections through EvvaLinConnectionFactory.
        ''' </summary>
        Private ReadOnly _evvaLinConnectionFactory As IEvvaLinConnectionFactory = New EvvaLinConnectionFactory()


        Private ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory
            Get
                Return _evvaLinConnectionFactory
            End Get
        End Property


        Public Sub New(ByVal dal As IControlCenterDAL,
                   ByVal windowService As IWindowService,
                   ByVal connectionInformation As IEvvaLinConnectionSettings)
            MyBase.New(dal)
            _windowService = windowService
            _connectionInformation = connectionInformation
        End Sub

        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
            Get
                ' Reading CommandId always throws, so no caller can rely on a remote command id
                ' for this command; its work runs entirely through the database queries below.
                Throw New NotImplementedException(String.Concat(CommandName, " command does not require a command Id."))
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Show Logged In Users"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ShowLoggedInUsersCommandGuid
            End Get
        End Property

        Protected Overrides ReadOnly Property SingleSelect As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Returns True for any parameter without consulting permissions or the selection.
        ''' </summary>
        Public Overrides Function MayExecute(ByVal parameter As Object) As Boolean
            Return True
        End Function


        ''' <summary>
        ''' Get logged in users and show them in a dialog.
        ''' </summary>
        ''' <param name="targetId">Target ComputerID.</param>
        ''' <remarks>In support of <see cref="RemoteCommandBase"/> implementation.</remarks>
        Protected Overrides Sub ComputerPerformCommand(ByVal targetId As Integer)
            ' The Using block disposes the connection only after both queries and after the dialog
            ' closes, so the connection stays open while the user reads the dialog.
            Using connection = EvvaLinConnectionFactory.CreateConnection(_connectionInformation)
                Dim idleTime As Integer = Convert.ToInt32(connection.ExecuteScalarQuery(String.Concat("SELECT `IdleTime` FROM `computers` WHERE `computerid` = ", CStr(targetId))))
                ' An idle time at or above 600 skips the username query and parsing entirely; 600
                ' pairs with the ten-minute wording of the dialog message.
                If idleTime < 600 Then
                    Dim lst As New List(Of String)
                    Dim xUsernameString As String
                    Dim xTempArray() As String
                    xUsernameString = connection.ExecuteScalarQuery(String.Concat("SELECT `username` FROM `computers` WHERE `computerid` = ", CStr(targetId)))
                    ' Entries are separated by colons, and empty ones are dropped: for
                    ' "HOST\alice,x:bob" the entries are "HOST\alice,x" and "bob".
                    xTempArray = xUsernameString.Split(New Char() {":"c}, StringSplitOptions.RemoveEmptyEntries)
                    For Each xUsername As String In xTempArray
                        Dim xSubArray() As String
                        ' Only entries containing a comma yield a name, so "bob" above is skipped.
                        ' The text before the first comma has any backslash-separated prefix
                        ' removed, which turns "HOST\alice" into "alice".
                        If xUsername.Contains(",") Then
                            xSubArray = xUsername.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                            lst.Add(xSubArray(0).Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries).Last)
                        End If
                    Next
                    ' An empty list, from a blank field or from entries without commas, gets the
                    ' same message as the idle case.
                    If lst.Count = 0 Then
                        _windowService.ShowDialog("There are currently no users with an idle time less than 10 minutes actively logged into this computer.", "Logged-In Users", DialogButtons.OK)
                    Else
                        Dim strUsersString As String
                        ' Every parsed name is shown, one per line.
                        strUsersString = String.Join(Environment.NewLine, lst)
                        _windowService.ShowDialog(strUsersString, "Logged-In Users", DialogButtons.OK)
                    End If
                Else
                    _windowService.ShowDialog("There are currently no users with an idle time less than 10 minutes actively logged into this computer.", "Logged-In Users", DialogButtons.OK)
                End If
            End Using
        End Sub
    End Class


End Namespace
