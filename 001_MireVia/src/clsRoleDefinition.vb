''' <summary>
''' A role definition (roledefinitions row): how the agents detect that a computer has a role
''' (detection string, comparison, expected result) and where it sits among the roles.
''' </summary>
Public Class clsRoleDefinition

    ''' <summary>How the detection value is compared with the expected result.</summary>
    Public Enum RoleComparors
        Contains = 0
        Equals = 1
        Exists = 2
        NotExists = 3
        RegexMatch = 4
        NotEquals = 5
    End Enum

    Public Property Id As Integer
    Public Property GUID As String = System.Guid.NewGuid().ToString()
    Public Property RoleName As String = ""
    Public Property ParentRole As String = ""
    Public Property Type As String = ""
    Public Property SubType As String = ""
    Public Property Detection As String = ""
    Public Property Comparor As RoleComparors = RoleComparors.Contains
    Public Property Result As String = ""
    Public Property ProductKey As String = ""
    Public Property SerialNumber As String = ""
    Public Property IsSupport As Boolean
    Public Property SearchId As Integer
    Public Property OsType As Integer

    ''' <summary>
    ''' The name of an operating system kind of the role rules.
    ''' </summary>
    Public Shared Function DescribeOsType(osType As Integer) As String
        Select Case osType
            Case 0 : Return "All"
            Case 1 : Return "Windows"
            Case 2 : Return "Linux"
            Case 3 : Return "Mac"
            Case 4 : Return "Windows Server"
            Case 5 : Return "Windows Workstation"
            Case 6 : Return "Network Device"
        End Select
        Return "Unknown"
    End Function

    ''' <summary>
    ''' The definition as an INSERT statement (role export files).
    ''' </summary>
    Public Function GetSQLInsert() As String
        Return "INSERT INTO roledefinitions (RoleDetectionGUID,RoleName,ParentRoleDefinitionGUID,RoleType,RoleSubType,DetectionString,ComparisonOperator,ComparisonResult,ProductKeyString,SerialKeyString,IsSupport,SearchId,IsRemote) VALUES (" &
            modDBaseHelper.CheckString(GUID, ",") & modDBaseHelper.CheckString(RoleName, ",") & modDBaseHelper.CheckString(ParentRole, ",") &
            modDBaseHelper.CheckString(Type, ",") & modDBaseHelper.CheckString(SubType, ",") & modDBaseHelper.CheckString(Detection, ",") &
            modDBaseHelper.CheckString(CInt(Comparor).ToString(), ",") & modDBaseHelper.CheckString(Result, ",") & modDBaseHelper.CheckString(ProductKey, ",") &
            modDBaseHelper.CheckString(SerialNumber, ",") & If(IsSupport, "1", "0") & "," & SearchId & "," & If(SearchId = 0, "1", "0") & ");" & vbCrLf
    End Function

    Public Overrides Function ToString() As String
        Return RoleName
    End Function
End Class
