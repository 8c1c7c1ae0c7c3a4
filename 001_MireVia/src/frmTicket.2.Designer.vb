Partial Class frmTicket
    Inherits System.Windows.Forms.Form

End Class
