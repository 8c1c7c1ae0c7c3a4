Imports ADRecent.ADApplication
Imports MySql.Data.MySqlClient
Imports EvvaLin.Data


Imports EvvaLin.Data.VirtualWorkers
Partial Public Class frmLocation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ClientID and LocationID default to 0, which means "not given". Pass a LocationID alone to
    ''' edit a site, or a ClientID alone to add a site for that client.
    ''' </summary>
    Public Sub New(ByVal parent As Form, Optional ByVal ClientID As Integer = 0, Optional ByVal LocationID As Integer = 0)

        ' This call is required by the Windows Form Designer.
        Try

        InitializeComponent()
        Catch ex As Exception
            Throw
        End Try


        m_LocationID = LocationID
        m_ClientID = ClientID
        ' A ClientID that is passed in is kept as is and never checked against the site. For
        ' example, New(f, 7, 42) keeps client 7, while New(f, 0, 42) looks up the owner of site 42
        ' in the cache.
        If m_LocationID > 0 And m_ClientID = 0 Then
            ' CInt throws if the cached value cannot be converted to an Integer, so the dialog
            ' cannot be created without a usable owner for the site.
            m_ClientID = CInt(modMain.objCache.LocationClientID(m_LocationID))
        End If
        ' This runs after both IDs are set and after InitializeComponent, so the form's controls
        ' exist when it receives the form.
        ModCombos(Me)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no components that need disposing, so
        ' it must be checked first.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This is called on both paths, including when disposing is False, so the base form always
        ' releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
