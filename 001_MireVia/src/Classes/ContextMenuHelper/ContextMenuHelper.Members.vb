Imports MireVia.Classes.ContextMenuHelper.Interfaces

Namespace Classes.ContextMenuHelper
    Partial Public Class ContextMenuHelper
        Implements IContextMenuHelper

        ''' <summary>The registered RunRedirectorCommand, looked up on first use (BackingRedirectorCommand).</summary>
        Private _backingRedirectorCommand As Global.MireVia.Commands.Redirectors.RunRedirectorCommand
    End Class
End Namespace
