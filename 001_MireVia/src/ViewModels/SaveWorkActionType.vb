' Says whether saved work is added or updated, with explicit values 0 and 1.
Namespace ViewModels
Public Enum SaveWorkActionType
    Add = 0
    Update = 1
End Enum
End Namespace
