' Helpers of the data view creator that its other parts call.
Partial Public Class frmDataviewCreator

    ''' <summary>
    ''' The SQL operator of a comparer, with spaces round it; the caller appends the quoted value
    ''' (so Contains and the LIKE forms take the value with its % wildcards as typed).
    ''' </summary>
    Private Function getsqlcomparor(ByVal comparor As Comparors) As String
        Select Case comparor
            Case Comparors.Equals : Return " = "
            Case Comparors.NotEquals : Return " <> "
            Case Comparors.GreaterThan : Return " > "
            Case Comparors.LessThan : Return " < "
            Case Comparors.Contains, Comparors.AnyThing : Return " LIKE "
            Case Comparors.NotContains : Return " NOT LIKE "
            Case Comparors.InSet : Return " IN "
            Case Comparors.Between : Return " BETWEEN "
            Case Comparors.RegexLike : Return " REGEXP "
            Case Comparors.NotRegexLike : Return " NOT REGEXP "
            Case Else : Return " = "
        End Select
    End Function

End Class
