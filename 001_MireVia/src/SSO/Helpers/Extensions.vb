' Provides extension helpers for data sets and user folder sequences. IsPopulated hands the check
' to the shared SQL helper. Clone and Exclude build new folder sequences and leave the source
' untouched.
Imports System.Data
Imports EvvaLin.Data.Access.ViewModels

Namespace SSO.Helpers
Module Extensions
    <System.Runtime.CompilerServices.Extension>
    Public Function IsPopulated(ByRef ds As DataSet) As Boolean
        Return EvvaLinCommon.SqlHelper.IsDataSetPopulated(ds)
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function Clone(ByRef folders As IEnumerable(Of DomainModels.UserFolder)) As IEnumerable(Of DomainModels.UserFolder)
        ' Builds a list right away of new UserFolder objects that copy Id, Name and IsEnabled, so
        ' later edits do not reach the source folders.
        Return (From f In folders
                Select New DomainModels.UserFolder(f.Id, f.Name, f.IsEnabled)).ToList()
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function Exclude(ByRef folders As IEnumerable(Of DomainModels.UserFolder), excluded As IEnumerable(Of DomainModels.UserFolder)) As IEnumerable(Of DomainModels.UserFolder)

        ' Lazy query that drops any folder whose Id appears in excluded. The Id projection is
        ' re-run for each folder, and both sequences are read only when the result is enumerated.
        Return From f In folders
               Where Not excluded.Select(Function(e) e.Id).Contains(f.Id)
    End Function

End Module
End Namespace
