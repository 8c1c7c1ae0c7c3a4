' Describes one role checked on a machine: its definition id, name, serial and product keys, how
' it was detected, and whether it was found. ToString returns RoleName, so lists that show the
' object display the role's name. One constructor fills nothing, the other fills every property.
Imports EvvaLinCommon.ManagedEnums

Public NotInheritable Class DetectedRoleViewModel

#Region " Properties "

#Region " RoleDefinitionId "

    Public Property RoleDefinitionId As Integer

#End Region

#Region " RoleName "

    Public Property RoleName As String

#End Region

#Region " SerialKey "

    Public Property SerialKey As String

#End Region

#Region " ProductKey "

    Public Property ProductKey As String

#End Region

#Region " DetectionType "

    Public Property DetectionType As RoleAdministerType

#End Region

#Region " Detected "

    Public Property Detected As Boolean

#End Region

#End Region

#Region " Methods "

    Public Overrides Function ToString() As String

        Return RoleName

    End Function

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves the defaults in place: zero ids, Nothing strings, Detected False and the enum's zero
    ''' value, for callers that set properties afterwards.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(roleDefinitionId As Integer,
                   roleName As String,
                   serialKey As String,
                   productKey As String,
                   detectionType As RoleAdministerType,
                   detected As Boolean)

        ' VB names are case-insensitive, so each parameter hides the property of the same name.
        ' Without Me., each line would assign the parameter to itself.
        Me.RoleDefinitionId = roleDefinitionId
        Me.RoleName = roleName
        Me.SerialKey = serialKey
        Me.ProductKey = productKey
        Me.DetectionType = detectionType
        Me.Detected = detected

    End Sub

#End Region

End Class
