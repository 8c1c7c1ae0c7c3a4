' Defines two composite-key tables: a count per computer and name, and a string value per script,
' computer and variable name. Column Order fixes the order of each key.
Imports System.ComponentModel.DataAnnotations

Namespace Models
Public Class ScriptStat
    <Key>
    <Column(Order:=1)>
    Public Property ComputerID As Integer

    <Key>
    <Column(Order:=2)>
    Public Property Name As String
    Public Property Count As Integer
End Class

Public Class ScriptState
    <Key>
    <Column(Order:=1)>
    Public Property ScriptID As Integer
    <Key>
    <Column(Order:=2)>
    Public Property ComputerID As Integer

    <Key>
    <Column(Order:=3)>
    Public Property Variable As String
    Public Property Value As String
End Class
End Namespace
