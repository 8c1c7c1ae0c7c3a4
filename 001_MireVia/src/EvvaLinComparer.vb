''' <summary>
''' Evaluates string values against a chosen kind of comparison, and maps each kind to a display
''' label, a help text and a two-letter code. Each kind is an enum value whose integer serves as the
''' key in lazily built shared dictionaries, and the codes convert both ways through one of them.
''' DoComparison is the core: it trims and lowercases both strings, then tries numeric, version,
''' date and finally plain text rules in that order. DoStateBasedCheck builds a normal/warning/error
''' tracker on top of it by calling DoComparison once per state rule, keeping the previous state
''' when no rule matches.
''' </summary>
Public Class EvvaLinComparer
    ''' <summary>
    ''' The integer values are the dictionary keys below and what DoComparison and
    ''' GetTextComparorFromEnum receive, so renumbering a member changes which comparison a given
    ''' integer selects.
    ''' </summary>
    Public Enum Comparers
        ' No comparison chosen yet (no code and no option of its own).
        Invalid = -1
        Exists = 0
        Equals = 1
        NotEquals = 2
        GreaterThan = 3
        LessThan = 4
        Contains = 5
        Anything = 6
        InSet = 7
        Between = 8
        NotContains = 9
        RegexLike = 10
        NotRegexLike = 11
        Missing = 12
        LessThanOrEqual = 13
        GreaterThanOrEqual = 14
        NotInSet = 15
        StateBased = 16
        NeverMatch = 17
    End Enum

    ''' <summary>
    ''' GetDictionaryOfOptions calls this once for every enum member, Invalid included, and drops
    ''' each member for which it returns False.
    ''' </summary>
    Public Delegate Function ComparersFilter(comparer As EvvaLinComparer.Comparers) As Boolean

    ''' <summary>
    ''' DoStateBasedCheck takes and returns these values. Error is 1 and warning is 2, so severity
    ''' does not rise with the number, and callers should test for a specific constant rather than
    ''' compare magnitudes.
    ''' </summary>
    Public Const STATE_NORMAL As Integer = 0
    Public Const STATE_ERROR As Integer = 1
    Public Const STATE_WARNING As Integer = 2

    ''' <summary>
    ''' Built on the first call to GetDictionaryOfOptions and then shared. The unfiltered call
    ''' returns this same instance, so a caller that edits it changes the options every later caller
    ''' sees.
    ''' </summary>
    Private Shared _optionsDictionary As Dictionary(Of Integer, String) = Nothing
    ''' <summary>
    ''' Built on first use by GetComparerLookupCodeDictionary and read by both code conversion
    ''' methods.
    ''' </summary>
    Private Shared _comparerLookupDictionary As Dictionary(Of Integer, String) = Nothing


    Private Shared Function IsStringVersion(testString As String) As Boolean
        Try
            If System.Text.RegularExpressions.Regex.IsMatch(testString, "^(\d+\.)?(\d+\.)?(\d+\.)?(\*|\d+)$") = False Then Return False
            Dim test As New Version(testString)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Every comparer except StateBased counts as basic, Invalid included. StateBased is evaluated
    ''' through DoStateBasedCheck, not DoComparison.
    ''' </summary>
    Public Shared Function IsBasicComparer(c As Comparers) As Boolean
        Select Case c
            Case Comparers.StateBased : Return False
            Case Else
                Return True
        End Select
    End Function

	''' <summary>
	''' DoComparison never reads the second value for these four comparers. It still returns False
	''' when that value is Nothing, so callers should pass at least an empty string.
	''' </summary>
	Public Shared Function IsUnaryComparer(c As Comparers) As Boolean
		Select Case c
            Case Comparers.Exists, Comparers.Anything, Comparers.Missing, Comparers.NeverMatch
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Invalid has no entry here, so it never appears in the result, filtered or not.
    ''' </summary>
    Public Shared Function GetDictionaryOfOptions(Optional passFilter As ComparersFilter = Nothing) As Dictionary(Of Integer, String)
        If _optionsDictionary Is Nothing Then
            _optionsDictionary = New Dictionary(Of Integer, String)
            _optionsDictionary.Add(Comparers.Exists, "Exists")
            _optionsDictionary.Add(Comparers.Missing, "Missing")
            _optionsDictionary.Add(Comparers.Equals, "Equals")
            _optionsDictionary.Add(Comparers.NotEquals, "Not Equals")
            _optionsDictionary.Add(Comparers.LessThan, "Less Than")
            _optionsDictionary.Add(Comparers.LessThanOrEqual, "Less Than/Equal")
            _optionsDictionary.Add(Comparers.GreaterThan, "Greater Than")
            _optionsDictionary.Add(Comparers.GreaterThanOrEqual, "Greater Than/Equal")
            _optionsDictionary.Add(Comparers.Contains, "Contains")
            _optionsDictionary.Add(Comparers.NotContains, "Does Not Contain")
            _optionsDictionary.Add(Comparers.InSet, "In Set (aa,bb)")
            _optionsDictionary.Add(Comparers.NotInSet, "Not In Set (aa,bb)")
            _optionsDictionary.Add(Comparers.Anything, "Anything")
            _optionsDictionary.Add(Comparers.Between, "Between xx and yy")
            _optionsDictionary.Add(Comparers.RegexLike, "Regex Match")
            _optionsDictionary.Add(Comparers.NotRegexLike, "Does Not Regex Match")
            _optionsDictionary.Add(Comparers.StateBased, "State Based")
            _optionsDictionary.Add(Comparers.NeverMatch, "Never Match (log only)")
        End If

        If passFilter IsNot Nothing Then
            ' Entries are removed from a fresh copy, so the shared cache stays complete and each
            ' filtered call gets its own dictionary. Removing Invalid, which has no entry, simply
            ' does nothing.
            Dim newDictionary As New Dictionary(Of Integer, String)(_optionsDictionary)

            For Each c As Comparers In [Enum].GetValues(GetType(Comparers))
                If Not passFilter(c) Then
                    newDictionary.Remove(c)
                End If
            Next

            Return newDictionary
        End If

        Return _optionsDictionary
    End Function

    ''' <summary>
    ''' Help text cache keyed by enum. It is filled in a local dictionary and assigned only after
    ''' every entry has been added.
    ''' </summary>
    Private Shared hw As Dictionary(Of Comparers, String)

    Public Shared Function GetComparisonHelperText(comp As Comparers) As String

        If hw Is Nothing Then
            Dim t As New Dictionary(Of Comparers, String)
            t.Add(Comparers.Exists, "Returns true if the value is not an empty string.")
            t.Add(Comparers.Missing, "Returns true if the value is an empty string.")
            t.Add(Comparers.Equals, "Returns true if the value matches the specified input exactly.")
            t.Add(Comparers.Anything, "Returns true always.")
            t.Add(Comparers.Between, "Returns true if the numeric value is between the specified input values. Input should be in format: XXX and YYY")
            t.Add(Comparers.Contains, "Returns true if the value contains the specified input.")
            t.Add(Comparers.GreaterThan, "Returns true if the value is greater than the specified input. Returns false if the value is equal to the specified input.")
            t.Add(Comparers.GreaterThanOrEqual, "Returns true if the value is greater than the specified input. Returns true if the value is equal to the specified input.")
            t.Add(Comparers.InSet, "Returns true if the value is equal to at least one value in the specified set. Input should be in format: XXX,YYY,ZZZ")
            t.Add(Comparers.NotInSet, "Returns true if the value is not equal to any value in the specified set. Input should be in format: XXX,YYY,ZZZ")
            t.Add(Comparers.LessThan, "Returns true if the value is less than the specified input. Returns false if the value is equal to the specified input.")
            t.Add(Comparers.LessThanOrEqual, "Returns true if the value is less than the specified input. Returns true if the value is equal to the specified input.")
            t.Add(Comparers.NeverMatch, "Returns false always.")
            t.Add(Comparers.NotContains, "Returns true if the value does not contain the specified input.")
            t.Add(Comparers.NotRegexLike, "Returns true if the specified regex does not match the value. Regex is case insensitive.")
            t.Add(Comparers.RegexLike, "Returns true if the specified regex matches the value. Regex is case insensitive.")
            t.Add(Comparers.StateBased, "Returns the state of the object (Normal, Warning, Error) based on the comparison of the value with the specified state comparisons. The state will change only if the value is outside the range of it's current state.")
            t.Add(Comparers.NotEquals, "Returns true if the value does not match the specified input exactly.")
            hw = t
        End If
        ' Invalid, or any integer cast to Comparers without an entry, throws KeyNotFoundException
        ' here.
        Return hw(comp)

    End Function

    ''' <summary>
    ''' Codes must stay unique, because ConvertTextComparerToEnum maps a code back by scanning for
    ''' the first matching value.
    ''' </summary>
    Private Shared Function GetComparerLookupCodeDictionary() As Dictionary(Of Integer, String)
        If _comparerLookupDictionary Is Nothing Then
            _comparerLookupDictionary = New Dictionary(Of Integer, String)
            _comparerLookupDictionary.Add(Comparers.Exists, "ex")
            _comparerLookupDictionary.Add(Comparers.Missing, "mi")
            _comparerLookupDictionary.Add(Comparers.Equals, "eq")
            _comparerLookupDictionary.Add(Comparers.NotEquals, "ne")
            _comparerLookupDictionary.Add(Comparers.LessThan, "lt")
            _comparerLookupDictionary.Add(Comparers.LessThanOrEqual, "le")
            _comparerLookupDictionary.Add(Comparers.GreaterThan, "gt")
            _comparerLookupDictionary.Add(Comparers.GreaterThanOrEqual, "ge")
            _comparerLookupDictionary.Add(Comparers.Contains, "ct")
            _comparerLookupDictionary.Add(Comparers.NotContains, "nc")
            _comparerLookupDictionary.Add(Comparers.InSet, "in")
            _comparerLookupDictionary.Add(Comparers.NotInSet, "ni")
            _comparerLookupDictionary.Add(Comparers.Anything, "at")
            _comparerLookupDictionary.Add(Comparers.Between, "bt")
            _comparerLookupDictionary.Add(Comparers.RegexLike, "rl")
            _comparerLookupDictionary.Add(Comparers.NotRegexLike, "nr")
            _comparerLookupDictionary.Add(Comparers.StateBased, "sb")
            _comparerLookupDictionary.Add(Comparers.NeverMatch, "nx")
        End If
        Return _comparerLookupDictionary
    End Function

    ''' <summary>
    ''' Takes the raw integer, so -1 or any unlisted number throws instead of returning a default.
    ''' For example, 3 gives "gt".
    ''' </summary>
    Public Shared Function GetTextComparorFromEnum(comparer As Integer) As String
        Dim dict = GetComparerLookupCodeDictionary()
        If dict.ContainsKey(comparer) Then
            Return dict(comparer)
        Else
            Throw New Exception("Unsupported comparer id:" & comparer.ToString)
        End If
    End Function

    ''' <summary>
    ''' The input is lowercased first, so "GT" and "gt" both give GreaterThan. A Nothing argument
    ''' fails on ToLower before any lookup, and an unknown code throws.
    ''' </summary>
    Public Shared Function ConvertTextComparerToEnum(textComparer As String) As Comparers
        Dim dict = GetComparerLookupCodeDictionary()
        textComparer = textComparer.ToLower()
        For Each key As Integer In dict.Keys
            If dict(key) = textComparer Then
                Return DirectCast(key, Comparers)
            End If
        Next

        Throw New Exception("Unsupported comparer:" & textComparer)
    End Function

    ''' <summary>
    ''' Performs comparison for the value 1 with the comparer type specified, comparing againts value 2.
    ''' Can perform "smart" comparisons for dates, numbers, and versions
    ''' </summary>
    Public Shared Function DoComparison(valueOneOriginal As String, compareType As Integer, valueTwoOriginal As String, Optional noBlankExistsCheck As Boolean = False, Optional onlyPartialStringEquality As Boolean = False) As Boolean
        ' A Nothing on either side returns False for every comparer, Anything and Missing
        ' included, before any trimming.
        If valueOneOriginal Is Nothing OrElse valueTwoOriginal Is Nothing Then Return False
        ' Both sides are trimmed and lowercased, so every comparison except the regex ones ignores
        ' case and surrounding spaces: " ABC " equals "abc".
        Dim valueOne As String = valueOneOriginal.Trim.ToLower
        Dim valueTwo As String = valueTwoOriginal.Trim.ToLower

        ' The integer is matched against the enum values. An unlisted value such as -1 matches no
        ' case and falls through to the final False.
        Try
            Select Case compareType
                Case Comparers.Exists
                    ' When noBlankExistsCheck is set, an empty string counts as existing, because
                    ' only the "-9999" marker is treated as absent.
                    If noBlankExistsCheck = True Then
                        'may be recieving a -9999 missing value 
                        Return Not (valueOne = "-9999")
                    Else  'check for an empty string
                        Return valueOne.Length > 0
                    End If
                ' Mirrors Exists: with noBlankExistsCheck, only "-9999" is missing and an empty
                ' string is not.
                Case Comparers.Missing
                    If noBlankExistsCheck Then
                        'may be recieving a -9999 missing value
                        Return valueOne = "-9999"
                    Else 'check for an empty string
                        Return valueOne.Length = 0
                    End If
                ' Types are tried in a fixed order: numeric, then version, then date, then text.
                ' So "10" equals "10.0" as numbers even though the strings differ.
                Case Comparers.Equals
                    If IsNumeric(valueOne) AndAlso IsNumeric(valueTwo) Then
                        Return CDbl(valueOne) = CDbl(valueTwo)
                    ElseIf IsStringVersion(valueOne) AndAlso IsStringVersion(valueTwo) Then
                        Dim version1 As New Version(valueOne)
                        Dim version2 As New Version(valueTwo)
                        Return version1 = version2
                    ElseIf IsDate(valueOne) AndAlso IsDate(valueTwo) Then
                        Return CDate(valueOne) = CDate(valueTwo)
                    Else
                        ' Prefix matching applies only when the numeric, version and date rules
                        ' all failed. "abcdef" against "abc" is True, while "abc" against "abcdef"
                        ' is False.
                        If onlyPartialStringEquality Then
                            Return valueOne.Trim.StartsWith(valueTwo.Trim)
                        Else
                            Return valueOne = valueTwo
                        End If
                    End If
                ' Same type cascade as Equals, with each branch inverted, including the prefix
                ' option.
                Case Comparers.NotEquals
                    If IsNumeric(valueOne) AndAlso IsNumeric(valueTwo) Then
                        Return CDbl(valueOne) <> CDbl(valueTwo)
                    ElseIf IsStringVersion(valueOne) AndAlso IsStringVersion(valueTwo) Then
                        Dim version1 As New Version(valueOne)
                        Dim version2 As New Version(valueTwo)

                        Return version1 <> version2
                    ElseIf IsDate(valueOne) AndAlso IsDate(valueTwo) Then
                        Return CDate(valueOne) <> CDate(valueTwo)
                    Else
                        If onlyPartialStringEquality Then
                            Return Not valueOne.Trim.StartsWith(valueTwo.Trim)
                        Else
                            Return valueOne <> valueTwo
                        End If
                    End If
                ' The ordering comparers share this cascade. "1.10.0" against "1.9.0" is not
                ' numeric but is a version, so LessThan is False because 1.10 is above 1.9,
                ' whereas text order would put "1.10.0" first.
                Case Comparers.LessThan
                    If IsNumeric(valueOne) AndAlso IsNumeric(valueTwo) Then
                        Return CDbl(valueOne) < CDbl(valueTwo)
                    ElseIf IsStringVersion(valueOne) AndAlso IsStringVersion(valueTwo) Then
                        Dim version1 As New Version(valueOne)
                        Dim version2 As New Version(valueTwo)

                        Return version1 < version2
                    ElseIf IsDate(valueOne) AndAlso IsDate(valueTwo) Then
                        Return CDate(valueOne) < CDate(valueTwo)
                    Else
                        ' The text fallback compares the lowercased strings, so "apple" is less
                        ' than "banana" regardless of their original case.
                        Return valueOne < valueTwo
                    End If

                ' Equal values match here, unlike LessThan. The type cascade is the same.
                Case Comparers.LessThanOrEqual
                    If IsNumeric(valueOne) AndAlso IsNumeric(valueTwo) Then
                        Return CDbl(valueOne) <= CDbl(valueTwo)
                    ElseIf IsStringVersion(valueOne) AndAlso IsStringVersion(valueTwo) Then
                        Dim version1 As New Version(valueOne)
                        Dim version2 As New Version(valueTwo)

                        Return version1 <= version2
                    ElseIf IsDate(valueOne) AndAlso IsDate(valueTwo) Then
                        Return CDate(valueOne) <= CDate(valueTwo)
                    Else
                        Return valueOne <= valueTwo
                    End If

                Case Comparers.GreaterThan
                    If IsNumeric(valueOne) AndAlso IsNumeric(valueTwo) Then
                        Return CDbl(valueOne) > CDbl(valueTwo)
                    ElseIf IsStringVersion(valueOne) AndAlso IsStringVersion(valueTwo) Then
                        Dim version1 As New Version(valueOne)
                        Dim version2 As New Version(valueTwo)

                        Return version1 > version2
                    ElseIf IsDate(valueOne) AndAlso IsDate(valueTwo) Then
                        Return CDate(valueOne) > CDate(valueTwo)
                    Else
                        Return valueOne > valueTwo
                    End If
                ' Equal values match here, unlike GreaterThan. The type cascade is the same.
                Case Comparers.GreaterThanOrEqual
                    If IsNumeric(valueOne) AndAlso IsNumeric(valueTwo) Then
                        Return CDbl(valueOne) >= CDbl(valueTwo)
                    ElseIf IsStringVersion(valueOne) AndAlso IsStringVersion(valueTwo) Then
                        Dim version1 As New Version(valueOne)
                        Dim version2 As New Version(valueTwo)

                        Return version1 >= version2
                    ElseIf IsDate(valueOne) AndAlso IsDate(valueTwo) Then
                        Return CDate(valueOne) >= CDate(valueTwo)
                    Else
                        Return valueOne >= valueTwo
                    End If
                ' Ordinal search on the lowercased values. An empty second value is found at index
                ' 0, so Contains is then True for any first value. A miss falls through to the
                ' final False.
                Case Comparers.Contains
                    If valueOne.IndexOf(valueTwo, StringComparison.Ordinal) > -1 Then Return True
                Case Comparers.NotContains
                    ' The recursive call gets the already trimmed, lowercased values with default
                    ' flags. An empty second value therefore makes NotContains False.
                    Return Not DoComparison(valueOne, Comparers.Contains, valueTwo)
                Case Comparers.InSet 'in set (aa,bb)
                    ' Splits on commas, trims each item and skips empty ones. "bb" against "aa,
                    ' bb,,cc" is True. Matching is exact text, so "1" is not found in "1.0,2".
                    Dim set1() As String = valueTwo.Split(",")
                    For Each s As String In set1
                        If s.Length > 0 AndAlso s.Trim = valueOne Then Return True
                    Next
                Case Comparers.NotInSet 'not in set (aa,bb)
                    ' Inverse of InSet. An empty or all-comma set makes InSet False and this True.
                    Return Not DoComparison(valueOne, Comparers.InSet, valueTwo)
                Case Comparers.Anything ' any - always matches
                    Return True
                ' An inclusive numeric range with the lower bound first: "5" against "1 and 10" is
                ' True, and so are "1" and "10". "5" against "10 and 1" is False. Text after a
                ' second " and " is ignored. A non-numeric first value or a missing separator
                ' falls through to False.
                Case Comparers.Between
                    If valueTwo.IndexOf(" and ") > -1 AndAlso IsNumeric(valueOne) Then
                        Dim betweenvalues As String() = Split(valueTwo, " and ")
                        If betweenvalues.Length > 1 AndAlso IsNumeric(betweenvalues(0)) AndAlso IsNumeric(betweenvalues(1)) AndAlso CDbl(valueOne) >= CDbl(betweenvalues(0)) AndAlso CDbl(valueOne) <= CDbl(betweenvalues(1)) Then Return True
                    End If
                Case Comparers.RegexLike
                    ' Uses the original strings, untrimmed and in their original case, relying on
                    ' IgnoreCase instead. An invalid pattern throws, lands in the Catch and yields
                    ' False.
                    If System.Text.RegularExpressions.Regex.IsMatch(valueOneOriginal, valueTwoOriginal, Text.RegularExpressions.RegexOptions.IgnoreCase) Then Return True
                Case Comparers.NotRegexLike
                    ' An invalid pattern throws here too, so a bad pattern makes both RegexLike
                    ' and NotRegexLike return False.
                    If Not System.Text.RegularExpressions.Regex.IsMatch(valueOneOriginal, valueTwoOriginal, Text.RegularExpressions.RegexOptions.IgnoreCase) Then Return True
                ' StateBased always gives False from this method; its evaluation goes through
                ' DoStateBasedCheck.
                Case Comparers.StateBased 'State Based (handled outside of here)
                    Return False
                ' NeverMatch gives False whatever the input, including the "-9999" marker and
                ' empty strings.
                Case Comparers.NeverMatch
                    Return False
            End Select

        Catch ex As Exception
            'error with our comparison, return false
            Return False
        End Try

        'no return true yet, then always return false
        Return False
    End Function

    ''' <summary>
    ''' Performs a state based comparison against the specified states
    ''' </summary>
    ''' <param name="currentState">Current highest state required to trigger action</param>
    ''' <param name="dataIn">Incoming value to compare</param>
    ''' <param name="normalComparor">Comparison type</param>
    ''' <param name="normalCheckValue">value to compare normal state</param>
    ''' <param name="warningComparor">Comparison type for warning state</param>
    ''' <param name="warningCheckValue">Warning state value</param>
    ''' <param name="errorComparor">Comparison type for error state</param>
    ''' <param name="errorCheckValue">Error State value</param>
    ''' <returns>0=normal,1=error,2=warning</returns>
    ''' <remarks>Normal state is only returned (back to normal) if we were in some other state and now are not in any state</remarks>
    Public Shared Function DoStateBasedCheck(currentState As Integer, dataIn As String, normalComparor As Comparers, normalCheckValue As String, warningComparor As Comparers, warningCheckValue As String, errorComparor As Comparers, errorCheckValue As String, Optional noBlankExistsCheck As Boolean = False, Optional onlyPartialStringEquality As Boolean = False) As Integer
        ' Each branch tests the three rules in a fixed order and returns the first match, so a
        ' value matching several rules takes the state tested first. When none match, control
        ' leaves the Select and the current state comes back unchanged, which holds a value
        ' between thresholds in its old state.
        Try
            Select Case currentState 'if we are in a state, need to check for possibly a state above us, and then check normal
                ' From normal, the normal rule is tested first, then error ahead of warning. A
                ' value that satisfies both the error and warning rules therefore goes straight to
                ' error.
                Case STATE_NORMAL 'normal state, see if we are in warning or error only
                    If DoComparison(dataIn, normalComparor, normalCheckValue, noBlankExistsCheck, onlyPartialStringEquality) Then
                        Return STATE_NORMAL
                    ElseIf DoComparison(dataIn, errorComparor, errorCheckValue, noBlankExistsCheck, onlyPartialStringEquality) Then
                        Return STATE_ERROR
                    ElseIf DoComparison(dataIn, warningComparor, warningCheckValue, noBlankExistsCheck, onlyPartialStringEquality) Then
                        Return STATE_WARNING
                    End If
                ' The code tests the warning rule first, then error, then normal. With warning
                ' GreaterThan 50, error GreaterThan 80 and normal LessThan 40: 85 stays at
                ' warning, 45 matches nothing and stays at warning, and 30 returns to normal.
                Case STATE_WARNING 'we were in a warning state, see if we are now in an error, still in a warning state, or back to normal , in that order (most severe on down)
                    If DoComparison(dataIn, warningComparor, warningCheckValue, noBlankExistsCheck, onlyPartialStringEquality) Then
                        Return STATE_WARNING
                    ElseIf DoComparison(dataIn, errorComparor, errorCheckValue, noBlankExistsCheck, onlyPartialStringEquality) Then
                        Return STATE_ERROR
                    ElseIf DoComparison(dataIn, normalComparor, normalCheckValue, noBlankExistsCheck, onlyPartialStringEquality) Then
                        Return STATE_NORMAL
                    End If
                ' From error, the error rule is tested first, then warning, then normal. With the
                ' rules above, 60 drops to warning and 45 matches nothing and stays at error.
                Case STATE_ERROR 'we were in an error state, see if we are now in error, still in warning, or back to normal, in that order (most severe on down)
                    If DoComparison(dataIn, errorComparor, errorCheckValue, noBlankExistsCheck, onlyPartialStringEquality) Then
                        Return STATE_ERROR
                    ElseIf DoComparison(dataIn, warningComparor, warningCheckValue, noBlankExistsCheck, onlyPartialStringEquality) Then
                        Return STATE_WARNING
                    ElseIf DoComparison(dataIn, normalComparor, normalCheckValue, noBlankExistsCheck, onlyPartialStringEquality) Then
                        Return STATE_NORMAL
                    End If
                ' Any other currentState, such as 7, is tested in the same order as normal. When
                ' no rule matches, that unknown value itself is returned, not STATE_NORMAL.
                Case Else 'set to any other state, assume were in normal, and treat accordingly
                    If DoComparison(dataIn, normalComparor, normalCheckValue, noBlankExistsCheck, onlyPartialStringEquality) Then
                        Return STATE_NORMAL
                    ElseIf DoComparison(dataIn, errorComparor, errorCheckValue, noBlankExistsCheck, onlyPartialStringEquality) Then
                        Return STATE_ERROR
                    ElseIf DoComparison(dataIn, warningComparor, warningCheckValue, noBlankExistsCheck, onlyPartialStringEquality) Then
                        Return STATE_WARNING
                    End If
            End Select
        Catch ex As Exception
        End Try

        ' Reached when no rule matched or an exception was swallowed by the empty Catch, so the
        ' caller's state is kept.
        Return currentState
    End Function
End Class
