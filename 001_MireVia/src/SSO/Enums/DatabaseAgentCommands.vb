Namespace SSO.Enums
''' <summary>
''' The Database Agent commands (dbaseagentcontrol.Command) that the single sign-on setup queues:
''' LicenseCheck has the server read the licence again (modEnums.DBAgentCommands.GetLicense).
''' </summary>
Public Enum DatabaseAgentCommands
    LicenseCheck = modEnums.DBAgentCommands.GetLicense
End Enum
End Namespace
