''' <summary>
''' Plain holder of mapping strings whose public fields the constructor fills, except FilePath and
''' Tablename.
''' </summary>
Public Class TableMap

    Public FriendlyName As String
    Public PrimaryKey As String
    Public LinkedColumn As String
    Public LinkedTable As String
    Public ClearColumns() As String
    Public LimitString As String
    Public ExportColumn As String
    Public ExportTable As String
    Public FilePath As String
    Public Tablename As String


    ''' <summary>
    ''' Arguments map to fields in order; FilePath and Tablename stay Nothing until assigned. The cc
    ''' array is kept by reference, so later changes to it show through ClearColumns.
    ''' </summary>
    Public Sub New(ByVal fn As String, ByVal pk As String, ByVal lc As String, ByVal lt As String, ByVal cc() As String, ByVal ls As String, ec As String, et As String)
        FriendlyName = fn
        PrimaryKey = pk
        LinkedColumn = lc
        LinkedTable = lt
        ClearColumns = cc
        LimitString = ls
        ExportColumn = ec
        ExportTable = et
    End Sub

End Class
