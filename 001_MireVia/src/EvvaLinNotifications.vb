' Defines support codes and message texts, and an exception that carries a support code and
' support data alongside its message. Each ManagedException constructor passes the message to
' System.Exception and sets both extra properties. When no code is given it is 0, which matches no
' member of EvvaLinNotificationsCodes.
Imports MireVia.EvvaLinNotifications

Public Module EvvaLinNotifications
    Public Enum EvvaLinNotificationsCodes
        InvalidOperation = 7000
        LogicExit = 8000
    End Enum

    Public Class EvvaLinNotificationData
        Public Const InvalidOperation As String = "An invalid operation was either performed or attempted."
        Public Const ManualLogicExit As String = "The code's logic path has manually been exited."
    End Class
End Module

Public Class ManagedException
    Inherits System.Exception

    Public Property SupportCode As EvvaLinNotificationsCodes
    Public Property SupportData As String

    ''' <summary>
    ''' Only this constructor leaves SupportData as Nothing; the others that take no data use an
    ''' empty string.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        SupportCode = 0
        SupportData = Nothing
    End Sub

    Public Sub New(ByVal argMessage As String)
        MyBase.New(argMessage)
        SupportCode = 0
        SupportData = ""
    End Sub

    Public Sub New(ByVal argMessage As String, ByVal argSupportCode As EvvaLinNotificationsCodes)
        MyBase.New(argMessage)
        SupportCode = argSupportCode
        SupportData = ""
    End Sub

    Public Sub New(ByVal argMessage As String, ByVal argSupportData As String)
        MyBase.New(argMessage)
        SupportCode = 0
        SupportData = argSupportData
    End Sub

    Public Sub New(ByVal argMessage As String, ByVal argSupportCode As EvvaLinNotificationsCodes, ByVal argSupportData As String)
        MyBase.New(argMessage)
        SupportCode = argSupportCode
        SupportData = argSupportData
    End Sub
End Class
