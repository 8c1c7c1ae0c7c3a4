' Carries one auto-startup record: its ids, name, definition, value, file name, location, location
' and removal kinds, last date and owning computer id. It also makes the record searchable through
' ISearchEngineItem. There is no constructor, so every field starts at its type default and is
' filled through the property setters. Each setter only stores the value, with no validation or
' change notification. Search sees only the Value property, because SearchString returns Value.
Imports EvvaLinCommon.ManagedEnums

Namespace ComputerScreen.ViewModels
  Public Class AutoStartupViewModel
    Inherits IxbeDor.ViewModelBase
    Implements ComputerScreen.Interfaces.ISearchEngineItem

    Private _AutoStartId As Int32
    Public Property AutoStartId As Int32
      Get
        Return _AutoStartId
      End Get
      Set(ByVal value As Int32)
        _AutoStartId = value
      End Set
    End Property

    Private _AutoDefId As Int32
    Public Property AutoDefId As Int32
      Get
        Return _AutoDefId
      End Get
      Set(ByVal value As Int32)
        _AutoDefId = value
      End Set
    End Property

    Private _Name As String
    Public Property Name As String
      Get
        Return _Name
      End Get
      Set(ByVal value As String)
        _Name = value
      End Set
    End Property

    Private _Definition As String
    Public Property Definition As String
      Get
        Return _Definition
      End Get
      Set(ByVal value As String)
        _Definition = value
      End Set
    End Property

    ''' <summary>
    ''' Value also feeds SearchString, so whatever is stored here is the only text a search can
    ''' match for this item.
    ''' </summary>
    Private _Value As String
    Public Property Value As String
      Get
        Return _Value
      End Get
      Set(ByVal value As String)
        _Value = value
      End Set
    End Property

    Private _FileName As String
    Public Property FileName As String
      Get
        Return _FileName
      End Get
      Set(ByVal value As String)
        _FileName = value
      End Set
    End Property

    Private _Location As String
    Public Property Location As String
      Get
        Return _Location
      End Get
      Set(ByVal value As String)
        _Location = value
      End Set
    End Property

    ''' <summary>
    ''' Until it is set, this holds the enum's zero value, and the same goes for RemovalType below.
    ''' </summary>
    Private _LocationType As AutoStartupLocationType
    Public Property LocationType As AutoStartupLocationType
      Get
        Return _LocationType
      End Get
      Set(ByVal value As AutoStartupLocationType)
        _LocationType = value
      End Set
    End Property

    Private _RemovalType As AutoStartupRemovalType
    Public Property RemovalType As AutoStartupRemovalType
      Get
        Return _RemovalType
      End Get
      Set(ByVal value As AutoStartupRemovalType)
        _RemovalType = value
      End Set
    End Property

    ''' <summary>
    ''' Stays at Date.MinValue until it is set, so readers cannot tell an unset date from a real one
    ''' by its type alone.
    ''' </summary>
    Private _LastDate As Date
    Public Property LastDate As Date
      Get
        Return _LastDate
      End Get
      Set(ByVal value As Date)
        _LastDate = value
      End Set
    End Property

    ''' <summary>
    ''' A value of 0 means no computer has been assigned yet, since nothing sets it at construction.
    ''' </summary>
    Private _ComputerId As Int32
    Public Property ComputerId As Int32
      Get
        Return _ComputerId
      End Get
      Set(ByVal value As Int32)
        _ComputerId = value
      End Set
    End Property

    ''' <summary>
    ''' Returns the Value property rather than Name or FileName. If Value is Nothing, the search
    ''' engine receives Nothing for this item, so its handling of a null search string applies.
    ''' </summary>
    ReadOnly Property SearchString As String Implements Interfaces.ISearchEngineItem.SearchString
      Get
        Return Value
      End Get
    End Property
  End Class
End Namespace
