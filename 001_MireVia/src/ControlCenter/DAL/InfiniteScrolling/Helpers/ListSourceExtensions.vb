' Fluent helpers for RepositoryQueryOptions: each one changes the options object it is called on
' and returns that same object, so calls can be chained onto a New ... With initializer, as the
' device list source does with Expand.
Imports EvvaLin.Repositories
Imports System.Runtime.CompilerServices

Namespace ControlCenter.DAL.InfiniteScrolling.Helpers
    Public Module ListSourceExtensions

        <Extension()>
        Public Function Include(ByRef options As RepositoryQueryOptions, ByVal fieldName As String) As RepositoryQueryOptions
            options.IncludeField(fieldName)
            Return options
        End Function

        <Extension()>
        Public Function Include(ByRef options As RepositoryQueryOptions, ByVal fieldNames As IEnumerable(Of String)) As RepositoryQueryOptions
            ' Names are added one by one, in enumeration order, through IncludeField.
            For Each fieldName In fieldNames
                options.IncludeField(fieldName)
            Next
            Return options
        End Function

        <Extension()>
        Public Function Expand(ByRef options As RepositoryQueryOptions, ByVal fieldName As String, ByVal expandOptions As RepositoryQueryOptions) As RepositoryQueryOptions
            options.Expands.Add(fieldName, expandOptions)
            Return options
        End Function

    End Module
End Namespace
