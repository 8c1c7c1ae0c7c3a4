Imports IxbeDor.Interfaces

Namespace Commands
    ''' <summary>
    ''' Fills the command registry that menus, grids and tiles read by GUID (CommandHelpers.GetCommand):
    ''' every command class of the console, built by the IoC container with the dal, window
    ''' service and window opener of the signed-in session.
    ''' </summary>
    Friend Module CommandRegistry
        ''' <summary>
        ''' Call once after sign-in, when the back channels, cache and configuration are there. A
        ''' command that can't be built is logged and left out (GetCommand then logs its miss).
        ''' </summary>
        Friend Sub RegisterCommands()
            CommandServiceSingleton.Instance.RegisterAll(GetType(CommandBase).Assembly,
                Function(commandType) DirectCast(IoC.Instance.GetInstance(commandType), IPermissionCommand),
                Sub(commandType, ex) If g_Logger IsNot Nothing Then g_Logger.LogEvent("Unable to register command " & commandType.FullName & ": " & ex.Message, EventLogEntryType.Warning, 1, False))
        End Sub
    End Module
End Namespace
