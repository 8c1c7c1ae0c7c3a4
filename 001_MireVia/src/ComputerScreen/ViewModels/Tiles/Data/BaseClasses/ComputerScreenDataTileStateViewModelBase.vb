' Base class for the view models behind the computer screen's data tiles, each bound to one
' computer through GeneralComputerInfo and its ComputerId. On construction it subscribes to
' modification messages for Computer and ProbeConfig on the shared messaging service, and Dispose
' removes that subscription. When a matching message arrives, it re-raises PropertyChanged on the
' UI dispatcher for the properties marked with DataboundViewPropertyAttribute. ChangeContext
' switches the computer and calls Load, which wraps the derived class's SetProperties with the
' IsLoading flag. OnComputerContextRemoved clears a removed computer's entries from the
' dictionaries stored in fields marked with DataTileBackingFieldAttribute.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Controls.SearchMenu.Interfaces
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces

Namespace ComputerScreen.ViewModels.Tiles.Data.BaseClasses
    Public MustInherit Class ComputerScreenDataTileStateViewModelBase
        Inherits ViewModelBase
        Implements IComputerScreenDataTileStateViewModel, IDisposable, IExtendSearchables


#Region "Fields"
        Protected _objectId As Integer
        Protected _generalComputerInfo As Classes.GeneralComputerInfo
        Private _unitOfWorkFactory As IUnitOfWorkFactory
        Private _dialogService As Services.IDialogService
        ''' <summary>
        ''' Starts at construction time, so DataAge counts from when the instance was created until
        ''' DataAccessDate is set.
        ''' </summary>
        Private _dataAccessDate As DateTime = DateTime.Now
        Private _databoundViewProperties As IDictionary(Of String, DataboundViewPropertyAttribute)

        Private _isLoading As Boolean

        Private _extendedSearchResults As New List(Of ISearchableResult)

        ''' <summary>
        ''' Set only after Load finishes inside ChangeContext, and cleared when the context switches
        ''' to a different GeneralComputerInfo instance.
        ''' </summary>
        Private _currentComputerDataLoaded As Boolean

        ''' <summary>
        ''' Kept per instance. It is filled once, from this instance's marked fields, when it
        ''' first handles a computer removal, and later calls reuse that list.
        ''' </summary>
        Private _backingFields As IList(Of System.Collections.IDictionary)

#End Region

#Region "Properties"

        Public ReadOnly Property ObjectId As Integer
            Get
                Return _objectId
            End Get
        End Property

        Public ReadOnly Property GeneralComputerInfo As Classes.GeneralComputerInfo Implements IComputerScreenDataTileStateViewModel.GeneralComputerInfo
            Get
                Return _generalComputerInfo
            End Get
        End Property

        Public ReadOnly Property UnitOfWorkFactory As IUnitOfWorkFactory Implements IComputerScreenDataTileStateViewModel.UnitOfWorkFactory
            Get
                Return _unitOfWorkFactory
            End Get
        End Property

        Public ReadOnly Property DialogService As Services.IDialogService Implements IComputerScreenDataTileStateViewModel.DialogService
            Get
                Return _dialogService
            End Get
        End Property

        Public ReadOnly Property MessagingService As IMessagingService Implements IComputerScreenDataTileStateViewModel.MessagingService
            Get
                Return Global.MireVia.MessagingService.MessagingService.Instance
            End Get
        End Property

        Public Property DataAccessDate As DateTime
            Get
                Return _dataAccessDate
            End Get
            Set(ByVal value As DateTime)
                _dataAccessDate = value
                ' DataAge is computed from this value, so it is told to refresh whenever the date
                ' changes.
                Me.NotifyPropertyChanged("DataAge")
            End Set
        End Property

        Public ReadOnly Property DataAge As String Implements IComputerScreenDataTileStateViewModel.DataAge
            Get
                Dim ageText As String
                ' Math.Abs makes a future date count the same as a past one, and Math.Floor rounds
                ' down. For example, 90 seconds gives 1.5 minutes, which becomes 1 and shows "1
                ' minute". Anything under a minute gives an empty string.
                Dim minutes = Convert.ToInt32(Math.Floor(Math.Abs(DataAccessDate.Subtract(DateTime.Now).TotalMinutes)))

                Select Case minutes
                    Case 0
                        ageText = String.Empty
                    Case 1
                        ageText = "1 minute"
                    Case Else
                        ageText = $"{minutes} minutes"
                End Select

                Return ageText
            End Get
        End Property

        Public Overridable ReadOnly Property DataboundViewProperties As IDictionary(Of String, DataboundViewPropertyAttribute) Implements IComputerScreenDataTileStateViewModel.DataboundViewProperties
            Get
                ' Built lazily and cached for the instance's lifetime. Because it reflects over
                ' the runtime type, properties declared in derived classes are included.
                If _databoundViewProperties Is Nothing Then

                    _databoundViewProperties = New Dictionary(Of String, DataboundViewPropertyAttribute)

                    For Each propInfo As PropertyInfo In Me.GetType.GetProperties
                        Dim customAttributes = DirectCast(propInfo.GetCustomAttributes(GetType(DataboundViewPropertyAttribute), False), IEnumerable(Of DataboundViewPropertyAttribute))
                        ' A property is added only when exactly one DataboundViewPropertyAttribute
                        ' is found on it. The key is the property name, which is then used
                        ' directly in PropertyChanged notifications.
                        If customAttributes.Count = 1 Then
                            _databoundViewProperties.Add(propInfo.Name, customAttributes.First)
                        End If
                    Next

                End If

                Return _databoundViewProperties
            End Get
        End Property

        Protected ReadOnly Property Depot As ModelDepot Implements IComputerScreenDataTileStateViewModel.Depot
            Get
                Return ModelDepot.Instance
            End Get
        End Property

        Public Property IsLoading As Boolean Implements IComputerScreenDataTileStateViewModel.IsLoading
            Get
                Return _isLoading
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_isLoading, value, "IsLoading")
            End Set
        End Property

        Public Overridable ReadOnly Property RefreshCommand As System.Windows.Input.ICommand Implements IComputerScreenDataTileStateViewModel.RefreshCommand
            Get
                ' Returns no command by default, so a tile has no refresh action unless a derived
                ' class overrides this.
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property ExtendedSearchResults As List(Of ISearchableResult) Implements IExtendSearchables.ExtendedSearchResults
            Get
                Return _extendedSearchResults
            End Get
        End Property
