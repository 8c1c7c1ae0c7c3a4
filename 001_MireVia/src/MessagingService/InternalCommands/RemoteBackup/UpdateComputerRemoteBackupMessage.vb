' Carries one computer's remote backup settings: whether backup is enabled, the next backup date
' and interval in days, the FTP and backup directories, a zip password, a maximum file size and a
' list of file filters. ComputerId goes to the RemoteBackup base, and each other argument is
' copied into its matching property.
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.RemoteBackup
    
    Public Class UpdateComputerRemoteBackupMessage
        Inherits RemoteBackupInternalCommandMessageBase

        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.UpdateComputerRemoteBackup
            End Get
        End Property

        Public Property LocationId As Integer
        Public Property Enable As Boolean
        Public Property NextBackupDate As DateTime
        Public Property IntervalDays As Integer
        Public Property FtpDirectory As String
        Public Property ZipPassword As String
        Public Property MaxFileSize As Integer
        Public Property BackupDirectory As String
        ''' <summary>
        ''' FileFilter keeps the caller's list reference rather than a copy, so later changes to
        ''' that list show up in this message.
        ''' </summary>
        Public Property FileFilter As IList(Of String)

        Public Sub New(ComputerId As Integer, LocationId As Integer, Enable As Boolean, NextBackupDate As DateTime, IntervalDays As Integer, FtpDirectory As String, ZipPassword As String, MaxFileSize As Integer, BackupDirectory As String, FileFilter As IList(Of String))
            MyBase.New(ComputerId)

            Me.LocationId = LocationId
            Me.Enable = Enable
            Me.NextBackupDate = NextBackupDate
            Me.IntervalDays = IntervalDays
            Me.FtpDirectory = FtpDirectory
            Me.ZipPassword = ZipPassword
            Me.MaxFileSize = MaxFileSize
            Me.BackupDirectory = BackupDirectory
            Me.FileFilter = FileFilter
        End Sub

    End Class

End Namespace
