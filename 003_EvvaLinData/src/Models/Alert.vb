' Entity Framework model of an alert row keyed by AlertID, with SeverityText as an unmapped label
' over the numeric Severity.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
Public Class Alert
    <Key>
    Public Property AlertID As Integer
    Public Property ClientID As Integer
    Public Property LocationID As Integer
    Public Property ComputerID As Integer
    Public Property AlertDate As Date
    Public Property Severity As Integer
    Public Property Source As String
    Public Property Message As String
    Public Property AgentID As Integer
    Public Property FieldName As String

    <NotMapped()> Public Property SeverityText As String
        Get
            ' Severity 0 reads Informational, 1 Warning, 2 and 3 Error, and 4 Critical; any other
            ' number also reads Informational.
            Select Case Me.Severity
                Case 0
                    Return "Informational"
                Case 1
                    Return "Warning"
                Case 2, 3
                    Return "Error"
                Case 4
                    Return "Critical"
                Case Else
                    Return "Informational"
            End Select
        End Get
        Set(value As String)
            ' Matching ignores case, so "ERROR" stores 2 and unknown text stores 0. A Severity of
            ' 3 reads as Error and becomes 2 when written back.
            Select Case value.ToLower
                Case "informational"
                    Me.Severity = 0
                Case "warning"
                    Me.Severity = 1
                Case "error"
                    Me.Severity = 2
                Case "error"
                    Me.Severity = 3
                Case "critical"
                    Me.Severity = 4
                Case Else
                    Me.Severity = 0
            End Select
        End Set
    End Property
End Class
End Namespace
