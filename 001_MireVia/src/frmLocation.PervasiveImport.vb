Imports EvvaLin.Library
Imports PervasiveClient = DraleLia.NPPMySQL
Imports EvvaLin.Extensions
Imports EvvaLin.Controls

Partial Public Class frmLocation
    Inherits Form

End Class
