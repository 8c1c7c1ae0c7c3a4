Imports System.Reflection
Imports System.Text.RegularExpressions

Namespace EvvaLinCommon.ManagedConstants
    ''' <summary>
    ''' A caption and the value it stands for, for combo boxes and lookup editors.
    ''' </summary>
    Public Class ComboboxItem
        Public Sub New()
        End Sub

        Public Sub New(name As String, value As Object)
            Me.Name = name
            Me.Value = value
        End Sub

        Public Property Name As String
        Public Property Value As Object

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class
End Namespace

Namespace EvvaLinCommon.ManagedEnums
    ''' <summary>
    ''' IP filters of the network probe are stored as regular expressions; the editors show them
    ''' as addresses with wildcards ("10.0.*.*"), several separated by commas.
    ''' </summary>
    Public NotInheritable Class IpAddressRangeRegexConverter
        Private Sub New()
        End Sub

        ''' <summary>
        ''' "10.0.*.*, 192.168.1.5" gives "10\.0\.\d+\.\d+|192\.168\.1\.5".
        ''' </summary>
        Public Shared Function MarkAsAddressRange(addresses As String) As String
            If String.IsNullOrWhiteSpace(addresses) Then Return String.Empty
            Dim parts = addresses.Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries).
                Select(Function(a) a.Trim()).Where(Function(a) a.Length > 0).
                Select(Function(a) Regex.Escape(a).Replace("\*", "\d+"))
            Return String.Join("|", parts)
        End Function

        ''' <summary>
        ''' The reverse of MarkAsAddressRange.
        ''' </summary>
        Public Shared Function RegexToIpAddresses(pattern As String) As String
            If String.IsNullOrEmpty(pattern) Then Return String.Empty
            Return String.Join(", ", pattern.Split("|"c).Select(Function(p) p.Replace("\d+", "*").Replace("\.", ".")))
        End Function
    End Class
End Namespace

Namespace EvvaLinCommon
    ''' <summary>
    ''' The text shown for an enum value or field.
    ''' </summary>
    <AttributeUsage(AttributeTargets.All, AllowMultiple:=False)>
    Public Class DisplayText
        Inherits Attribute

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public ReadOnly Property Text As String
    End Class

    Public NotInheritable Class AttributeHelpers
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The DisplayText of an enum value; its name when it has none.
        ''' </summary>
        Public Shared Function GetDisplayTextAttribute(value As [Enum]) As String
            If value Is Nothing Then Return String.Empty
            Dim field As FieldInfo = value.GetType().GetField(value.ToString())
            If field IsNot Nothing Then
                Dim attr = DirectCast(field.GetCustomAttribute(GetType(DisplayText), False), DisplayText)
                If attr IsNot Nothing Then Return attr.Text
            End If
            Return value.ToString()
        End Function

        Public Shared Function GetDisplayTextAttribute(Of T)(value As T) As String
            Return GetDisplayTextAttribute(DirectCast(CObj(value), [Enum]))
        End Function
    End Class

    ''' <summary>
    ''' The same as AttributeHelpers.GetDisplayTextAttribute, called on the enum value itself.
    ''' </summary>
    Public Module AttributeExtensions
        <Runtime.CompilerServices.Extension>
        Public Function GetDisplayTextAttribute(value As [Enum]) As String
            Return AttributeHelpers.GetDisplayTextAttribute(value)
        End Function
    End Module
End Namespace

Namespace EvvaLinCommon.ManagedEnums
    ''' <summary>
    ''' The severity an alert is shown with.
    ''' </summary>
    Public Enum AlertSeverityProper
        Informational = 0
        Warning = 1
        [Error] = 2
        Critical = 3
    End Enum
End Namespace

Namespace EvvaLinCommon.Utilities
    Public NotInheritable Class HelperMethods
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The shown severity of an alert's stored severity (alerts.Severity); a virus alert shows
        ''' as an error.
        ''' </summary>
        Public Shared Function GetAlertSeverityProper(severity As ManagedEnums.AlertSeverity) As ManagedEnums.AlertSeverityProper
            Select Case severity
                Case ManagedEnums.AlertSeverity.Critical : Return ManagedEnums.AlertSeverityProper.Critical
                Case ManagedEnums.AlertSeverity.Error, ManagedEnums.AlertSeverity.Virus : Return ManagedEnums.AlertSeverityProper.Error
                Case ManagedEnums.AlertSeverity.Warning : Return ManagedEnums.AlertSeverityProper.Warning
                Case Else : Return ManagedEnums.AlertSeverityProper.Informational
            End Select
        End Function
    End Class
End Namespace
