' Carries the Guid of the plugin provider whose context menu was invalidated, in a field that
' cannot be reassigned.
Namespace MessagingService.Events.DataEvents
  Public Class PluginInvalidatedContextMenuEventMessage
    Inherits EventMessageBase

    Public ReadOnly ProviderGuid As Guid

    Public Sub New(pluginProviderGuid As Guid)
      MyBase.new
      ProviderGuid = pluginProviderGuid
    End Sub
  End Class
End Namespace
