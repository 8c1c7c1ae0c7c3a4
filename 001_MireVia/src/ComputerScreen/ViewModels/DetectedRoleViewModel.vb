' Describes one role definition found on a computer: its id, name, serial and product keys, how it
' was detected and whether it was detected. The full constructor fills every field and derives
' DetectionTypeText from DetectionType. The parameterless constructor leaves that text and
' RoleName as Nothing.
Imports IxbeDor
Imports EvvaLinCommon

Namespace ComputerScreen.ViewModels

Public Class DetectedRoleViewModel
    Inherits ViewModelBase

    Public Property RoleDefinitionId As Integer

    Public Property RoleName As String

    Public Property SerialKey As String

    Public Property ProductKey As String

    Public Property DetectionType As ManagedEnums.RoleAdministerType

    Public Property DetectionTypeText As String

    Public Property Detected As Boolean


    ''' <summary>
    ''' Returns RoleName, which is Nothing when the parameterless constructor was used and nothing
    ''' else set it.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.RoleName
    End Function


    Public Sub New()

    End Sub

    Public Sub New(roleDefinitionId As Integer,
                   roleName As String,
                   serialKey As String,
                   productKey As String,
                   detectionType As ManagedEnums.RoleAdministerType,
                   detected As Boolean)

        Me.RoleDefinitionId = roleDefinitionId
        Me.RoleName = roleName
        Me.SerialKey = serialKey
        Me.ProductKey = productKey
        Me.DetectionType = detectionType
        Me.Detected = detected

        ' The display text is read from the enum value's display attribute once, here; assigning
        ' DetectionType later does not refresh DetectionTypeText.
        Me.DetectionTypeText = AttributeHelpers.GetDisplayTextAttribute(Of ManagedEnums.RoleAdministerType)(Me.DetectionType)

    End Sub

End Class

End Namespace
