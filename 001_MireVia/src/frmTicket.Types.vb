''' <summary>
''' The ticket states, reply type and time sheet view the ticket window names, and the text of
''' one of its messages.
''' </summary>
Partial Public Class frmTicket

    ''' <summary>
    ''' Ticket statuses (tickets.Status): 1 open, 2 in progress (active), 3 stalled, 4 finished.
    ''' </summary>
    Private Enum TicketStates
        Open = 1
        Active = 2
        Stalled = 3
        Finished = 4
    End Enum

    ''' <summary>
    ''' The item kinds frmTicketData sends by e-mail (2 a reply, 6 the finish).
    ''' </summary>
    Private Enum ActionType
        Reply = 2
        Finish = 6
    End Enum

    ''' <summary>
    ''' The time sheet opened for a slip: its owner's sheet (OpenWindow_TimeSheet takes the user
    ''' of the slip).
    ''' </summary>
    Private Enum TimeSheet_Type
        Notes = 0
    End Enum

    ''' <summary>
    ''' The message of a ticket item without its mail headers ("" when it is not found).
    ''' </summary>
    Private Shared Function getTicketMessage(ByVal ticketDataID As Integer, ByVal ticketID As Integer, ByVal objdb As db) As String
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT Data FROM TicketData WHERE TicketDataID=@data AND TicketID=@ticket"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@data", ticketDataID.ToString()))
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@ticket", ticketID.ToString()))
        Dim message As String = objdb.ParameterizedScalar(query, "")
        Dim headers As Integer = message.IndexOf("<-Message Headers->", StringComparison.Ordinal)
        If headers >= 0 Then message = message.Substring(0, headers)
        Return message
    End Function

End Class
