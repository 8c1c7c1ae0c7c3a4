Namespace EvvaLinCommon
    ''' <summary>
    ''' Small helpers for building and reading SQL results.
    ''' </summary>
    Public Class SqlHelper
        ''' <summary>
        ''' "1,2,3" for an IN list or FIND_IN_SET; "0" for an empty or missing list, so the SQL
        ''' stays valid and matches no real id.
        ''' </summary>
        Public Shared Function IntegerListToCSV(list As IEnumerable(Of Integer)) As String
            If list Is Nothing OrElse Not list.Any() Then Return "0"
            Return String.Join(",", list)
        End Function

        ''' <summary>
        ''' True when the first table of the DataSet has at least one row.
        ''' </summary>
        Public Shared Function IsDataSetPopulated(dataSet As DataSet) As Boolean
            Return dataSet IsNot Nothing AndAlso dataSet.Tables.Count > 0 AndAlso dataSet.Tables(0).Rows.Count > 0
        End Function
    End Class
End Namespace
