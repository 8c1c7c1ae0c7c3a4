Option Strict On

Partial Public Class frmUsers
    Inherits System.Windows.Forms.Form

End Class
