Imports EvvaLin.Interfaces

''' <summary>
''' Members of the cross reference window that its code calls.
''' </summary>
Partial Public Class frmCrossRef

    ''' <summary>
    ''' The ids of the computers that share the computer's location (scope 0) or client (scope 1),
    ''' each followed by a comma ("3,7,"); the computer's own id when it has no row.
    ''' </summary>
    Private Function getComputerIDs(ByVal computerID As Integer, ByVal scope As Integer, ByVal objdb As db) As String
        Dim column As String = If(scope = 0, "LocationID", "ClientID")
        Dim query As New ParameterizedQuery With {.Query = "SELECT c.ComputerID FROM computers c JOIN computers me ON me." & column & "=c." & column & " WHERE me.ComputerID=@id ORDER BY c.ComputerID"}
        query.Parameters.Add(New QueryParameter("@id", computerID.ToString()))
        Dim ids As New System.Text.StringBuilder
        Dim ds As DataSet = objdb.ParameterizedQuery(query)
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            For Each row As DataRow In ds.Tables(0).Rows
                ids.Append(row(0).ToString()).Append(","c)
            Next
            ds.Dispose()
        End If
        If ids.Length = 0 Then ids.Append(computerID).Append(","c)
        Return ids.ToString()
    End Function

End Class
