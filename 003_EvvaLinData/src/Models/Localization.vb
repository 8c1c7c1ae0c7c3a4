' Localization names each text entry by Category and Key; LocalizationResource adds CultureCode to
' that key, giving one translated Value per entry and culture.
Imports System.ComponentModel.DataAnnotations
Namespace Models
Public Class Localization
    ''' <summary>
    ''' Key order here starts at 0; only the relative order of the key parts counts.
    ''' </summary>
    <Column(Order:=0)>
    <Key()>
    Public Property Category As String
    <Column(Order:=1)>
    <Key()>
    Public Property Key As String
    Public Property Description As String
    Public Property Note As String
End Class

Public Class LocalizationResource
    <Key()>
    <Column(Order:=0)>
    Public Property Category As String
    <Column(Order:=1)>
    <Key()>
    Public Property Key As String
    <Column(Order:=2)>
    <Key()>
    Public Property CultureCode As String
    Public Property Value As String
End Class
End Namespace
