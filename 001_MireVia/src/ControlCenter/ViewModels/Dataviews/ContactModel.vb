' Wraps a Contact by copying its writable properties through reflection, adding a numeric
' ContactId and the computers assigned to it.
Imports EvvaLin.Models

Namespace ControlCenter.ViewModels.Dataviews
    Public Class ContactModel
        Inherits Contact

        ''' <summary>
        ''' Built once per class; holding only settable properties lets the constructor assign each
        ''' one.
        ''' </summary>
        Private Shared ReadOnly _propInfos As IEnumerable(Of Reflection.PropertyInfo) = GetType(Contact) _
            .GetProperties(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public) _
            .Where(Function(p) p.CanWrite)

        Private _id As Integer
        Private _assignedComputers As IEnumerable(Of Computer) = New List(Of Computer)

        Public Sub New(ByVal model As Contact)
            ' A non-integer Id makes TryParse leave _id, and so ContactId, at 0.
            Int32.TryParse(model.Id, _id)

            For Each prop In _propInfos
                prop.SetValue(Me, prop.GetValue(model))
            Next
        End Sub

        Public Sub New(ByVal model As Contact, ByVal associatedComputers As IEnumerable(Of Computer))
            Me.New(model)

            ' Nothing or an empty sequence keeps the empty default list, so AssignedComputers
            ' never returns Nothing.
            If associatedComputers IsNot Nothing AndAlso associatedComputers.Count > 0 Then
                _assignedComputers = associatedComputers
            End If
        End Sub

        Public ReadOnly Property ContactId As Integer
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property AssignedComputers As IEnumerable(Of Computer)
            Get
                Return _assignedComputers
            End Get
        End Property
    End Class
End Namespace
