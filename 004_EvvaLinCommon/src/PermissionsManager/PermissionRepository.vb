Imports EvvaLin.Interfaces

Namespace EvvaLinCommon
    ''' <summary>
    ''' Reads the permission data that is not a plain column of the signed-in user: the plug-ins
    ''' that are enabled and the rights each user class has on them.
    ''' </summary>
    Public Class PermissionRepository
        Private ReadOnly _settings As IEvvaLinConnectionSettings
        Private ReadOnly _factory As IEvvaLinConnectionFactory

        Public ReadOnly Property Context As ManagedSqlContext

        Public Sub New(settings As IEvvaLinConnectionSettings, factory As IEvvaLinConnectionFactory, context As ManagedSqlContext)
            _settings = settings
            _factory = factory
            Me.Context = context
        End Sub

        Friend Function Query(sql As String, ParamArray parameters As IQueryParameter()) As DataSet
            Using connection As IEvvaLinConnection = _factory.CreateConnection(_settings)
                Return connection.ExecuteQuery(New ParameterizedQuery With {.Query = sql, .Parameters = New List(Of IQueryParameter)(parameters)})
            End Using
        End Function

        ''' <summary>
        ''' The enabled plug-ins (GUID, Name), by name.
        ''' </summary>
        Public Function GetEnabledPlugins() As List(Of DataRow)
            Using ds As DataSet = Query("SELECT `GUID`, `Name` FROM `plugins` WHERE `Enable`=1 ORDER BY `Name`;")
                If Not SqlHelper.IsDataSetPopulated(ds) Then Return New List(Of DataRow)
                Return ds.Tables(0).Rows.Cast(Of DataRow)().ToList()
            End Using
        End Function

        ''' <summary>
        ''' The plug-in rights of the given classes, ORed per plug-in.
        ''' </summary>
        Public Function GetPluginPermissions(classIds As IEnumerable(Of Integer)) As Dictionary(Of Guid, Long)
            Dim result As New Dictionary(Of Guid, Long)
            For Each row As KeyValuePair(Of Integer, KeyValuePair(Of Guid, Long)) In ReadPluginPermissions(classIds)
                Dim current As Long = 0
                result.TryGetValue(row.Value.Key, current)
                result(row.Value.Key) = current Or row.Value.Value
            Next
            Return result
        End Function

        ''' <summary>
        ''' Adds the plug-in rights of each class id to the class object it maps to (ORed with what
        ''' the object already holds); several ids may map to one merged object.
        ''' </summary>
        Public Sub AssignUserClassPluginPermmission(userClasses As Dictionary(Of Integer, IManagedUserClass))
            For Each row As KeyValuePair(Of Integer, KeyValuePair(Of Guid, Long)) In ReadPluginPermissions(userClasses.Keys)
                Dim target As IManagedUserClass = userClasses(row.Key)
                If target.UserClassPluginPermssion Is Nothing Then target.UserClassPluginPermssion = New Dictionary(Of Guid, Long)
                Dim current As Long = 0
                target.UserClassPluginPermssion.TryGetValue(row.Value.Key, current)
                target.UserClassPluginPermssion(row.Value.Key) = current Or row.Value.Value
            Next
        End Sub

        Private Function ReadPluginPermissions(classIds As IEnumerable(Of Integer)) As List(Of KeyValuePair(Of Integer, KeyValuePair(Of Guid, Long)))
            Dim result As New List(Of KeyValuePair(Of Integer, KeyValuePair(Of Guid, Long)))
            Dim ids As List(Of Integer) = classIds.Distinct().ToList()
            If ids.Count = 0 Then Return result
            Dim names As List(Of String) = ids.Select(Function(id, i) "@c" & i).ToList()
            Dim parameters As IQueryParameter() = ids.Select(Function(id, i) CType(New QueryParameter("@c" & i, id.ToString()), IQueryParameter)).ToArray()
            Using ds As DataSet = Query("SELECT `ClassID`, `PluginGUID`, CAST(`Permission` AS SIGNED) FROM `userclasspluginpermissions` WHERE `ClassID` IN (" & String.Join(",", names) & ");", parameters)
                If Not SqlHelper.IsDataSetPopulated(ds) Then Return result
                For Each dr As DataRow In ds.Tables(0).Rows
                    Dim pluginGuid As Guid
                    If Guid.TryParse(dr(1).ToString(), pluginGuid) Then
                        result.Add(New KeyValuePair(Of Integer, KeyValuePair(Of Guid, Long))(Convert.ToInt32(dr(0)), New KeyValuePair(Of Guid, Long)(pluginGuid, Convert.ToInt64(dr(2)))))
                    End If
                Next
            End Using
            Return result
        End Function
    End Class
End Namespace
