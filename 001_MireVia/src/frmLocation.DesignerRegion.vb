Imports EvvaLin.Controls
Imports EvvaLin.AgentVerification
Imports EvvaLin.Data
Imports EvvaLin.DataObjects
Imports EvvaLin.CTypeCommon
Imports EvvaLin.Interfaces
Imports Microsoft.Win32

Partial Public Class frmLocation
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

#End Region
End Class
