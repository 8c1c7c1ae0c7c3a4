Imports EvvaLin.Interfaces

''' <summary>
''' The role definitions screen: the definitions (roledefinitions), the searches a remote
''' definition can use, and the roles detected on or applied to computers
''' (computerroledefinitions: Type 0 detected by the agent, 1 applied by hand).
''' </summary>
Public Class RoleDefinitionControlViewModel
    Private ReadOnly _db As db

    Public Sub New(objdb As db)
        _db = objdb
        RefreshData()
    End Sub

    Public Property RoleDefinitions As clsRoleDefinition() = New clsRoleDefinition() {}
    Public Property Searches As clsGenericDataHolder() = New clsGenericDataHolder() {}
    Public Property SelectedRole As clsRoleDefinition

    Private Shared Function Text(dr As DataRow, column As String) As String
        Return If(IsDBNull(dr(column)), "", dr(column).ToString())
    End Function


    ''' <summary>
    ''' Reads the definitions and the computer searches again.
    ''' </summary>
    Public Sub RefreshData()
        Dim roles As New List(Of clsRoleDefinition)
        Using ds As DataSet = _db.ExecuteDataTable("SELECT * FROM roledefinitions ORDER BY RoleName")
            If Not modDBaseHelper.IsDataSetEmpty(ds) Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    Dim comparor As Integer
                    Integer.TryParse(Text(dr, "ComparisonOperator"), comparor)
                    roles.Add(New clsRoleDefinition With {
                        .Id = CInt(dr("RoleDefinitionId")),
                        .GUID = Text(dr, "RoleDetectionGUID"),
                        .RoleName = Text(dr, "RoleName"),
                        .ParentRole = Text(dr, "ParentRoleDefinitionGUID"),
                        .Type = Text(dr, "RoleType"),
                        .SubType = Text(dr, "RoleSubType"),
                        .Detection = Text(dr, "DetectionString"),
                        .Comparor = CType(comparor, clsRoleDefinition.RoleComparors),
                        .Result = Text(dr, "ComparisonResult"),
                        .ProductKey = Text(dr, "ProductKeyString"),
                        .SerialNumber = Text(dr, "SerialKeyString"),
                        .IsSupport = CInt(Val(Text(dr, "IsSupport"))) <> 0,
                        .SearchId = CInt(Val(Text(dr, "SearchId")))})
                Next
            End If
        End Using
        RoleDefinitions = roles.ToArray()

        Dim searchList As New List(Of clsGenericDataHolder) From {New clsGenericDataHolder With {.Id = 0, .Name = "--Remote Definition--"}}
        Using ds As DataSet = _db.ParameterizedQuery(ComputerScreen.AsyncHelpers.FormattedStringToParameterizedQuery("SELECT SensID, Name FROM sensorchecks WHERE QueryType={0} ORDER BY Name", CInt(modSearch.QueryType.Computers)))
            If Not modDBaseHelper.IsDataSetEmpty(ds) Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    searchList.Add(New clsGenericDataHolder With {.Id = CInt(dr("SensID")), .Name = Text(dr, "Name")})
                Next
            End If
        End Using
        Searches = searchList.ToArray()
    End Sub

    Public Function GetPreviousTypes() As String()
        Return _db.GetValues("SELECT DISTINCT RoleType FROM roledefinitions WHERE RoleType<>'' ORDER BY RoleType").Cast(Of String).ToArray()
    End Function

    Public Function GetPreviousSubTypes() As String()
        Return _db.GetValues("SELECT DISTINCT RoleSubType FROM roledefinitions WHERE RoleSubType<>'' ORDER BY RoleSubType").Cast(Of String).ToArray()
    End Function

    ''' <summary>
    ''' Writes the selected definition (new when its Id is 0).
    ''' </summary>
    Public Sub SaveRole()
        Dim r As clsRoleDefinition = SelectedRole
        If r Is Nothing Then Return
        Dim q As New ParameterizedQuery
        If r.Id = 0 Then
            q.Query = "INSERT INTO roledefinitions (RoleDetectionGUID,RoleName,ParentRoleDefinitionGUID,RoleType,RoleSubType,DetectionString,ComparisonOperator,ComparisonResult,ProductKeyString,SerialKeyString,IsSupport,SearchId,IsRemote) VALUES (@guid,@name,@parent,@type,@subtype,@detection,@comparor,@result,@productkey,@serial,@support,@search,@remote);"
        Else
            q.Query = "UPDATE roledefinitions SET RoleDetectionGUID=@guid,RoleName=@name,ParentRoleDefinitionGUID=@parent,RoleType=@type,RoleSubType=@subtype,DetectionString=@detection,ComparisonOperator=@comparor,ComparisonResult=@result,ProductKeyString=@productkey,SerialKeyString=@serial,IsSupport=@support,SearchId=@search,IsRemote=@remote WHERE RoleDefinitionId=@id;"
            q.Parameters.Add(New QueryParameter("@id", r.Id.ToString()))
        End If
        q.Parameters.Add(New QueryParameter("@guid", r.GUID))
        q.Parameters.Add(New QueryParameter("@name", r.RoleName))
        q.Parameters.Add(New QueryParameter("@parent", If(r.ParentRole, "")))
        q.Parameters.Add(New QueryParameter("@type", If(r.Type, "")))
        q.Parameters.Add(New QueryParameter("@subtype", If(r.SubType, "")))
        q.Parameters.Add(New QueryParameter("@detection", If(r.Detection, "")))
        q.Parameters.Add(New QueryParameter("@comparor", CInt(r.Comparor).ToString()))
        q.Parameters.Add(New QueryParameter("@result", If(r.Result, "")))
        q.Parameters.Add(New QueryParameter("@productkey", If(r.ProductKey, "")))
        q.Parameters.Add(New QueryParameter("@serial", If(r.SerialNumber, "")))
        q.Parameters.Add(New QueryParameter("@support", If(r.IsSupport, "1", "0")))
        q.Parameters.Add(New QueryParameter("@search", r.SearchId.ToString()))
        q.Parameters.Add(New QueryParameter("@remote", If(r.SearchId = 0, "1", "0")))
        _db.ParameterizedNonQuery(q)
    End Sub

    Public Sub DeleteRole(role As clsRoleDefinition)
        If role Is Nothing OrElse role.Id = 0 Then Return
        _db.ParameterizedNonQuery(ComputerScreen.AsyncHelpers.FormattedStringToParameterizedQuery("DELETE FROM computerroledefinitions WHERE RoleDefinitionId={0}", role.Id))
        _db.ParameterizedNonQuery(ComputerScreen.AsyncHelpers.FormattedStringToParameterizedQuery("DELETE FROM roledefinitions WHERE RoleDefinitionId={0}", role.Id))
    End Sub

    ''' <summary>
    ''' A role of a computer, under the name the role override window uses.
    ''' </summary>
    Public Class DetectedRole
        Inherits Global.MireVia.DetectedRole
    End Class

    ''' <summary>
    ''' The roles of computers.
    ''' </summary>
    Public Class RoleDefRepo
        Private ReadOnly _db As db

        Public Sub New(objdb As db)
            _db = objdb
        End Sub

        Private Function Read(computerId As Integer, extraWhere As String) As List(Of DetectedRole)
            Dim result As New List(Of DetectedRole)
            Using ds As DataSet = _db.ParameterizedQuery(ComputerScreen.AsyncHelpers.FormattedStringToParameterizedQuery("SELECT c.RoleDefinitionId, r.RoleName, c.SerialKey, c.ProductKey, c.Type, c.CurrentlyDetected FROM computerroledefinitions c JOIN roledefinitions r ON r.RoleDefinitionId=c.RoleDefinitionId WHERE c.ComputerID={0}" & extraWhere & " ORDER BY r.RoleName", computerId))
                If Not modDBaseHelper.IsDataSetEmpty(ds) Then
                    For Each dr As DataRow In ds.Tables(0).Rows
                        result.Add(New DetectedRole With {
                            .RoleDefinitionId = CInt(dr("RoleDefinitionId")),
                            .RoleName = dr("RoleName").ToString(),
                            .SerialKey = dr("SerialKey").ToString(),
                            .ProductKey = dr("ProductKey").ToString(),
                            .Type = CInt(dr("Type")),
                            .CurrentlyDetected = CInt(dr("CurrentlyDetected")) <> 0})
                    Next
                End If
            End Using
            Return result
        End Function

        Public Function GetDetectedRoles(computerId As Integer) As List(Of Global.MireVia.DetectedRole)
            Return Read(computerId, "").Cast(Of Global.MireVia.DetectedRole).ToList()
        End Function

        Public Function GetOnlyAppliedRoles(computerId As Integer) As List(Of DetectedRole)
            Return Read(computerId, " AND c.Type=1")
        End Function

        Public Sub DeleteDetectedRole(role As Global.MireVia.DetectedRole, computerId As Integer)
            _db.ParameterizedNonQuery(ComputerScreen.AsyncHelpers.FormattedStringToParameterizedQuery("DELETE FROM computerroledefinitions WHERE ComputerID={0} AND RoleDefinitionId={1} AND Type={2}", computerId, role.RoleDefinitionId, role.Type))
        End Sub

        Public Sub AddRoleOverride(computerId As Integer, role As DetectedRole)
            role.Type = 1
            _db.ParameterizedNonQuery(ComputerScreen.AsyncHelpers.FormattedStringToParameterizedQuery("INSERT INTO computerroledefinitions (ComputerID, RoleDefinitionId, Type, CurrentlyDetected) VALUES ({0},{1},1,0)", computerId, role.RoleDefinitionId))
        End Sub

        Public Sub RemoveRoleOverride(computerId As Integer, role As DetectedRole)
            _db.ParameterizedNonQuery(ComputerScreen.AsyncHelpers.FormattedStringToParameterizedQuery("DELETE FROM computerroledefinitions WHERE ComputerID={0} AND RoleDefinitionId={1} AND Type=1", computerId, role.RoleDefinitionId))
        End Sub
    End Class
End Class

''' <summary>
''' A role of a computer (computerroledefinitions joined with its definition).
''' </summary>
Public Class DetectedRole
    Public Property RoleDefinitionId As Integer
    Public Property RoleName As String = ""
    Public Property SerialKey As String = ""
    Public Property ProductKey As String = ""
    ''' <summary>0 detected by the agent, 1 applied by hand.</summary>
    Public Property Type As Integer
    Public Property CurrentlyDetected As Boolean

    Public ReadOnly Property CurrentlyDetectedString As String
        Get
            Return If(CurrentlyDetected, "Yes", "No")
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return RoleName
    End Function
End Class
