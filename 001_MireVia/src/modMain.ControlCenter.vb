''' <summary>
''' The console's main WPF window (ControlCenterView), which the commands, the window actions and
''' the grid view models use as the owner of their dialogs. It is held in a field of type Object so
''' that modMain (Sub Main and the globals) loads where WPF's assemblies are not at hand.
''' </summary>
Partial Module modMain
    Private m_objControlCenter As Object

    Public Property objControlCenter As ControlCenter.Views.ControlCenterView
        Get
            Return m_objControlCenter
        End Get
        Set(value As ControlCenter.Views.ControlCenterView)
            m_objControlCenter = value
        End Set
    End Property
End Module
