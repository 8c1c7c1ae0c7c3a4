' Sets up the main form as an MDI container and opens a writable per-user registry key while the
' form is constructed, keeping it open until disposal closes it. Also declares form-level flags
' and report-index fields.
Imports System.Management
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports EvvaLin.Framework
Imports EvvaLin.Framework.Core


Partial Public Class frmMain
   Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

   Public Sub New()
       MyBase.New()
       InitializeComponent()
       IsMdiContainer = True
   End Sub

   'Form overrides dispose to clean up the component list.
   Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
       ' Exceptions from closing the key or disposing components are swallowed, so MyBase.Dispose
       ' below still runs.
       Try
           If disposing Then
               ' The key is closed only on explicit disposal; when disposing is False it is left
               ' open.
               If RegTech IsNot Nothing Then
                   RegTech.Close()
               End If
               If Not (components Is Nothing) Then
                   components.Dispose()
               End If
           End If
       Catch ex As Exception

       End Try
       MyBase.Dispose(disposing)
   End Sub

#End Region


   Dim m_Buttons As New Hashtable

   Dim ccClosing As Boolean = False
   Dim BaseKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser
   ''' <summary>
   ''' VB runs field initializers after MyBase.New and before InitializeComponent, so this key is
   ''' open before any designer code runs.
   ''' </summary>
   Dim RegTech As RegistryKey = OpenClientKey(BaseKey)

   ''' <summary>
   ''' Opens root\SOFTWARE for writing, then creates EvvaLin and Client beneath it if they are
   ''' absent. The Using blocks dispose the intermediate keys, but the returned Client key stays
   ''' open and belongs to the caller, which here closes it in Dispose.
   ''' </summary>
   Private Shared Function OpenClientKey(ByVal root As RegistryKey) As RegistryKey
       Using soft As RegistryKey = root.OpenSubKey("SOFTWARE", True)
           Using evva As RegistryKey = soft.CreateSubKey("EvvaLin")
               Return evva.CreateSubKey("Client")
           End Using
       End Using
   End Function

#Region "TreeComponents"

   Dim Refreshing As Boolean = False
   Dim OnlyPrimaryClients As Boolean = False
   Friend LocationReportIndex As Object = Nothing
   Friend ClientReportIndex As Object = Nothing
   Dim TreeDub As Boolean = False
   Dim TreeLabelEdit As Boolean = False
   Dim lastalert As String = "1901-06-04 09:12:45"

#End Region

End Class
