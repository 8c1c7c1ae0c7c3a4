''' <summary>
''' The kinds of collection rule a probe collection template holds (the rule type list of
''' frmProbeCollectionRule).
''' </summary>
Public Enum qCollections
    Internal_Query = 0
    Retrieve_OID = 1
    Perform_Walk = 2
    ' frmProbeControlCenter checks for 3 when it looks for templates called as sub-procedures.
    Sub_Procedure = 3
    Custom_Table_Walk = 4
End Enum

''' <summary>
''' The built-in queries of an Internal Query rule.
''' </summary>
Public Enum queries
    SNMP_Information = 1
    Interface_Table = 2
    Hosted_Resources_Table = 3
    Printer_Markers_Table = 4
    Printer_Marker_Supply_Table = 5
    Storage_Areas_Table = 6
    Interface_Sample_Table = 7
    Interface_Sample_Table_II = 8
    Interface_Table_II = 9
    Printer_Errors_Table = 10
End Enum

''' <summary>
''' Where an Internal Query rule stores what it collects.
''' </summary>
Public Enum storageAreas
    Data = 1
    Custom = 2
End Enum

''' <summary>
''' How the answer of a Retrieve OID rule is read.
''' </summary>
Public Enum dataTypes
    type_integer = 1
    type_text = 2
    type_time = 3
    type_macaddress = 4
    type_bit = 5
    type_byte = 6
End Enum

''' <summary>
''' One rule of a probe collection template: what it collects (collectionType and its arguments
''' arg1-arg3), how often it checks, collects and keeps history (seconds; -1 off), and the
''' monitor check and alert of a Retrieve OID rule.
''' </summary>
Public Class collectionRule
    Public ruleNumber As Integer
    Public templateId As Integer
    Public isActive As Boolean = True
    Public SNMPversion As Integer
    Public Name As String = ""
    Public collectionType As qCollections
    Public MonitorInterval As Integer = -1
    Public CollectionInterval As Integer = -1
    Public HistoricalInterval As Integer = -1
    Public comparisonOperator As EvvaLinComparer.Comparers
    Public comparisonValue As String = ""
    Public useExpression As CheckState = CheckState.Unchecked
    Public alert As New alertSettings
    Public arg1 As String = ""
    Public arg2 As String = ""
    Public arg3 As String = ""
    Public ParseAs As dataTypes = dataTypes.type_integer
    ''' <summary>
    ''' "key=value;" parts that support ParseAs, e.g. "bit=3;on=Up;off=Down;" for a bit value.
    ''' </summary>
    Public ParseSupport As String = ""

    ''' <summary>
    ''' The alert template and the extra alert properties of the rule's monitor.
    ''' </summary>
    Public Class alertSettings
        Public ID As Integer
        Public styleID As Integer
        Public reportCategoryID As Integer
        Public ticketCategoryID As Integer
        Public scriptID As Integer
    End Class
End Class

''' <summary>
''' A probe collection template: its rules, whether it is a sub-procedure other templates call,
''' and whether collecting stops at the device it applies to.
''' </summary>
Public Class collectionTemplate
    Public id As Integer
    Public name As String = ""
    Public isSub As Boolean
    Public stopAtDevice As Boolean
    Public collectionRules As New List(Of collectionRule)
End Class
