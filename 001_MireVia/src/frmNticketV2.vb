Imports System.ComponentModel

Imports System.Data.SqlClient
Imports MireVia.Classes
Imports EvvaLin.Business
Imports EvvaLin.Data
Imports MireVia.LTWebProxy
Imports EvvaLin.Interfaces
Imports EvvaLin.Extensions
Imports EvvaLin.Utility
Imports MireVia.GlobalAgentSettings
Imports EvvaLin

Partial Public Class frmNTicket
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region

End Class
