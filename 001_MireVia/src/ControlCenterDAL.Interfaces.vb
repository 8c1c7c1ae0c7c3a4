' ControlCenterDAL and ControlCenterREST also answer to Interfaces.IControlCenterDAL (no members
' of its own).
Partial Public Class ControlCenterDAL
    Implements Interfaces.IControlCenterDAL
End Class

Partial Public Class ControlCenterREST
    Implements Interfaces.IControlCenterDAL
End Class
