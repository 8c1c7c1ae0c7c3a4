Namespace Classes.ContextMenuHelper.Interfaces
    ''' <summary>
    ''' The Windows tools commands of the context menu helper that the menus bind by interface.
    ''' </summary>
    Public Interface IContextMenuHelper
        ReadOnly Property OpenFileExporerCommand As RelayCommand
        ReadOnly Property OpenRegistryEditorCommand As RelayCommand
        ReadOnly Property SetWindowsUpdateDefaultsCommand As RelayCommand
        ReadOnly Property DisableUserAccessToWindowsUpdateCommand As RelayCommand
        ReadOnly Property EnableUserAccessToWindowsUpdateCommand As RelayCommand
        ReadOnly Property ForceWindowsUpdateToRunCommand As RelayCommand
        ReadOnly Property SetWSUSServerAddressCommand As RelayCommand
        ReadOnly Property SetWindowsUpdateToEvvaLinOnlyCommand As RelayCommand
        ReadOnly Property DisableWindowsUpdateCommand As RelayCommand
        ReadOnly Property InstallWindowsUpdateAgentCommand As RelayCommand
        ReadOnly Property ReattemptFailedPatchesCommand As RelayCommand
        ReadOnly Property DeployAllSecurityPatchesCommand As RelayCommand
        ReadOnly Property DeployAllApprovedPatchesCommand As RelayCommand
    End Interface
End Namespace
