' Wraps one ExtraField definition and its stored value for editing in the UI. The constructor
' copies the definition's metadata into plain properties and keeps the stored value in Value.
' CurrentValue holds the value being edited, and is decrypted first when the field is encrypted.
' Undo restores CurrentValue from Value by the same rule. Only CurrentValue goes through
' SetProperty; every other property is a plain auto-property.
Imports EvvaLin.Data.Models
Imports EvvaLinCommon.ManagedEnums

Namespace Classes
    Public Class ExtraDataFieldViewModel
        Inherits ViewModelBase

        ''' <summary>
        ''' id and value default to Nothing, and with no value CurrentValue starts as Nothing too.
        ''' </summary>
        Public Sub New(ef As EvvaLin.Data.Models.ExtraField, Optional id As Integer? = Nothing, Optional value As String = Nothing)
            Me.ExtraFieldId = ef.ID
            Me.ExtraFieldDataId = id
            Me.Value = value
            Me.Name = ef.Name
            Me.Sort = ef.Sort
            Me.NoBreak = ef.NoBreak
            Me.Type = ef.FType
            Me.Section = If(String.IsNullOrEmpty(ef.Section), "Default", ef.Section)
            ' UnEditable and Collapsed are integer flags where only exactly 1 means true, so 2 or
            ' -1 map to False.
            Me.IsReadOnly = (ef.UnEditable = 1)
            Me.Collapsed = (ef.Collapsed = 1)
            Me.Fill = ef.Fill
            Me.Guid = New Guid(ef.LtGuid)
            Me.IsPassword = ef.IsPassword
            Me.IsEncrypted = ef.IsEncrypted
            Me.IsHidden = ef.IsHidden
            Me.IsRestricted = ef.IsRestricted
            Me.ViewPermissions = ef.ViewPermissions
            Me.EditPermissions = ef.EditPermissions


            ' Value keeps the stored form, so for an encrypted field only CurrentValue holds plain
            ' text. A Nothing Value skips decryption entirely.
            If (Me.IsEncrypted AndAlso Me.Value IsNot Nothing) Then
                Me.CurrentValue = EvvaLinCommon.EvvaLinHash.Decrypt(Me.Value.ToString())
            Else
                Me.CurrentValue = Me.Value
            End If
        End Sub

        Public Property ExtraFieldId As Integer

        Public Property ExtraFieldDataId As Integer?

        Public Property Name As String

        Public Property Sort As Integer

        Public Property NoBreak As Integer

        Public Property Type As ExtraFieldType

        Public Property Section As String

        Public Property IsReadOnly As Boolean

        Public Property Collapsed As Boolean

        Public Property Fill As String

        Public Property Guid As Guid

        Public Property IsPassword As Boolean

        Public Property IsEncrypted As Boolean

        Public Property IsHidden As Boolean

        Public Property IsRestricted As Boolean

        Public Property ViewPermissions As String

        Public Property EditPermissions As String

        Public Property Value As Object

        Public Property CurrentValue As Object
            Set(value As Object)
                SetProperty(_currentValue, value, NameOf(Me.CurrentValue))
            End Set
            Get
                Return _currentValue
            End Get
        End Property

        Private _currentValue As Object

        Public Property IsDirty As Boolean

        Public Sub Undo()

            ' Undo does nothing unless IsDirty is true. Nothing in this class sets or clears
            ' IsDirty, and Undo leaves it unchanged.
            If (Not Me.IsDirty) Then Return

            If (Me.IsEncrypted AndAlso Me.Value IsNot Nothing) Then
                Me.CurrentValue = EvvaLinCommon.EvvaLinHash.Decrypt(Me.Value.ToString())
            Else
                Me.CurrentValue = Me.Value
            End If
        End Sub
    End Class
End Namespace