#End Region

#Region "Constructor"

        Public Sub New(ByVal GeneralComputerInfo As Classes.GeneralComputerInfo, ByVal unitOfWorkFactory As IUnitOfWorkFactory, ByVal dialogService As Services.IDialogService)
            _generalComputerInfo = GeneralComputerInfo
            _objectId = GeneralComputerInfo.ComputerId
            _unitOfWorkFactory = unitOfWorkFactory
            _dialogService = dialogService

            ' The messaging service is a process-wide singleton, so this instance keeps receiving
            ' messages until Dispose deregisters it.
            MessagingService.Register(Of ModelModifiedEventMessage(Of Computer))(Me, Nothing, AddressOf Me.HandleComputerModifiedMessage)
            MessagingService.Register(Of ModelModifiedEventMessage(Of ProbeConfig))(Me, Nothing, AddressOf Me.HandleProbeConfigModifiedMessage)
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Empty hook for periodic work. Derived tiles override it as needed.
        ''' </summary>
        Public Overridable Sub Tick() Implements IComputerScreenDataTileStateViewModel.Tick

        End Sub

        Protected Function GetUnitOfWork() As IUnitOfWork
            Return Me.UnitOfWorkFactory.CreateUnitOfWork
        End Function

        Protected Overridable Sub NotifyViewPropertiesChanged() Implements IComputerScreenDataTileStateViewModel.NotifyViewPropertiesChanged
            For Each propName As String In Me.DataboundViewProperties.Keys
                ' Properties without a DependentType are treated as general view properties. Those
                ' with a DependentType are refreshed only by the generic overload.
                If Me.DataboundViewProperties(propName).DependentType Is Nothing Then
                    ' BeginInvoke queues the notification and returns immediately, so callers on
                    ' worker threads do not block. The handlers run later on the UI thread.
                    Me.GetUIThread.BeginInvoke(Sub() Me.NotifyPropertyChanged(propName))
                End If
            Next
        End Sub

        Protected Overridable Sub NotifyViewPropertiesChanged(Of T)() Implements IComputerScreenDataTileStateViewModel.NotifyViewPropertiesChanged
            For Each propName As String In Me.DataboundViewProperties.Keys
                ' Compares by exact type identity, so a property tied to ProbeConfig is skipped
                ' when T is Computer.
                If Me.DataboundViewProperties(propName).DependentType Is GetType(T) Then
                    Me.GetUIThread.BeginInvoke(Sub() Me.NotifyPropertyChanged(propName))
                End If
            Next
        End Sub

        Protected Overridable Sub NotifyAllPropertiesChanged()
            For Each propName As String In Me.DataboundViewProperties.Keys
                Me.GetUIThread.BeginInvoke(Sub() Me.NotifyPropertyChanged(propName))
            Next
        End Sub

        Private Sub BuildBackingFieldCollection()
            ' Reads the non-public instance fields of the runtime type. A marked field whose value
            ' is not an IDictionary makes DirectCast throw. A marked field holding Nothing is
            ' still added, and the removal loop skips it.
            For Each field As FieldInfo In Me.GetType.GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                If field.GetCustomAttribute(Of DataTileBackingFieldAttribute) IsNot Nothing Then
                    _backingFields.Add(DirectCast(field.GetValue(Me), System.Collections.IDictionary))
                End If
            Next
        End Sub

        Public Function GetUIThread() As System.Windows.Threading.Dispatcher Implements IComputerScreenDataTileStateViewModel.GetUIThread
            ' Always the dispatcher of the running WPF application, whichever instance asks for
            ' it.
            Return System.Windows.Application.Current.Dispatcher
        End Function

        Protected Overridable Sub HandleComputerModifiedMessage(ByVal message As ModelModifiedEventMessage(Of Computer))
            ' A Static local in an instance method is kept per instance. The check runs on the
            ' first message only, and its result is reused for every later message.
            Static hasComputerDependentProp As Boolean = Me.DataboundViewProperties.Values.Any(Function(v) v.DependentType = GetType(Computer))
            ' The message is acted on only when it concerns this tile's computer, at least one
            ' property depends on Computer, and no Load is in progress. Messages that arrive
            ' during a Load are dropped.
            If message.ObjectId = Me.ObjectId AndAlso hasComputerDependentProp AndAlso Not Me.IsLoading Then
                Me.NotifyViewPropertiesChanged(Of Computer)()
            End If

        End Sub

        Protected Overridable Sub HandleProbeConfigModifiedMessage(ByVal message As ModelModifiedEventMessage(Of ProbeConfig))
            ' Same per-instance, evaluate-once rule as the Computer handler, here for properties
            ' that depend on ProbeConfig.
            Static hasProbeConfigDependentProp As Boolean = Me.DataboundViewProperties.Values.Any(Function(v) v.DependentType = GetType(ProbeConfig))
            If message.ObjectId = Me.ObjectId AndAlso hasProbeConfigDependentProp AndAlso Not Me.IsLoading Then
                Me.NotifyViewPropertiesChanged(Of ProbeConfig)()
            End If
        End Sub

#End Region

#Region "IDisposable Support"

        Private disposedValue As Boolean

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Deregistration is all the cleanup this method does, and it runs whatever the
            ' disposing argument is.
            Me.MessagingService.Deregister(Me)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
        End Sub

#End Region

        Public Overridable Async Function ChangeContext(ByVal generalComputerInfo As Classes.GeneralComputerInfo) As Task Implements IComputerScreenDataTileStateViewModel.ChangeContext
            ' This is a reference comparison. Passing the same GeneralComputerInfo object keeps
            ' the current state, while a different object with the same ComputerId still resets
            ' it.
            If Not Me._generalComputerInfo Is generalComputerInfo Then
                _objectId = generalComputerInfo.ComputerId
                _generalComputerInfo = generalComputerInfo
                _currentComputerDataLoaded = False
                Me.NotifyPropertyChanged("GeneralComputerInfo")
            End If

            ' If the same info object is passed again after a successful load, nothing happens. If
            ' an earlier Load threw, the flag stayed False, so this call retries the load.
            If Not Me._currentComputerDataLoaded Then
                Await Me.Load()
                Me._currentComputerDataLoaded = True
            End If
        End Function

        ''' <summary>
        ''' Dictionaries are looked up by the integer computerId, so backing fields must be keyed by
        ''' computer id for their entries to be removed.
        ''' </summary>
        Protected Overridable Async Function OnComputerContextRemoved(ByVal computerId As Integer) As Task Implements IComputerScreenDataTileStateViewModel.OnComputerContextRemoved
            ' The field list is built once, on a thread-pool thread, and reused for every later
            ' removal. The list is created before the scan so that BuildBackingFieldCollection has
            ' something to add to.
            If _backingFields Is Nothing Then
                _backingFields = New List(Of System.Collections.IDictionary)
                Await Task.Run(Sub() Me.BuildBackingFieldCollection())
            End If

            For Each dic As System.Collections.IDictionary In _backingFields
                If dic IsNot Nothing Then
                    If dic.Contains(computerId) Then
                        dic.Remove(computerId)
                    End If
                End If
            Next
        End Function

        Protected Async Function Load(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task Implements IComputerScreenDataTileStateViewModel.Load
            ' Writes the field and raises the notification directly rather than through the
            ' setter, so a Load nested in another Load does not notify twice.
            If Not Me.IsLoading Then
                Me._isLoading = True
                Me.NotifyPropertyChanged("IsLoading")
            End If

            ' Awaits a no-op posted to the UI thread at Render priority. This gives the UI a
            ' dispatcher pass, so the loading state can show before SetProperties runs.
            Await AsyncHelpers.ExecuteOnUiThreadAsync(Sub()
                                                      End Sub, AsyncHelpers.DispatcherPriority.Render)

            Await Me.SetProperties(getNewData, ignoreThrottle)

            ' This reset is skipped if SetProperties throws, which leaves IsLoading True and
            ' blocks the message handlers until a later Load completes.
            Me._isLoading = False
            Me.NotifyPropertyChanged("IsLoading")
        End Function

        ''' <summary>
        ''' Derived tiles fetch and assign their data here. The two flags are passed through from
        ''' Load unchanged.
        ''' </summary>
        Protected MustOverride Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task Implements IComputerScreenDataTileStateViewModel.SetProperties
    End Class
End Namespace
