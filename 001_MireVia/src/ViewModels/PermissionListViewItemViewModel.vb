Imports System.Numerics
Imports EvvaLinCommon

''' <summary>
''' One row of the user class permission lists. A built-in row maps its Create/Read/Update/Delete/
''' Execute boxes to bit numbers of the class's permission mask (-1: the box does not apply, N/A). A
''' plug-in row maps its Access box to a flag of the class's permission value for that plug-in (the
''' root row, key 0, stands for any access to the plug-in).
''' </summary>
Public Class PermissionListViewItemViewModel
    Inherits ViewModelBase

    Private _permission As BigInteger
    Private ReadOnly _bits() As Integer
    Private ReadOnly _user As IManagedUserClass
    Private _expandButtonVisibility As Windows.Visibility = Windows.Visibility.Collapsed

    Public ReadOnly Property Name As String
    ''' <summary>Indent level of the row (0 top entry, 1 and 2 sub-entries).</summary>
    Public ReadOnly Property Level As Integer
    Public ReadOnly Property CreateDescription As String
    Public ReadOnly Property ReadDescription As String
    Public ReadOnly Property UpdateDescription As String
    Public ReadOnly Property DeleteDescription As String
    Public ReadOnly Property ExecuteDescription As String
    Public ReadOnly Property InRemove As Boolean
    Public ReadOnly Property PluginGuid As Guid
    Public ReadOnly Property PluginFlag As Integer
    Public ReadOnly Property Parent As PermissionListViewItemViewModel
    Public ReadOnly Property Children As New List(Of PermissionListViewItemViewModel)

    ''' <summary>
    ''' A built-in row over a copy of the class mask; Permission gives the mask back with the boxes
    ''' applied.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal permission As BigInteger, ByVal level As Integer,
                   ByVal createBit As Integer, ByVal readBit As Integer, ByVal updateBit As Integer, ByVal deleteBit As Integer, ByVal executeBit As Integer,
                   ByVal createDescription As String, ByVal readDescription As String, ByVal updateDescription As String, ByVal deleteDescription As String, ByVal executeDescription As String,
                   ByVal inRemove As Boolean)
        Me.Name = name
        _permission = permission
        Me.Level = level
        _bits = {createBit, readBit, updateBit, deleteBit, executeBit}
        Me.CreateDescription = createDescription
        Me.ReadDescription = readDescription
        Me.UpdateDescription = updateDescription
        Me.DeleteDescription = deleteDescription
        Me.ExecuteDescription = executeDescription
        Me.InRemove = inRemove
    End Sub

    ''' <summary>
    ''' A plug-in row: permission.Key is the plug-in's flag (0 for the root row), permission.Value
    ''' its caption. The Access box reads and writes user.UserClassPluginPermssion(pluginGuid).
    ''' </summary>
    Public Sub New(ByVal permission As KeyValuePair(Of Integer, String), ByVal user As IManagedUserClass, ByVal pluginGuid As Guid,
                   ByVal parent As PermissionListViewItemViewModel, ByVal inRemove As Boolean)
        Me.Name = permission.Value
        Me.PluginFlag = permission.Key
        Me.Level = If(permission.Key = 0, 0, 1)
        _user = user
        Me.PluginGuid = pluginGuid
        Me.Parent = parent
        Me.InRemove = inRemove
        _bits = {-1, -1, -1, -1, -1}
    End Sub

    Public ReadOnly Property IsPlugin As Boolean
        Get
            Return _user IsNot Nothing
        End Get
    End Property

    ''' <summary>The class mask with this row's boxes applied (built-in rows).</summary>
    Public ReadOnly Property Permission As BigInteger
        Get
            Return _permission
        End Get
    End Property

    Public Property ExpandButtonVisibility As Windows.Visibility
        Get
            Return _expandButtonVisibility
        End Get
        Set(value As Windows.Visibility)
            SetProperty(_expandButtonVisibility, value, "ExpandButtonVisibility")
        End Set
    End Property

    Public ReadOnly Property CreateBit As Integer
        Get
            Return _bits(0)
        End Get
    End Property
    Public ReadOnly Property ReadBit As Integer
        Get
            Return _bits(1)
        End Get
    End Property
    Public ReadOnly Property UpdateBit As Integer
        Get
            Return _bits(2)
        End Get
    End Property
    Public ReadOnly Property DeleteBit As Integer
        Get
            Return _bits(3)
        End Get
    End Property
    Public ReadOnly Property ExecuteBit As Integer
        Get
            Return _bits(4)
        End Get
    End Property

    Public Property CreateChecked As Boolean
        Get
            Return GetBit(0)
        End Get
        Set(value As Boolean)
            SetBit(0, value, "CreateChecked")
        End Set
    End Property
    Public Property ReadChecked As Boolean
        Get
            Return GetBit(1)
        End Get
        Set(value As Boolean)
            SetBit(1, value, "ReadChecked")
        End Set
    End Property
    Public Property UpdateChecked As Boolean
        Get
            Return GetBit(2)
        End Get
        Set(value As Boolean)
            SetBit(2, value, "UpdateChecked")
        End Set
    End Property
    Public Property DeleteChecked As Boolean
        Get
            Return GetBit(3)
        End Get
        Set(value As Boolean)
            SetBit(3, value, "DeleteChecked")
        End Set
    End Property
    Public Property ExecuteChecked As Boolean
        Get
            Return GetBit(4)
        End Get
        Set(value As Boolean)
            SetBit(4, value, "ExecuteChecked")
        End Set
    End Property

    ''' <summary>
    ''' The plug-in Access box: the root row is any right on the plug-in, a custom row its flag.
    ''' </summary>
    Public Property AccessChecked As Boolean
        Get
            If _user Is Nothing OrElse _user.UserClassPluginPermssion Is Nothing Then Return False
            Dim mask As Long
            If Not _user.UserClassPluginPermssion.TryGetValue(PluginGuid, mask) Then Return False
            If PluginFlag = 0 Then Return mask <> 0
            Return (mask And PluginFlag) = PluginFlag
        End Get
        Set(value As Boolean)
            If _user Is Nothing OrElse value = AccessChecked Then Return
            If _user.UserClassPluginPermssion Is Nothing Then _user.UserClassPluginPermssion = New Dictionary(Of Guid, Long)
            Dim mask As Long
            _user.UserClassPluginPermssion.TryGetValue(PluginGuid, mask)
            If PluginFlag = 0 Then
                ' The root box grants read access or takes every right away.
                mask = If(value, mask Or 1, 0)
            ElseIf value Then
                mask = mask Or PluginFlag
            Else
                mask = mask And Not CLng(PluginFlag)
            End If
            _user.UserClassPluginPermssion(PluginGuid) = mask
            NotifyPropertyChanged("AccessChecked")
        End Set
    End Property

    Private Function GetBit(ByVal index As Integer) As Boolean
        If _bits(index) < 0 Then Return False
        Return Not (_permission And (BigInteger.One << _bits(index))).IsZero
    End Function

    Private Sub SetBit(ByVal index As Integer, ByVal value As Boolean, ByVal name As String)
        If _bits(index) < 0 OrElse GetBit(index) = value Then Return
        If value Then
            _permission = _permission Or (BigInteger.One << _bits(index))
        Else
            _permission = _permission And Not (BigInteger.One << _bits(index))
        End If
        NotifyPropertyChanged(name)
        NotifyPropertyChanged("Permission")
    End Sub

End Class
