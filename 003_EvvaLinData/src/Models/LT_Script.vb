' Entity mapped to the lt_scripts table, holding one script row: its key and folder, name and
' notes, two permission strings, several nullable integer columns, two binary payloads, a version,
' a GUID kept as text, flags, parameters and a last-change stamp. Every property reads and writes
' its private backing field with no validation or conversion. Whatever the caller or data layer
' assigns is exactly what gets saved.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
''' <summary>
''' The Table attribute fixes the mapping to lt_scripts instead of a table name derived by
''' convention from the class name.
''' </summary>
<Table("lt_scripts")>
Public Class LT_Script
    ''' <summary>
    ''' ScriptId is the single integer primary key, which the framework's conventions normally treat
    ''' as store-generated, so it need not be set before an insert.
    ''' </summary>
    <Key()>
    Public Property ScriptId As Integer
        Get
            Return _ScriptId
        End Get
        Set(value As Integer)
            _ScriptId = value
        End Set
    End Property

    ''' <summary>
    ''' Each backing field follows its property; the property adds nothing on top of the field, so
    ''' the stored value and the returned value are always the same.
    ''' </summary>
    Private _ScriptId As Integer

    ''' <summary>
    ''' FolderId is non-nullable, so a script that was never given a folder is saved with 0, not
    ''' NULL.
    ''' </summary>
    Public Property FolderId As Integer
        Get
            Return _FolderId
        End Get
        Set(value As Integer)
            _FolderId = value
        End Set
    End Property

    Private _FolderId As Integer

    Public Property ScriptName As String
        Get
            Return _ScriptName
        End Get
        Set(value As String)
            _ScriptName = value
        End Set
    End Property

    Private _ScriptName As String

    Public Property ScriptNotes As String
        Get
            Return _ScriptNotes
        End Get
        Set(value As String)
            _ScriptNotes = value
        End Set
    End Property

    Private _ScriptNotes As String

    ''' <summary>
    ''' Permission and EditPermission are free-form strings; nothing in this class parses or checks
    ''' them.
    ''' </summary>
    Public Property Permission As String
        Get
            Return _Permission
        End Get
        Set(value As String)
            _Permission = value
        End Set
    End Property

    Private _Permission As String

    Public Property EditPermission As String
        Get
            Return _EditPermission
        End Get
        Set(value As String)
            _EditPermission = value
        End Set
    End Property

    Private _EditPermission As String

    ''' <summary>
    ''' The four ...Script columns are Integer? so a database NULL comes back as Nothing; callers
    ''' must test HasValue before reading Value, or an exception is thrown.
    ''' </summary>
    Public Property ComputerScript As Integer?
        Get
            Return _ComputerScript
        End Get
        Set(value As Integer?)
            _ComputerScript = value
        End Set
    End Property

    Private _ComputerScript As Integer?

    Public Property LocationScript As Integer?
        Get
            Return _LocationScript
        End Get
        Set(value As Integer?)
            _LocationScript = value
        End Set
    End Property

    Private _LocationScript As Integer?

    Public Property MaintenanceScript As Integer?
        Get
            Return _MaintenanceScript
        End Get
        Set(value As Integer?)
            _MaintenanceScript = value
        End Set
    End Property

    Private _MaintenanceScript As Integer?

    Public Property FunctionScript As Integer?
        Get
            Return _FunctionScript
        End Get
        Set(value As Integer?)
            _FunctionScript = value
        End Set
    End Property

    Private _FunctionScript As Integer?

    ''' <summary>
    ''' Arrays are reference types and the getter returns the field itself, so changing an element
    ''' of the returned array changes the entity's data without going through the setter.
    ''' </summary>
    Public Property LicenseData As Byte()
        Get
            Return _LicenseData
        End Get
        Set(value As Byte())
            _LicenseData = value
        End Set
    End Property

    Private _LicenseData As Byte()

    Public Property ScriptData As Byte()
        Get
            Return _ScriptData
        End Get
        Set(value As Byte())
            _ScriptData = value
        End Set
    End Property

    Private _ScriptData As Byte()

    Public Property ScriptVersion As Integer?
        Get
            Return _ScriptVersion
        End Get
        Set(value As Integer?)
            _ScriptVersion = value
        End Set
    End Property

    Private _ScriptVersion As Integer?

    ''' <summary>
    ''' The GUID is held as a String, so its format is not checked here.
    ''' </summary>
    Public Property ScriptGuid As String
        Get
            Return _ScriptGuid
        End Get
        Set(value As String)
            _ScriptGuid = value
        End Set
    End Property

    Private _ScriptGuid As String

    ''' <summary>
    ''' ScriptFlags is nullable, so Nothing (a NULL column) is a distinct state from 0.
    ''' </summary>
    Public Property ScriptFlags As Integer?
        Get
            Return _ScriptFlags
        End Get
        Set(value As Integer?)
            _ScriptFlags = value
        End Set
    End Property

    Private _ScriptFlags As Integer?

    Public Property Parameters As String
        Get
            Return _Parameters
        End Get
        Set(value As String)
            _Parameters = value
        End Set
    End Property

    Private _Parameters As String

    Public Property Last_User As String
        Get
            Return _Last_User
        End Get
        Set(value As String)
            _Last_User = value
        End Set
    End Property

    Private _Last_User As String

    ''' <summary>
    ''' Last_Date is a non-nullable DateTime, so a new instance holds DateTime.MinValue until it is
    ''' set, and its Kind is kept exactly as assigned.
    ''' </summary>
    Public Property Last_Date As DateTime
        Get
            Return _Last_Date
        End Get
        Set(value As DateTime)
            _Last_Date = value
        End Set
    End Property

    Private _Last_Date As DateTime
End Class
End Namespace
