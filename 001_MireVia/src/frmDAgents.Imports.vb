Imports System.ServiceProcess
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Controls
Imports System.Data.SqlClient
Imports System.Management
Imports DevExpress.Utils

Partial Public Class frmDAgents
    Inherits System.Windows.Forms.Form
End Class
