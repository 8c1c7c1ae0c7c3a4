Namespace Interfaces
    ''' <summary>
    ''' The data access of the Control Center under the name the view models use; the same
    ''' contract as MireVia.IControlCenterDAL, which ControlCenterDAL and ControlCenterREST implement.
    ''' </summary>
    Public Interface IControlCenterDAL
        Inherits Global.MireVia.IControlCenterDAL
    End Interface
End Namespace
