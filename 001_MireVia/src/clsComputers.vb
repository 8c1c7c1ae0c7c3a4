#Region " Imports "

Imports MireVia.Computers
Imports MireVia.Scripting.Constants

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports NordeLix
#End Region

''' <summary>
''' Has no members, so instances carry no state and expose no behaviour.
''' </summary>
Class clsComputers
    End Class
