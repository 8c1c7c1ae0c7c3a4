Imports System.Numerics
Imports System.Text

Namespace EvvaLinCommon
    ''' <summary>
    ''' Runs plain SQL statements for the managed (sign-in, permission, search) code.
    ''' </summary>
    Public Interface IManagedSqlRepository
        Function ExecuteInsertGetIdentifier(sqlString As String) As Integer
        Sub ExecuteStatement(sqlString As String)
        Function RetrieveDataSet(sqlString As String) As DataSet
    End Interface

    Public Interface IManagedSqlRepositoryAsync
        Function ExecuteInsertGetIdentifierAsync(sqlString As String) As Task(Of Integer)
        Function ExecuteStatementAsync(sqlString As String) As Task
        Function RetrieveDataSetAsync(sqlString As String) As Task(Of DataSet)
    End Interface

    ''' <summary>
    ''' A user class (userclasses row) or the merge of several: the 128-bit system rights and the
    ''' rights per plug-in.
    ''' </summary>
    Public Interface IManagedUserClass
        Property UserClassID As Integer
        Property UserClassPermission As BigInteger
        Property UserClassPluginPermssion As Dictionary(Of Guid, Long)
    End Interface

    Public Class ManagedUserClass
        Implements IManagedUserClass

        Public Property UserClassID As Integer Implements IManagedUserClass.UserClassID
        Public Property Name As String
        ''' <summary>
        ''' Bit n is UserPermissions value n: Permissions holds bits 0-63, PermissionsHigh 64-127.
        ''' </summary>
        Public Property UserClassPermission As BigInteger Implements IManagedUserClass.UserClassPermission
        Public Property UserClassPluginPermssion As Dictionary(Of Guid, Long) Implements IManagedUserClass.UserClassPluginPermssion

        ''' <summary>
        ''' The two signed BIGINT columns joined into one unsigned 128-bit mask.
        ''' </summary>
        Public Shared Function CombineMask(low As Long, high As Long) As BigInteger
            Return (New BigInteger(CULng(high And Long.MaxValue) Or If(high < 0, &H8000000000000000UL, 0UL)) << 64) Or
                   New BigInteger(CULng(low And Long.MaxValue) Or If(low < 0, &H8000000000000000UL, 0UL))
        End Function
    End Class

    ''' <summary>
    ''' The managed data context: the user classes and the SQL runner behind them.
    ''' </summary>
    Public Class ManagedSqlContext
        Public ReadOnly Property Repository As IManagedSqlRepository
        Public ReadOnly Property RepositoryAsync As IManagedSqlRepositoryAsync
        Public ReadOnly Property UserClasses As UserClassRepository

        Public Sub New(repository As IManagedSqlRepository)
            Me.New(repository, Nothing)
        End Sub

        Public Sub New(repository As IManagedSqlRepository, repositoryAsync As IManagedSqlRepositoryAsync)
            Me.Repository = repository
            Me.RepositoryAsync = repositoryAsync
            Me.UserClasses = New UserClassRepository(repository)
        End Sub

        ''' <summary>
        ''' A search built by the search control: the columns shown (caption, field), the body of
        ''' the SELECT and its WHERE conditions.
        ''' </summary>
        Public Class SqlInformationHolder
            Public Property DataColumns As New Dictionary(Of String, String)
            Public Property SQLBody As String = ""
            Public Property WhereStatement As New StringBuilder
        End Class

        ''' <summary>
        ''' The userclasses table with each class's plug-in rights.
        ''' </summary>
        Public Class UserClassRepository
            Private ReadOnly _repository As IManagedSqlRepository

            Public Sub New(repository As IManagedSqlRepository)
                _repository = repository
            End Sub

            Public Function GetAll() As List(Of ManagedUserClass)
                Dim result As New List(Of ManagedUserClass)
                Using ds As DataSet = _repository.RetrieveDataSet("SELECT `ClassID`, `Name`, CAST(`Permissions` AS SIGNED), CAST(`PermissionsHigh` AS SIGNED) FROM `userclasses` ORDER BY `ClassID`;")
                    If Not SqlHelper.IsDataSetPopulated(ds) Then Return result
                    For Each dr As DataRow In ds.Tables(0).Rows
                        result.Add(New ManagedUserClass With {
                            .UserClassID = Convert.ToInt32(dr(0)),
                            .Name = dr(1).ToString(),
                            .UserClassPermission = ManagedUserClass.CombineMask(Convert.ToInt64(dr(2)), Convert.ToInt64(dr(3))),
                            .UserClassPluginPermssion = New Dictionary(Of Guid, Long)})
                    Next
                End Using
                Dim byId As Dictionary(Of Integer, ManagedUserClass) = result.ToDictionary(Function(c) c.UserClassID)
                Using ds As DataSet = _repository.RetrieveDataSet("SELECT `ClassID`, `PluginGUID`, CAST(`Permission` AS SIGNED) FROM `userclasspluginpermissions`;")
                    If SqlHelper.IsDataSetPopulated(ds) Then
                        For Each dr As DataRow In ds.Tables(0).Rows
                            Dim uc As ManagedUserClass = Nothing
                            Dim pluginGuid As Guid
                            If byId.TryGetValue(Convert.ToInt32(dr(0)), uc) AndAlso Guid.TryParse(dr(1).ToString(), pluginGuid) Then
                                uc.UserClassPluginPermssion(pluginGuid) = Convert.ToInt64(dr(2))
                            End If
                        Next
                    End If
                End Using
                Return result
            End Function
        End Class
    End Class
End Namespace
