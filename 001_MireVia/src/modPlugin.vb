Imports System.Reflection

''' <summary>
''' The plugin files of the signed-in server: their folder and loading them.
''' </summary>
Module modPlugin

    ''' <summary>
    ''' The folder the plugins of this server are kept in (ends with a separator).
    ''' </summary>
    Public Function getPluginsFolder() As String
        Dim server As String = objConfig.ServerName.ToLower().Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", "")
        Dim folder As String = IO.Path.Combine(Environment.ExpandEnvironmentVariables(objConfig.CachePath), "EvvaLin Client", "Plugins", server)
        Return folder & IO.Path.DirectorySeparatorChar
    End Function

    ''' <summary>
    ''' Loads a plugin assembly from the plugins folder.
    ''' </summary>
    Public Function getPluginDLL(fileName As String) As Assembly
        Return Assembly.LoadFrom(IO.Path.Combine(getPluginsFolder(), fileName))
    End Function
End Module
