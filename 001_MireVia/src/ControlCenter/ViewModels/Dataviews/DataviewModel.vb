' Wraps a DataView by copying, through reflection, every public writable instance property of
' DataView onto itself. It then adds a folder Path and a Name that can append the Id. Read-only
' properties keep their defaults.
Imports System.Reflection
Imports EvvaLin.Models

Namespace ControlCenter.ViewModels.Dataviews
Public Class DataviewModel
    Inherits DataView

#Region " Private Fields "

    ''' <summary>
    ''' Computed once per type and shared by all instances.
    ''' </summary>
    Private Shared ReadOnly _propInfos As IEnumerable (Of PropertyInfo) =
            GetType(DataView).GetProperties(BindingFlags.Public Or BindingFlags.Instance).
                              Where(Function(p) p.CanWrite)

    Private _path As String = String.Empty

#End Region

#Region " Public Constructor "

    Public Sub New(model As DataView, Optional path As String = Nothing)
        For Each propInfo In _propInfos
            propInfo.SetValue(Me, propInfo.GetValue(model))
        Next
        ' Passing Nothing leaves Path as String.Empty, so Path never returns Nothing.
        If path IsNot Nothing Then _path = path
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Shadows, not Overrides, so this applies only when the object is typed as DataviewModel. For
    ''' example, Name "Sales" with Id 7 shows "Sales (7)" when ids are shown.
    ''' </summary>
    Public Shadows ReadOnly Property Name As String
        Get
            If objConfig.globallyShowIds Then
                Return String.Format("{0} ({1})", MyBase.Name, MyBase.Id)
            Else
                Return MyBase.Name
            End If
        End Get
    End Property

    Public ReadOnly Property Path As String
        Get
            Return _path
        End Get
    End Property

#End Region

End Class

End Namespace
