Imports EvvaLin.Interfaces

''' <summary>
''' The permissions of a group as they are stored: the group's PermID (mastergroups.Permissions)
''' names its rows of the permissions table, one rights mask per user class. A group whose PermID
''' is its parent's (or 0) has no rows of its own and inherits the parent's.
''' </summary>
Public Class GroupPermissionDAO
    Private ReadOnly _db As db

    Public ReadOnly Property GroupID As Integer

    Public Sub New(groupId As Integer, Optional objdb As db = Nothing)
        Me.GroupID = groupId
        _db = If(objdb, objdbfrm)
    End Sub

    Private Function Query(sql As String, ParamArray values() As Object) As ParameterizedQuery
        Dim q As New ParameterizedQuery With {.Query = sql}
        For i As Integer = 0 To values.Length - 1
            q.Parameters.Add(New QueryParameter("@p" & i, Convert.ToString(values(i), Globalization.CultureInfo.InvariantCulture)))
        Next
        Return q
    End Function

    Private Function Scalar(sql As String, ParamArray values() As Object) As Long
        Dim n As Long
        Long.TryParse(_db.ParameterizedScalar(Query(sql, values), "0"), n)
        Return n
    End Function

    ''' <summary>
    ''' The user classes (id, name) by name.
    ''' </summary>
    Public Function GetUserClasses() As List(Of KeyValuePair(Of Integer, String))
        Dim result As New List(Of KeyValuePair(Of Integer, String))
        Using ds As DataSet = _db.ParameterizedQuery(Query("SELECT `ClassID`, `Name` FROM `userclasses` ORDER BY `Name`;"))
            If Not IsDataSetEmpty(ds) Then
                For Each r As DataRow In ds.Tables(0).Rows
                    result.Add(New KeyValuePair(Of Integer, String)(CInt(r("ClassID")), r("Name").ToString()))
                Next
            End If
        End Using
        Return result
    End Function

    Public Function GetPermID() As Integer
        Return CInt(Scalar("SELECT `Permissions` FROM `mastergroups` WHERE `GroupID` = @p0;", GroupID))
    End Function

    Public Function GetParentPermID() As Integer
        Return CInt(Scalar("SELECT p.`Permissions` FROM `mastergroups` g JOIN `mastergroups` p ON p.`GroupID` = g.`ParentID` WHERE g.`GroupID` = @p0;", GroupID))
    End Function

    ''' <summary>
    ''' True when the group has no permissions of its own (its PermID is 0 or its parent's).
    ''' </summary>
    Public Function IsInherited() As Boolean
        Dim permId As Integer = GetPermID()
        Return permId = 0 OrElse permId = GetParentPermID()
    End Function

    ''' <summary>
    ''' The rights masks per user class of a PermID.
    ''' </summary>
    Public Function GetPermissions(permId As Integer) As Dictionary(Of Integer, Long)
        Dim result As New Dictionary(Of Integer, Long)
        Using ds As DataSet = _db.ParameterizedQuery(Query("SELECT `ClassID`, `Permission` FROM `permissions` WHERE `PermID` = @p0;", permId))
            If Not IsDataSetEmpty(ds) Then
                For Each r As DataRow In ds.Tables(0).Rows
                    result(CInt(r("ClassID"))) = Convert.ToInt64(r("Permission"))
                Next
            End If
        End Using
        Return result
    End Function

    ''' <summary>
    ''' The permissions in force for the group: its own, else those it inherits.
    ''' </summary>
    Public Function GetEffectivePermissions() As Dictionary(Of Integer, Long)
        Return GetPermissions(If(IsInherited(), GetParentPermID(), GetPermID()))
    End Function

    ''' <summary>
    ''' Makes the group inherit again: its PermID becomes its parent's.
    ''' </summary>
    Public Sub SaveInherited()
        _db.ParameterizedNonQuery(Query("UPDATE `mastergroups` SET `Permissions` = @p0 WHERE `GroupID` = @p1;", GetParentPermID(), GroupID))
    End Sub

    ''' <summary>
    ''' Gives the group its own permissions: a PermID of its own (a new one when it had none or
    ''' shared its parent's) with one row per user class.
    ''' </summary>
    Public Sub SavePermissions(masks As IDictionary(Of Integer, Long))
        Dim permId As Integer = GetPermID()
        If permId = 0 OrElse permId = GetParentPermID() Then
            permId = CInt(Scalar("SELECT IFNULL(MAX(`PermID`), 0) + 1 FROM `permissions`;"))
            _db.ParameterizedNonQuery(Query("UPDATE `mastergroups` SET `Permissions` = @p0 WHERE `GroupID` = @p1;", permId, GroupID))
        End If
        _db.ParameterizedNonQuery(Query("DELETE FROM `permissions` WHERE `PermID` = @p0;", permId))
        For Each mask As KeyValuePair(Of Integer, Long) In masks
            _db.ParameterizedNonQuery(Query("INSERT INTO `permissions` (`PermID`, `ClassID`, `Permission`) VALUES (@p0, @p1, @p2);", permId, mask.Key, mask.Value))
        Next
    End Sub
End Class
