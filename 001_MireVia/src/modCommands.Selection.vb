Partial Module modCommands

    ''' <summary>
    ''' The SQL (not Crystal Reports) selection of the targets in LTArgs, on TableNameOverRide
    ''' when given, keeping their computer ids.
    ''' </summary>
    Friend Sub SelectionFormula(ByVal LTArgs As modCommands.EvvaLinCommandArgs(), ByRef SelectionResult As String, ByRef Title As String, ByVal TableNameOverRide As String)
        SelectionFormula(LTArgs, SelectionResult, Title, TableNameOverRide, False, False, False, False)
    End Sub

End Module
