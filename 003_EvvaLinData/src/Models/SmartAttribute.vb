' Maps the SmartAttributes table, where each row is identified by the pair DriveId and
' AttributeId. ComputerId lies outside that key and only feeds the Computer navigation, so a drive
' and attribute pair cannot repeat.
Imports System.ComponentModel.DataAnnotations
Namespace Models

<Table("SmartAttributes")>
Public Class SmartAttribute

    <Key()>
    <Column(Order:=1)>
    Public Property DriveId As Integer
    Public Property ComputerId As Integer

    <Key()>
    <Column(Order:=2)>
    Public Property AttributeId As Integer
    Public Property Value As Integer
    Public Property Worst As Integer
    Public Property Threshold As Integer
    Public Property RawValue As Integer

    <ForeignKey("DriveId")>
    Public Overridable Property Drive As Drive

    <ForeignKey("ComputerId")>
    Public Overridable Property Computer As Computer
End Class
End Namespace
