Namespace MessagingService.Constants
    ''' <summary>
    ''' The keys of the computer commands as the commands that import MireVia.MessagingService read
    ''' them (Constants.X): the same GUIDs IxbeDor.Classes.Constants holds.
    ''' </summary>
    Public Module CommandKeys
        Public ReadOnly Property ComputerResendPatchesCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerResendPatchesCommandGuid
        Public ReadOnly Property ComputerResendDiskInfoCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerResendDiskInfoCommandGuid
        Public ReadOnly Property ComputerResendEventsCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerResendEventsCommandGuid
        Public ReadOnly Property ComputerResendEverythingCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerResendEverythingCommandGuid
        Public ReadOnly Property ComputerResendHardwareCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerResendHardwareCommandGuid
        Public ReadOnly Property ComputerResendNetworkInfoCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerResendNetworkInfoCommandGuid
        Public ReadOnly Property ComputerResendPrintersCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerResendPrintersCommandGuid
        Public ReadOnly Property ComputerResendProcessesCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerResendProcessesCommandGuid
        Public ReadOnly Property ComputerResendServicesCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerResendServicesCommandGuid
        Public ReadOnly Property ComputerResendSoftwareCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerResendSoftwareCommandGuid
        Public ReadOnly Property ComputerResendStartupListCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerResendStartupListCommandGuid
        Public ReadOnly Property ComputerResendSystemInfoCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerResendSystemInfoCommandGuid
        Public ReadOnly Property ComputerUpdateConfigCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerUpdateConfigCommandGuid
        Public ReadOnly Property ComputerSendMessageCommandGuid As Guid = IxbeDor.Classes.Constants.ComputerSendMessageCommandGuid
    End Module
End Namespace
