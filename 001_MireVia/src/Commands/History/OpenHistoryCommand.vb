' Opens a history window for a client, location or computer, given as a TargetedObject of one of
' those types or as the matching model. Execute resolves an id, a HistoryTable value and a display
' name, and builds a window key such as "HISTORY\Acme History". OpenHistory keeps one window per
' key in g_OpenWindows.List. It brings an existing window forward, or registers, sets up and
' audits a new frmHistory.
Imports MireVia.ControlCenter

Namespace Commands.History
Public Class OpenHistoryCommand
    Inherits CommandBase

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Open History"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.OpenHistoryCommandGuid
        End Get
    End Property

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        Dim parsedId As Integer = -1
        If TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            Dim targeted As IxbeDor.Classes.TargetedObject = DirectCast(parameter, IxbeDor.Classes.TargetedObject)
            ' A TargetedObject needs only an Integer TargetId and one of the three types; unlike
            ' the model branches, its value is not checked for being positive.
            If Not TypeOf targeted.TargetId Is Integer Then Return False
            If (targeted.TargetType = EvvaLin.Interfaces.ManagedType.Client) OrElse
                    (targeted.TargetType = EvvaLin.Interfaces.ManagedType.Location) OrElse
                     (targeted.TargetType = EvvaLin.Interfaces.ManagedType.Computer) Then Return True

        ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
            With DirectCast(parameter, EvvaLin.Models.Client)
                ' Client and Computer Ids are strings that must parse to a positive integer, while
                ' Location's Id is compared directly. Each also needs a non-empty name, because
                ' the name becomes part of the window key.
                Return Integer.TryParse(.Id, parsedId) AndAlso parsedId > 0 AndAlso Not String.IsNullOrEmpty(.Name)
            End With
        ElseIf TypeOf parameter Is EvvaLin.Models.Location Then
            With DirectCast(parameter, EvvaLin.Models.Location)
                Return .Id > 0 AndAlso Not String.IsNullOrEmpty(.Name)
            End With
        ElseIf TypeOf parameter Is EvvaLin.Models.Computer Then
            With DirectCast(parameter, EvvaLin.Models.Computer)
                Return Integer.TryParse(.Id, parsedId) AndAlso parsedId > 0 AndAlso Not String.IsNullOrEmpty(.ComputerName)
            End With

        End If

        Return False
    End Function

    Public Overrides Sub Execute(parameter As Object)
        If TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            Dim targeted As IxbeDor.Classes.TargetedObject = DirectCast(parameter, IxbeDor.Classes.TargetedObject)

            Dim id As Integer = DirectCast(targeted.TargetId, Integer)
            Select Case targeted.TargetType
                Case EvvaLin.Interfaces.ManagedType.Client
                    ' For targeted objects the name is looked up by id; client and location fall
                    ' back to "Not Selected", so an unresolved client gives "HISTORY\Not Selected
                    ' History".
                    OpenHistory(id, HistoryTable.Client, String.Format("HISTORY\{0} History", getClientName(id, "Not Selected")))
                Case EvvaLin.Interfaces.ManagedType.Location
                    OpenHistory(id, HistoryTable.Location, String.Format("HISTORY\{0} History", getLocationName(id, "Not Selected")))
                Case EvvaLin.Interfaces.ManagedType.Computer
                    OpenHistory(id, HistoryTable.Computer, String.Format("HISTORY\{0} History", getComputerName(id)))
            End Select
        ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
            OpenHistory(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Client).Id), HistoryTable.Client, String.Format("HISTORY\{0} History", DirectCast(parameter, EvvaLin.Models.Client).Name))

        ElseIf TypeOf parameter Is EvvaLin.Models.Location Then
            OpenHistory(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Location).Id), HistoryTable.Location, String.Format("HISTORY\{0} History", DirectCast(parameter, EvvaLin.Models.Location).Name))

        ElseIf TypeOf parameter Is EvvaLin.Models.Computer Then
            OpenHistory(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Computer).Id), HistoryTable.Computer, String.Format("HISTORY\{0} History", DirectCast(parameter, EvvaLin.Models.Computer).ComputerName))

        End If
    End Sub

    Private Sub OpenHistory(id As Integer, type As Integer, nodeKey As String)
        ' Reuse is decided by the key alone, which is built from the name rather than the id.
        If g_OpenWindows.List.ContainsKey(nodeKey) Then
            BringFormToFront(CType(g_OpenWindows.List(nodeKey), frmHistory))
            Exit Sub
        End If
        g_OpenWindows.List.Add(nodeKey, New frmHistory(id, type, ""))
        ' The "History" entry of objConfig.Windows is converted to Boolean and passed to
        ' SetupWindow.
        SetupWindow(CType(g_OpenWindows.List(nodeKey), Form), nodeKey, CBool(objConfig.Windows("History")), True, False)
        ' Only a newly opened window is audited; bringing an existing one forward exits before
        ' this.
        g_Audit.AuditAction(String.Format("{0} Command Accomplished", nodeKey), AuditActionType.ControlCenter, 0, Nothing, "", "", "")
    End Sub

End Class
End Namespace
