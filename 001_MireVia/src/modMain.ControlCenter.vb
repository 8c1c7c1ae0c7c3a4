''' <summary>
''' The console's main WPF window (ControlCenterView), which the commands, the window actions and
''' the grid view models use as the owner of their dialogs.
''' </summary>
Partial Module modMain
    Public objControlCenter As ControlCenter.Views.ControlCenterView
End Module
