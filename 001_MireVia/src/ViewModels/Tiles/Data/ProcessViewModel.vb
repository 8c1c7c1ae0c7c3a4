' Holds one process's figures for a tile as read/write properties. Each property passes values
' straight to and from its own backing field, with no checks, conversions or change notifications,
' so a caller always gets back exactly what was last set.
Imports EvvaLinCommon.ManagedEnums
Imports System

Namespace ViewModels.Tiles.Data
Public Class ProcessViewModel

#Region " Fields "
    Dim _ProcessId As Long
    ''' <summary>
    ''' Kept apart from _ProcessId and never synchronized with it, so setting one property leaves
    ''' the other unchanged.
    ''' </summary>
    Dim _ProcId As Integer
    Dim _ProcessName As String
    ''' <summary>
    ''' No range is enforced, so any Integer is stored as given.
    ''' </summary>
    Dim _CPUPercent As Integer
    Dim _MemoryUsage As Long
    Dim _LockDown As Boolean
    Dim _Classification As ProcessClassification
#End Region

#Region " Properties "
    Public Property ProcessId As Long
        Get
            Return _ProcessId
        End Get
        Set(value As Long)
            _ProcessId = value
        End Set
    End Property
    Public Property ProcId As Integer
        Get
            Return _ProcId
        End Get
        Set(value As Integer)
            _ProcId = value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing until a name has been set.
    ''' </summary>
    Public Property ProcessName As String
        Get
            Return _ProcessName
        End Get
        Set(value As String)
            _ProcessName = value
        End Set
    End Property
    Public Property CPUPercent As Integer
        Get
            Return _CPUPercent
        End Get
        Set(value As Integer)
            _CPUPercent = value
        End Set
    End Property
    Public Property MemoryUsage As Long
        Get
            Return _MemoryUsage
        End Get
        Set(value As Long)
            _MemoryUsage = value
        End Set
    End Property
    Public Property LockDown As Boolean
        Get
            Return _LockDown
        End Get
        Set(value As Boolean)
            _LockDown = value
        End Set
    End Property
    Public Property Classification As ProcessClassification
        Get
            Return _Classification
        End Get
        Set(value As ProcessClassification)
            _Classification = value
        End Set
    End Property
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves every field at its default: numbers at zero, LockDown False, ProcessName Nothing, and
    ''' Classification at the enum's zero value.
    ''' </summary>
    Public Sub New()
    End Sub
#End Region

End Class
End Namespace
