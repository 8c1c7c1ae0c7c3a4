''' <summary>
''' Passes SQL text to objdbtmr and logs any failure through LogEvent, tagged with the method name,
''' but each method reports failure to its caller differently. ExecuteStatement rethrows after
''' logging. ExecuteInsertGetIdentifier instead returns the Integer default of 0, and
''' RetrieveDataSet returns Nothing, so callers of those two must check the result to detect a
''' failure.
''' </summary>
Public Class ManagedSQLRepo : Implements EvvaLinCommon.IManagedSqlRepository
    Public Function ExecuteInsertGetIdentifier(argSql As String) As Integer Implements EvvaLinCommon.IManagedSqlRepository.ExecuteInsertGetIdentifier
        Try
            Return objdbtmr.ExecuteSQLL(argSql)
        Catch ex As Exception
            LogEvent("Error in ExecuteInsertGetIdentifier: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' A failed statement is logged and the error is passed on to the caller.
    ''' </summary>
    Public Sub ExecuteStatement(argSql As String) Implements EvvaLinCommon.IManagedSqlRepository.ExecuteStatement
        Try
            objdbtmr.Execute(argSql)
        Catch ex As Exception
            LogEvent("Error in ExecuteStatement: " & ex.Message)
            Throw
        End Try
    End Sub

    Public Function RetrieveDataSet(argSql As String) As DataSet Implements EvvaLinCommon.IManagedSqlRepository.RetrieveDataSet
        Try
            Return objdbtmr.ExecuteDataTable(argSql)
        Catch ex As Exception
            LogEvent("Error in RetrieveDataSet: " & ex.Message)
            Return Nothing
        End Try
    End Function
End Class
