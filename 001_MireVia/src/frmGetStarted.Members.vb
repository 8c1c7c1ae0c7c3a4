Imports System.Data.Odbc

''' <summary>
''' Members of the getting started wizard that its code calls.
''' </summary>
Partial Public Class frmGetStarted

    ''' <summary>
    ''' The rows of a query against the ODBC data source the clients are imported from (the open
    ''' connection of the import step); Nothing when the query fails.
    ''' </summary>
    Private Function ODBCExecuteDataTable(ByVal connection As OdbcConnection, ByVal sql As String) As DataSet
        Try
            Dim ds As New DataSet
            Using adapter As New OdbcDataAdapter(sql, connection)
                adapter.Fill(ds)
            End Using
            Return ds
        Catch ex As Exception
            LogEvent("ODBC import query failed: " & ex.Message)
            MsgBox("The data source could not be read: " & ex.Message, MsgBoxStyle.Exclamation)
            Return Nothing
        End Try
    End Function

End Class
