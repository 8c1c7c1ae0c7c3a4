''' <summary>
''' One detection rule as the detection rule dialog returns it: its name and type (1 internal
''' test, 2 and 4 an OID, 3 an OID matched by a regular expression, 5 an SSDP response field
''' matched by a regular expression) and the values of that type.
''' </summary>
Public Class DetectionRuleValues
    Public RuleName As String = ""
    Public RuleType As Integer
    Public InternalTestId As Integer
    Public OidString As String = ""
    Public RegExString As String = ""
    ''' <summary>
    ''' The code of the SSDP response field (see frmProbeDetectionRule.MapSSDPSelectionToType).
    ''' </summary>
    Public SSDDataSectionIndex As Integer
End Class
