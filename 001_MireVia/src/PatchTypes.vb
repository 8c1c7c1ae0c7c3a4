''' <summary>
''' Friend enum, visible only within this assembly, with the values All, Client and Group.
''' </summary>
Friend Enum PatchTypes
    All
    Client
    Group
End Enum
