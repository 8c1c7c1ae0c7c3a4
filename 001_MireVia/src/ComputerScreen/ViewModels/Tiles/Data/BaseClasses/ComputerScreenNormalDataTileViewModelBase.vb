' Base class for the normal-size view of a data tile. A timer Tick reloads data at most once every
' 300 seconds and refreshes DataAge on every tick, while RefreshCommand starts a load on demand. A
' one-slot SemaphoreSlim makes ticks run one at a time, so the age check, the DataAccessDate
' update and the load never interleave. The helper functions build column aliases of the form
' property.column.guid, used both in query specifiers and to read values back from the resulting
' DataRow. Subclasses override QueryAppensions and SetPropertyValueByName, whose base versions
' return Nothing and do nothing.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports System.Windows.Input
Imports System.Threading
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Helpers
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.Models
Imports MireVia.ComputerScreen.Temporary
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal
Imports System

Namespace ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Public MustInherit Class ComputerScreenNormalDataTileViewModelBase
	Inherits ComputerScreenDataTileStateViewModelBase
	Implements IComputerScreenNormalDataTileViewModel


	#Region "Fields"

    Dim _initialLoad As Boolean

    Private _refreshCommand As ICommand
    ''' <summary>
    ''' Created with one slot, so a tick that arrives while another is still loading waits for it
    ''' instead of starting a second load.
    ''' </summary>
    Private _dataAccessDateLock As SemaphoreSlim

#End Region

	#Region "State Properties"

    Public Overridable ReadOnly Property QueryAppensions As IEnumerable(Of String) Implements  IComputerScreenNormalDataTileViewModel.QueryAppensions
        Get
            Return Nothing
        End Get
    End Property

    Public Property InitialLoad As Boolean Implements  IComputerScreenNormalDataTileViewModel.InitialLoad
        Get
            Return _initialLoad
        End Get
	    Set(value As Boolean)
            _initialLoad = value
            ' Only a set to False raises change notification for every property, so bindings
            ' re-read all values; setting True raises nothing.
            If value = False  Then
                NotifyAllPropertiesChanged()
            End If
        End Set
    End Property

	#End Region

	#Region "Data Properties"

    Public Overridable Shadows ReadOnly Property RefreshCommand As ICommand
        Get
            Return _refreshCommand
        End Get
    End Property
    Public Overridable Sub SetPropertyValueByName(PropertyName As String, DataTable As DataTable) Implements  IComputerScreenNormalDataTileViewModel.SetPropertyValueByName
    End Sub

    Private Sub ChangeType(ByRef value As Object, desiredtype As Type)
        ' Nullable(Of T) is unwrapped to T because Convert.ChangeType cannot target a nullable
        ' type. For example, "5" with Nullable(Of Integer) becomes the Integer 5, which is written
        ' back through ByRef.
        Dim underlyingType As Type = (If(IsNullableType(desiredtype), Nullable.GetUnderlyingType(desiredtype), desiredtype))
        value = Convert.ChangeType(value, underlyingType)
    End Sub

    Private Function IsNullableType(type As Type) As Boolean
        Return type.IsGenericType AndAlso type.GetGenericTypeDefinition().Equals(GetType(Nullable(Of )))
    End Function
	#End Region


#Region "Constructor"
    Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
        MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        _refreshCommand = New RelayCommand(New Action(Of Object)(AddressOf RefreshAction))
        _dataAccessDateLock = New SemaphoreSlim(initialCount:=1)
    End Sub

#End Region

    ''' <summary>
    ''' This is an Async Sub, so the command returns at the first Await and its caller can neither
    ''' await nor catch the load.
    ''' </summary>
    Private Async Sub RefreshAction(param As Object)
        Await Load(True, True)
    End Sub


    <ToDo("Don't use date subtraction")>
    Public Overrides Async Sub Tick()
        Await _dataAccessDateLock.WaitAsync()
        ' The Finally block releases the slot even when Load throws, so a failed load does not
        ' block later ticks.
        Try
        'Load new data only if the date delta is more than 5 minutes
        If (DateTime.Now.Subtract(DataAccessDate).TotalSeconds > 300) Then
            ' The timestamp is set before Load runs, so a slow or failing load is not retried on
            ' the next tick. With the last access at t, a tick at t+299 s skips the load and a
            ' tick at t+301 s loads.
            DataAccessDate = DateTime.Now
            Await Load(True)
        End If
        ' Raised on every tick, whether or not a load ran, so the displayed age keeps advancing.
        NotifyPropertyChanged(NameOf(DataAge))

        Finally
        _dataAccessDateLock.Release()
        End Try
    End Sub

    ''' <summary>
    ''' When ColumnName is given, the result is propertyName.ColumnName.guid. When it is not, the
    ''' result is propertyName.guid if guid differs from Nothing, and Nothing otherwise. For
    ''' example, ("Disk", g, "Size") gives "Disk.Size.g".
    ''' </summary>
    Protected Function FullColumnName(propertyName As String, guid As Guid, Optional ColumnName As String = Nothing) As String
        Dim fullColumn As String = Nothing
        If ColumnName IsNot Nothing Then fullColumn = $"{propertyName}.{ColumnName}.{guid.ToString()}"
        If guid <> Nothing AndAlso ColumnName Is Nothing Then fullColumn = $"{propertyName}.{guid.ToString()}"
        Return fullColumn
    End Function

    ''' <summary>
    ''' Produces a specifier such as `Size` AS `Disk.Size.g`, so the query returns the column under
    ''' the same alias that GetColumnValue later looks up.
    ''' </summary>
    Protected Function QueryAppensionFieldAsSpecifier(PropertyName As String, guid As Guid, ColumnName As String) As String
        Dim fullColumn = FullColumnName(PropertyName, guid, ColumnName)
        Return $"`{ColumnName}` AS `{fullColumn}`"
    End Function

    ''' <summary>
    ''' Rebuilds the alias from the same three parts. The DataRow indexer throws ArgumentException
    ''' if the row's table has no column with that name.
    ''' </summary>
    Protected Function GetColumnValue(Row As DataRow, PropertyName As String, ColumnName As String, DataTileGuid As Guid) As Object
        Dim fullColumn = FullColumnName(PropertyName, DataTileGuid, ColumnName)
        Return Row(fullColumn)
    End Function

End Class

End Namespace
