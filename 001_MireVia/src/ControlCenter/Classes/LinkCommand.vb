' A RelayCommand whose action opens the given URL in the default browser and then records an audit
' entry tagged with LinksGuid.
Imports IxbeDor

Namespace ControlCenter.Classes
Public Class LinkCommand
    Inherits RelayCommand

    Public Sub New(url As String)
        MyBase.New(AddressOf LaunchLinkDefaultBrowserAction, Nothing, Nothing, False, url)
    End Sub

    Private Shared Sub LaunchLinkDefaultBrowserAction(param As Object)
        g_WindowOpener.WebsiteInDefaultBrowser(CStr(param))
        g_Audit.AuditAction("Open Legacy Link", LTAuditingLib.AUDIT_EVENTS.Dataview_Opened, 3, Nothing, "", Constants.LinksGuid.ToString(), "Link URL")
    End Sub
End Class
End Namespace
