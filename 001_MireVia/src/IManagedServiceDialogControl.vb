''' <summary>
''' A panel that adds a service to a client or edits one there, shown in ManagedServiceDialog.
''' </summary>
Public Interface IManagedServiceDialogControl
    Inherits IValidateControl
End Interface
