' Defines a generic base class whose subclasses supply entity search, lookup by ID and row
' building, and hands these to a drop-down form through an adapter. GetDataOperations binds a form
' to this config by creating a DataOperations instance. The form then gets async search and by-ID
' delegates that call the subclass's SearchAsync and ForIDAsync, log any exception and rethrow it.
' Populating the drop-down turns the selected entity into a row, or into the empty-set row when
' the subclass reports no value.
Imports LT.Services
Imports MireVia.ViewUtils

Public MustInherit Class ContextDropDownConfig(Of EntityType As Class)

    Protected MustOverride Function SearchAsync(ByVal searchString As String, ByVal maxResults As Integer) As Task(Of List(Of EntityType))
    Protected MustOverride Function ForIDAsync(ByVal id As Integer) As Task(Of EntityType)
    Protected MustOverride Function HasValue(ByVal entity As EntityType) As Boolean
    Protected MustOverride Function EntityID(ByVal entity As EntityType) As Integer
    Protected MustOverride Function EntityName(ByVal entity As EntityType) As String
    Protected MustOverride Function EmptySetRow() As DToken
    Protected MustOverride Function EntityRow(ByVal entity As EntityType) As DToken

    Private searchCache As List(Of EntityType) = New List(Of EntityType)()
    Private searchCacheExpiryUnsafe As DateTime? = Nothing
    Private searchCacheString As String = Nothing

    ''' <summary>
    ''' Each call creates a new adapter, but all adapters from this config share the same instance,
    ''' so any state a subclass keeps is shared among them.
    ''' </summary>
    Public Function GetDataOperations(ByVal contextDropDown As frmContextDropDown) As ContextDropDown.IDataOperations
        Return New DataOperations(contextDropDown, Me)
    End Function

    Protected Class DataOperations : Implements ContextDropDown.IDataOperations

        Private Shared ReadOnly Log As NLog.Logger = NLog.LogManager.GetCurrentClassLogger()

        Private ReadOnly contextDropDown As frmContextDropDown
        Private ReadOnly config As ContextDropDownConfig(Of EntityType)

        Public Sub New(ByVal contextDropDown As frmContextDropDown,
                       ByVal config As ContextDropDownConfig(Of EntityType))
            Me.contextDropDown = contextDropDown
            Me.config = config
        End Sub

        ''' <summary>
        ''' The returned delegate captures limit, so every search through it uses the same maximum
        ''' result count. Failures are logged and rethrown, so the caller still sees the exception.
        ''' </summary>
        Public Function GetSearchFunc(ByVal limit As Integer) As ContextDropDown.SearchFuncAsync Implements ContextDropDown.IDataOperations.GetSearchFunc
            Return Async Function(searchString)
                       Try
                           Return Await config.SearchAsync(searchString, limit)
                       Catch ex As Exception
                           Log.Error("Failure in UI search function", ex)
                           Throw
                       End Try
                   End Function
        End Function

        ''' <summary>
        ''' Wraps the by-ID lookup in the same log-and-rethrow handling as the search delegate.
        ''' </summary>
        Public Function GetForIDFunc() As ContextDropDown.ForIDFuncAsync Implements ContextDropDown.IDataOperations.GetForIDFunc
            Return Async Function(id)
                       Try
                           Return Await config.ForIDAsync(id)
                       Catch ex As Exception
                           Log.Error("Failure in UI forID function", ex)
                           Throw
                       End Try
                   End Function
        End Function

        ''' <summary>
        ''' Calls SearchAsync directly, so unlike the GetSearchFunc delegate, failures are not
        ''' logged here.
        ''' </summary>
        Public Function Search(ByVal searchString As String, ByVal limit As Integer) As Task(Of List(Of EntityType))
            Return config.SearchAsync(searchString, limit)
        End Function

        Public Sub PopulateDropDown(selectedValue As EntityType) Implements ContextDropDown.IDataOperations.PopulateDropDown
            ' When HasValue returns False, EmptySetRow is shown, so EntityRow is only called for
            ' entities the subclass accepts as having a value.
            contextDropDown.PopulateDropDown(If(config.HasValue(selectedValue), config.EntityRow(selectedValue), config.EmptySetRow()))
        End Sub

        ''' <summary>
        ''' Only the exception's message is shown; it is not logged or rethrown here.
        ''' </summary>
        Public Sub HandleFailure(exception As Exception) Implements ContextDropDown.IDataOperations.HandleFailure
            ViewUtils.showerror(exception.Message)
        End Sub
    End Class
End Class
