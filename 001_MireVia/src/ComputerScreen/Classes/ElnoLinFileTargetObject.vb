' Flattens an ElnoLinFile into a plain object that also implements ITargetedObject. Both
' constructors set TargetType to InvalidTarget and TargetId to 0, so the object names no real
' target until a caller sets those properties.
Imports EvvaLin.Data.Access.ViewModels
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports MireVia.MessagingService.Constants

Namespace ComputerScreen.Classes
    Public Class ElnoLinFileTargetObject
        Implements ITargetedObject

        Public Property Data As Byte()
        Public Property FullPath As String
        Public Property LastModified As DateTimeOffset
        Public Property Name As String
        Public Property Size As Long
        Public Property TargetId As Integer Implements ITargetedObject.TargetId
        Public Property TargetType As TargetTypes Implements ITargetedObject.TargetType

        Public Sub New()
            TargetId = 0
            TargetType = TargetTypes.InvalidTarget
        End Sub

        Public Sub New(file As ElnoLinFile)
            TargetId = 0
            TargetType = TargetTypes.InvalidTarget
            ' Assigning the array copies only its reference, so this object and the source file
            ' share the same bytes.
            Data = file.Data
            FullPath = file.FullPath
            LastModified = file.LastModified
            Name = file.Name
            Size = file.Size
        End Sub
    End Class
End Namespace
