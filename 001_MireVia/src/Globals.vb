' Holds a location record filled from a DataRow, plus two DevExpress validation rules nested in
' FieldValidation. The length rule accepts only text longer than its configured length. The
' compare rule accepts only when its own value and OtherControl's EditValue are both non-empty and
' equal, so OtherControl must be set before validation runs.
Imports DevExpress.XtraEditors.DXErrorProvider
Imports System.ComponentModel
Imports System.Web.Services.Protocols

Public Class MasterLocation

  Public Property LocationID As Integer
  Public Property LocationName As String

  Public Property Services As BindingList(Of DetailManagedService)

  Public Sub New()

  End Sub

  Public Sub New(ByVal row As DataRow)
    ' initialize class variables with values form DataRow
    PopulateBase(row)

  End Sub

  ''' <summary>
  ''' Only LocationID is read from the row; LocationName and Services keep their defaults.
  ''' </summary>
  Public Sub PopulateBase(ByVal row As DataRow)
    ' initialize class variables with values form DataRow
    LocationID = CInt(row("LocationID"))


  End Sub

End Class

Public Class FieldValidation
  Public Class CustomTextLengthRule
    Inherits DevExpress.XtraEditors.DXErrorProvider.ValidationRule


    Private Property Lenght As Integer
    Public Sub New(InputLength As Integer)
      Lenght = InputLength

    End Sub

    Public Overrides Function Validate(ByVal control As Control, ByVal value As Object) As Boolean
      Dim strValue As String = DirectCast(value, String)
      ' The check is strictly greater: with length 5, "abcde" fails and "abcdef" passes, and empty
      ' or Nothing always fails.
      Return (Not String.IsNullOrEmpty(strValue)) AndAlso strValue.Length > Lenght
    End Function
  End Class

  Public Class CustomEditCompareRule

    Inherits DevExpress.XtraEditors.DXErrorProvider.ValidationRule


    Public Property OtherControl As DevExpress.XtraEditors.BaseEdit

    Public Sub New()

    End Sub

    Public Overrides Function Validate(ByVal control As System.Windows.Forms.Control, ByVal value As Object) As Boolean

      Dim editValue As String = value
      If String.IsNullOrEmpty(editValue) Then
        Return False
      End If
      Dim otherValue As String = OtherControl.EditValue
      If String.IsNullOrEmpty(otherValue) Then
        Return False
      End If
      ' String.Compare is case-sensitive, so "Abc" against "abc" fails.
      If String.Compare(editValue, otherValue) <> 0 Then
        Return False
      End If
      Return True
    End Function
  End Class



End Class
