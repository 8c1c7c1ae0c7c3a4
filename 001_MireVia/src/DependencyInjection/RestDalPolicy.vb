Imports StructureMap
Imports StructureMap.Pipeline

Namespace DependencyInjection
    ''' <summary>
    ''' Hands the REST data access (the instance named RestDalName) to every constructor parameter
    ''' of type IControlCenterDAL whose name says rest (restDal, rest), as the view models and
    ''' commands name it, and to the dal of the classes in RestOnly, whose data calls the SQL data
    ''' access does not implement; other such parameters get the default, the SQL data access.
    ''' </summary>
    Public Class RestDalPolicy
        Inherits ConfiguredInstancePolicy

        Public Const RestDalName As String = "rest"

        ''' <summary>
        ''' Classes that take a dal but call members only ControlCenterREST implements.
        ''' </summary>
        Public Shared ReadOnly RestOnly As Type() = {GetType(Commands.User.UserFolderDeleteCommand), GetType(Commands.ScriptFolder.DeleteScriptFolderCommand),
            GetType(Commands.Searches.RenameSearchCommand), GetType(Commands.Searches.DeleteSearchFolderCommand), GetType(Commands.Searches.OpenSearchWindowCommand),
            GetType(Commands.SendTo.SendToLocation), GetType(Commands.MaintenanceMode.SetMaintenanceModeCommand)}

        Protected Overrides Sub apply(pluginType As Type, instance As IConfiguredInstance)
            If instance.Constructor Is Nothing Then Return
            For Each parameter In instance.Constructor.GetParameters()
                If GetType(IControlCenterDAL).IsAssignableFrom(parameter.ParameterType) AndAlso
                   (parameter.Name.StartsWith(RestDalName, StringComparison.OrdinalIgnoreCase) OrElse RestOnly.Contains(instance.PluggedType)) Then
                    instance.Dependencies.AddForConstructorParameter(parameter, New ReferencedInstance(RestDalName))
                End If
            Next
        End Sub
    End Class
End Namespace
