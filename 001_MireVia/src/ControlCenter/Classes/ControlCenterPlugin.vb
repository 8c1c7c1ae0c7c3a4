' Read-only record of one plugin: its database Guid, name, file name and numeric ID, plus optional
' IMenu and IMenu2 interfaces. IsMenu and IsMenu2 report which of these was supplied.
Imports EvvaLin.Interfaces

Namespace ControlCenter.Classes
''' <summary>
''' Created to replace the Hashtable holding information about legacy and web plugins
''' </summary>
Public Class ControlCenterPlugin

    ''' <summary>
    ''' Leaves every field at its declared default: Guid.Empty, empty strings, 0, and Nothing for
    ''' both menus.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The only place the ReadOnly fields can be set; both menu arguments are optional, so a plugin
    ''' may carry one, both or neither.
    ''' </summary>
    Public Sub New(GUID As Guid, DatabaseName As String, Filename As String, DatabasePluginID As Integer,
                   Optional menu As IMenu = Nothing, Optional menu2 As IMenu2 = Nothing)
        DatabaseGUID = GUID
        DatabasePluginName = DatabaseName
        Me.Filename = Filename
        PluginID = DatabasePluginID
        MenuItem = menu
        Menu2Item = menu2
    End Sub

    Public ReadOnly DatabaseGUID As Guid = Guid.Empty
    Public ReadOnly DatabasePluginName As String = ""
    Public ReadOnly Filename As String = ""
    Public ReadOnly PluginID As Integer = 0
    Public ReadOnly MenuItem As IMenu
    Public ReadOnly Menu2Item As IMenu2

    Public Function IsMenu() As Boolean
        Return MenuItem IsNot Nothing
    End Function

    Public Function IsMenu2() As Boolean
        Return Menu2Item IsNot Nothing
    End Function

    ''' <summary>
    ''' MemberwiseClone copies the field values, so the copy refers to the same IMenu and IMenu2
    ''' objects as the original.
    ''' </summary>
    Public Function ShallowCopy() As ControlCenterPlugin
        Return DirectCast(MemberwiseClone(), ControlCenterPlugin)
    End Function

End Class
End Namespace
