''' <summary>
''' Declares the class with no members of its own in this body.
''' </summary>
Public Class MapNetworkDriveModal
End Class
