' Holds three entity models. Process stores one process snapshot per computer under a 64-bit key.
' ProcessDefinition and ProcessList declare identical members.
Imports System.ComponentModel.DataAnnotations

Namespace Models
  Public Class Process
    <Key()>
    Public Property ProcessID As Int64
    Public Property ComputerID As Integer
    Public Property Name As String
    Public Property ProcID As Integer
    Public Property Priority As Integer
    ''' <summary>
    ''' Kept as text, unlike the DateTime in Last_date.
    ''' </summary>
    Public Property CreationDate As String
    Public Property ProcPath As String
    Public Property CPUTime As Integer
    Public Property MemSize As Int64
    Public Property Args As String
    Public Property Modules As String
    Public Property Last_date As DateTime
  End Class

  ''' <summary>
  ''' This attribute maps ProcessDefinition to the ProcessList table. The ProcessList class has no
  ''' Table attribute, so its table name comes from the context's conventions.
  ''' </summary>
  <Table("ProcessList")>
  Public Class ProcessDefinition
    <Key()>
    Public Property ID As Integer
    Public Property Status As Integer
    Public Property Name As String
    Public Property Exename As String
    Public Property Description As String
    Public Property ProcName As String
  End Class

  Public Class ProcessList
    <Key()>
    Public Property ID As Integer
    Public Property Status As Integer
    Public Property Name As String
    Public Property Exename As String
    Public Property Description As String
    Public Property ProcName As String
  End Class
End Namespace
