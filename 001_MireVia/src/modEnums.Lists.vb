''' <summary>
''' Sort orders of a LabListView (its SortOrder property): 1 ascending, 2 descending, 0 unsorted.
''' </summary>
Partial Public Module modEnums
    Public Enum SortOrder
        None = 0
        Ascending = 1
        Descending = 2
    End Enum
End Module
