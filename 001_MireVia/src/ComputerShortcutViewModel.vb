''' <summary>
''' Holds one computer shortcut as plain data: a numeric computer id plus the client, location and
''' computer names, with no logic of its own.
''' </summary>
Public Class ComputerShortcutViewModel

#Region " Properties "

#Region " ComputerId "

    Public Property ComputerId As Integer

#End Region

#Region " ClientName "

    Public Property ClientName As String

#End Region

#Region " LocationName "

    Public Property LocationName As String

#End Region

#Region " ComputerName "

    Public Property ComputerName As String

#End Region

#End Region

End Class
