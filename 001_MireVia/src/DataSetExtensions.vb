' Extension helpers that test whether a DataSet's first table has rows, and that read its first
' cell as a convertible type.
Imports System.Data
Imports EvvaLinCommon

Module DataSetExtensions
    <System.Runtime.CompilerServices.Extension>
    Function ContainsData(arg As DataSet) As Boolean
        Return (arg IsNot Nothing AndAlso arg.Tables.Count > 0 AndAlso arg.Tables(0).Rows.Count > 0)
    End Function

    <System.Runtime.CompilerServices.Extension>
    Function TryGetSingleValue(Of T As IConvertible)(arg As DataSet, ByRef val As T) As Boolean
        val = Nothing
        If Not SqlHelper.IsDataSetPopulated(arg) Then Return 0
        Try
            ' Only the first row's first column is read; if the conversion throws, the method
            ' returns False and val stays Nothing.
            val = CType(Convert.ChangeType(arg.Tables(0).Rows(0)(0), GetType(T)), T)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
