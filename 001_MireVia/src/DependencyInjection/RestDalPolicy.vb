Imports StructureMap
Imports StructureMap.Pipeline

Namespace DependencyInjection
    ''' <summary>
    ''' Hands the REST data access (the instance named RestDalName) to every constructor parameter
    ''' of type IControlCenterDAL whose name says rest (restDal, rest), as the view models and
    ''' commands name it; other such parameters get the default, the SQL data access.
    ''' </summary>
    Public Class RestDalPolicy
        Inherits ConfiguredInstancePolicy

        Public Const RestDalName As String = "rest"

        Protected Overrides Sub apply(pluginType As Type, instance As IConfiguredInstance)
            If instance.Constructor Is Nothing Then Return
            For Each parameter In instance.Constructor.GetParameters()
                If GetType(IControlCenterDAL).IsAssignableFrom(parameter.ParameterType) AndAlso
                   parameter.Name.StartsWith(RestDalName, StringComparison.OrdinalIgnoreCase) Then
                    instance.Dependencies.AddForConstructorParameter(parameter, New ReferencedInstance(RestDalName))
                End If
            Next
        End Sub
    End Class
End Namespace
