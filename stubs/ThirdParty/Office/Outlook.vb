' Stand-in for Microsoft Outlook as the program drives it through CreateObject("Outlook.Application")
' (late bound): a plain stand-in for the host program. It keeps the items the program saves in the
' folders of each mailbox for the life of the process (tasks in folder 13, calendar in folder 9),
' "sends" a meeting by saving it in the organiser's calendar and in each attendee's, and answers
' FreeBusy from the saved appointments. Display shows the folder's items in a plain window.
Imports System.Runtime.InteropServices

Namespace Outlook

    <ComVisible(True), ProgId("Outlook.Application")>
    Public Class Application
        Friend Shared ReadOnly Store As New Dictionary(Of String, Folder)(StringComparer.OrdinalIgnoreCase)

        Public Function GetNamespace(type As String) As [NameSpace]
            If Not String.Equals(type, "MAPI", StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("Only the MAPI namespace is known.", NameOf(type))
            Return New [NameSpace]
        End Function

        ''' <summary>Type 1 makes an appointment item that belongs to no folder until saved.</summary>
        Public Function CreateItem(itemType As Integer) As Item
            Return New Item(If(itemType = 1, "IPM.Appointment", "IPM.Note"), Nothing)
        End Function

        Friend Shared Function GetFolder(owner As String, folderType As Integer) As Folder
            Dim key = owner & "|" & folderType
            SyncLock Store
                Dim found As Folder = Nothing
                If Not Store.TryGetValue(key, found) Then
                    found = New Folder(owner, folderType)
                    Store(key) = found
                End If
                Return found
            End SyncLock
        End Function
    End Class

    Public Class [NameSpace]
        Private _profile As String

        Public ReadOnly Property CurrentUser As String
            Get
                Return If(String.IsNullOrEmpty(_profile), Environment.UserName, _profile)
            End Get
        End Property

        Public Sub Logon(Optional profile As Object = Nothing, Optional password As Object = Nothing, Optional showDialog As Object = Nothing, Optional newSession As Object = Nothing)
            _profile = If(profile Is Nothing, Nothing, profile.ToString())
        End Sub

        Public Sub Logoff()
            _profile = Nothing
        End Sub

        Public Function CreateRecipient(name As String) As Recipient
            Return New Recipient(name)
        End Function

        Public Function GetDefaultFolder(folderType As Integer) As Folder
            Return Application.GetFolder(CurrentUser, folderType)
        End Function

        Public Function GetSharedDefaultFolder(recipient As Recipient, folderType As Integer) As Folder
            Return Application.GetFolder(recipient.Name, folderType)
        End Function
    End Class

    Public Class Recipient
        Public Sub New(name As String)
            Me.Name = If(name, String.Empty).Trim()
        End Sub

        Public ReadOnly Property Name As String

        ''' <summary>
        ''' One character per slot of minutesPerChar minutes from midnight of start's day through
        ''' the next 30 days: "0" free, "2" busy (from the appointments in this person's calendar).
        ''' </summary>
        Public Function FreeBusy(start As Date, minutesPerChar As Integer, Optional completeFormat As Boolean = False) As String
            Dim dayStart = start.Date
            Dim slots = 30 * 24 * 60 \ Math.Max(1, minutesPerChar)
            Dim result(slots - 1) As Char
            For i = 0 To slots - 1
                result(i) = "0"c
            Next
            For Each appointment In Application.GetFolder(Name, 9).Items.All
                Dim first = CInt(Math.Floor((appointment.Start - dayStart).TotalMinutes / minutesPerChar))
                Dim last = CInt(Math.Ceiling((appointment.[End] - dayStart).TotalMinutes / minutesPerChar)) - 1
                For i = Math.Max(0, first) To Math.Min(slots - 1, last)
                    result(i) = "2"c
                Next
            Next
            Return New String(result)
        End Function
    End Class

    Public Class Recipients
        Private ReadOnly _list As New List(Of Recipient)

        Public Function Add(recipient As Object) As Recipient
            Dim r = TryCast(recipient, Recipient)
            If r Is Nothing Then r = New Recipient(Convert.ToString(recipient))
            _list.Add(r)
            Return r
        End Function
    End Class

    Public Class Folder
        Public Sub New(owner As String, folderType As Integer)
            Me.Owner = owner
            Me.FolderType = folderType
            Items = New Items(Me)
        End Sub

        Public ReadOnly Property Owner As String
        Public ReadOnly Property FolderType As Integer
        Public ReadOnly Property Items As Items

        Public Sub Display()
            Dim form As New System.Windows.Forms.Form With {.Text = "Outlook stand-in: " & Owner & If(FolderType = 9, " - Calendar", " - Tasks"), .Width = 600, .Height = 400}
            Dim list As New System.Windows.Forms.ListBox With {.Dock = System.Windows.Forms.DockStyle.Fill}
            For Each item In Items.All.OrderBy(Function(i) i.Start)
                list.Items.Add(If(FolderType = 9, item.Start.ToString("g") & " - " & item.[End].ToString("t") & "  ", "") & item.Subject)
            Next
            form.Controls.Add(list)
            form.Show()
        End Sub
    End Class

    Public Class Items
        Private ReadOnly _folder As Folder
        Private ReadOnly _saved As New List(Of Item)

        Friend Sub New(folder As Folder)
            _folder = folder
        End Sub

        Public Function Add(Optional messageClass As Object = Nothing) As Item
            Return New Item(If(messageClass Is Nothing, "IPM.Note", messageClass.ToString()), _folder)
        End Function

        Friend ReadOnly Property All As List(Of Item)
            Get
                SyncLock _saved
                    Return _saved.ToList()
                End SyncLock
            End Get
        End Property

        Friend Sub Keep(item As Item)
            SyncLock _saved
                If Not _saved.Contains(item) Then _saved.Add(item)
            End SyncLock
        End Sub
    End Class

    ''' <summary>A task, appointment or meeting request.</summary>
    Public Class Item
        Private _folder As Folder

        Friend Sub New(messageClass As String, folder As Folder)
            Me.MessageClass = messageClass
            _folder = folder
        End Sub

        Public ReadOnly Property MessageClass As String
        Public Property Subject As String = String.Empty
        Public Property Body As String = String.Empty
        Public Property Categories As String = String.Empty
        Public Property Importance As Integer = 1
        Public Property DueDate As Date
        Public Property Start As Date
        Public Property [End] As Date
        Public Property Location As String = String.Empty
        Public Property RequiredAttendees As String = String.Empty
        Public Property ReminderSet As Boolean
        Public Property ReminderMinutesBeforeStart As Integer
        Public Property MeetingStatus As Integer
        Public ReadOnly Property Recipients As New Recipients

        Public Sub Save()
            If _folder IsNot Nothing Then _folder.Items.Keep(Me)
        End Sub

        ''' <summary>Saves the meeting and puts it into the calendar of every required attendee.</summary>
        Public Sub Send()
            Save()
            For Each attendee In RequiredAttendees.Split(";"c).Select(Function(a) a.Trim()).Where(Function(a) a.Length > 0).Distinct(StringComparer.OrdinalIgnoreCase)
                Dim calendar = Application.GetFolder(attendee, 9)
                If calendar IsNot _folder Then calendar.Items.Keep(Me)
            Next
        End Sub
    End Class

End Namespace
