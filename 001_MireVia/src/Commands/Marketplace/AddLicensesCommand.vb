' Opens the server's add-licenses web page in the default browser and records an audit entry for
' the click.
Namespace Commands.Marketplace
    Partial Public Class AddLicensesCommand
        Inherits CommandBase

        Public Sub New(ByVal windowOpener As ControlCenter.IOpenWindow)
            _openWindow = windowOpener
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Add Licenses"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.BuyNowCommandGuid
            End Get
        End Property

        Public Overrides Function MayExecute(ByVal parameter As Object) As Boolean
            ' Only super administrators may run this; the parameter is ignored.
            Return g_Permissions.SuperAdmin
        End Function

        Public Overrides Sub Execute(ByVal parameter As Object)
            ' The configured server address is forced to HTTPS before the page path is appended to
            ' it.
            Dim productServerName = StringUtilities.EnsureAddressUsesHTTPS(objConfig.ServerName)

            Dim url = String.Format("{0}/automate/add-licenses", productServerName)
            Me._openWindow.WebsiteInDefaultBrowser(url)

            ' The audit entry is written after the browser call returns, so an exception while
            ' opening the page skips it.
            g_Audit.AuditAction("Add Licenses link clicked.", 216, 0, Nothing, "", "", "")

        End Sub

    End Class


End Namespace
