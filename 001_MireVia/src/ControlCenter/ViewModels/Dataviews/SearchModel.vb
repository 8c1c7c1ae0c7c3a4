' Wraps a Search by copying, through reflection, every public writable instance property of Search
' onto itself. It also parses the model's Id into an integer that feeds SearchId and DisplayName.
Imports System.Reflection
Imports EvvaLin.Models

Namespace ControlCenter.ViewModels.Dataviews
Public Class SearchModel
    Inherits Search

#Region " Private Fields "

    Private Shared ReadOnly _propInfos As IEnumerable (Of PropertyInfo) =
            GetType(Search).GetProperties(BindingFlags.Public Or BindingFlags.Instance).
                            Where(Function(p) p.CanWrite)

    Private _id As Integer

#End Region

#Region " Public Constructor "

    Public Sub New(model As Search)
        ' Runs before the copy and ignores the parse result. An Id of "42" gives 42, while a
        ' non-numeric Id leaves _id at 0.
        Integer.TryParse(model.Id, _id)
        For Each propInfo In _propInfos
            propInfo.SetValue(Me, propInfo.GetValue(model))
        Next

    End Sub

#End Region

#Region " Public Properties "

    Public ReadOnly Property DisplayName() As String
        Get
            If objConfig.globallyShowIds Then
                ' Uses the parsed _id, so a search named "Daily" with a non-numeric Id shows
                ' "Daily (0)".
                Return String.Format("{0} ({1})", MyBase.Name, _id)
            Else
                Return MyBase.Name
            End If
        End Get
    End Property

    Public ReadOnly Property SearchId() As Integer
        Get
            Return _id
        End Get
    End Property

#End Region

End Class

End Namespace
