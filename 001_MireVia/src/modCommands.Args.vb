''' <summary>
''' What a command is run on: the clicked node, list rows or window and the ids taken from them
''' (EvvaLinCommandArgs), and the columns of a data list that hold those ids
''' (EvvaLinListArguments, kept in the list's Tag).
''' </summary>
Partial Module modCommands

    Public Class EvvaLinCommandArgs
        Inherits EventArgs
        Public Property CommandName As String = ""
        Public Property CommandID As Integer
        Public Property CommandArguments As String()
        Public Property TargetForm As Form
        Public Property Sender As Object
        Public Property Node As TreeNode
        Public Property Nodekey As String = ""
        ''' <summary>The list rows the command is run on; none for a tree node or a window.</summary>
        Public Property ListItems As ListViewItem() = New ListViewItem() {}
        Public Property ListArgs As EvvaLinListArguments
        Public Property tagData As String = ""
        Public Property ShiftClicked As Boolean
        Public Property computerID As Integer
        Public Property ClientID As Integer
        Public Property LocationID As Integer
        Public Property GroupID As Integer
        Public Property ContactID As Integer
        Public Property SearchID As Integer
        Public Property NetDeviceID As Integer
        Public Property bAllClients As Boolean
        Public Property bAllLocations As Boolean
        Public Property bAllComputers As Boolean

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A copy of other (one per selected row of a multi-row command).
        ''' </summary>
        Public Sub New(other As EvvaLinCommandArgs)
            CommandName = other.CommandName
            CommandID = other.CommandID
            CommandArguments = other.CommandArguments
            TargetForm = other.TargetForm
            Sender = other.Sender
            Node = other.Node
            Nodekey = other.Nodekey
            ListItems = other.ListItems
            ListArgs = other.ListArgs
            tagData = other.tagData
            ShiftClicked = other.ShiftClicked
            computerID = other.computerID
            ClientID = other.ClientID
            LocationID = other.LocationID
            GroupID = other.GroupID
            ContactID = other.ContactID
            SearchID = other.SearchID
            NetDeviceID = other.NetDeviceID
            bAllClients = other.bAllClients
            bAllLocations = other.bAllLocations
            bAllComputers = other.bAllComputers
        End Sub
    End Class

    Public Class EvvaLinListArguments
        ''' <summary>The kind of list (0 = data mine).</summary>
        Public Property ID As Integer
        ''' <summary>The row's Tag holds the id of the row's object.</summary>
        Public Property IDonTag As Boolean
        Public Property ClientColumn As String = ""
        Public Property ComputerColumn As String = ""
        Public Property LocationColumn As String = ""
        Public Property GroupColumn As String = ""
        Public Property SearchColumn As String = ""
    End Class
End Module
