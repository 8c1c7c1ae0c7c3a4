''' <summary>
''' A panel shown in ManagedServiceDialog: set up on load, checked and read when the user saves,
''' asked whether it holds unsaved changes on cancel, and given the dialog's extra button.
''' </summary>
Public Interface IValidateControl
    Sub Init()
    Property NeedsSaving As Boolean
    Function GetFieldData() As Object
    Function IsInputValid(ByRef ErrorMessage As String) As Boolean
    Sub AuxillaryButtonClick()
End Interface
