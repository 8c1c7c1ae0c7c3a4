' Shows the extra data fields of the current object in a maximized tile, grouped into sections,
' and lets the user edit, save, undo or reset each field. SetProperties loads the field view
' models into a cache keyed by ObjectId. Sections builds and caches sorted section items whose
' command sets CurrentSection, and CurrentExtraDataFields filters the cached fields by that
' section. MarkDirtyCommand records edited definition ids in PendingChanges, which enables Save;
' Save, Undo and Reset remove ids and recompute IsSaveEnabled. The _resetting flag makes
' MarkDirtyAction ignore calls while ResetAction writes values back.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Linq
Imports System.Windows.Controls
Imports System.Windows.Input
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports IxbeDor
Imports IxbeDor.Services.WindowService
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports IxbeDor.Services.WindowService.Templates.ViewModels
Imports MireVia.Classes.ExtraField
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Services
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.Localization
Imports MireVia.MessagingService.InternalCommands.ExtraField
Imports MireVia.ModularInfrastructure.Events
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Services
Imports IxbeDor.Controls
Imports IxbeDor.Classes
Imports MireVia.ComputerScreen.Attributes

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Public Class ExtraDataFieldsMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase

#Region "Private Variables"

        ''' <summary>
        ''' Holds the definition ids of fields edited but not yet saved, each id at most once, and
        ''' its count decides IsSaveEnabled.
        ''' </summary>
        Private Property PendingChanges As New List(Of Integer)
        Private ReadOnly _windowService As IWindowService = New WindowService
        Private _currentSection As String
#End Region

#Region "Constructors"

        ''' <summary>
        ''' Constructor - All parameters will normally be resolved by the container directly (Either StructureMap or XAML).
        ''' </summary>
        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

#End Region

#Region "View Properties"

#Region "Backing Fields"
        ''' <summary>
        ''' Field lists are cached per ObjectId, so returning to an object reuses its list;
        ''' SetProperties replaces an entry only when getNewData is True.
        ''' </summary>
        <DataTileBackingField> Private _extraDataFields As IDictionary(Of Integer, IList(Of ExtraFieldViewModel)) = New Dictionary(Of Integer, IList(Of ExtraFieldViewModel))
        ''' <summary>
        ''' Section items are cached per ObjectId on the first read of Sections and are not rebuilt
        ''' when SetProperties reloads the fields.
        ''' </summary>
        <DataTileBackingField> Private _sections As IDictionary(Of Integer, IEnumerable(Of LTTreeNavItem)) = New Dictionary(Of Integer, IEnumerable(Of LTTreeNavItem))

#End Region
#Region "Utility Properties"
        Public Property CurrentSection As String
            Get
                Return _currentSection
            End Get
            Set(value As String)
                SetProperty(_currentSection, value)
            End Set
        End Property
        Private ReadOnly Property ExtraDataFields As IList(Of ExtraFieldViewModel)
            Get
                ' Nothing here means the current object's fields are not loaded yet, and every
                ' caller checks for it.
                If _extraDataFields.ContainsKey(ObjectId) Then
                    Return _extraDataFields(ObjectId)
                End If
                Return Nothing
            End Get
        End Property
        <DataboundViewProperty> 
        Public ReadOnly Property Sections As IEnumerable(Of LTTreeNavItem)
            Get
                If _sections.ContainsKey(ObjectId) Then
                    Return _sections(ObjectId)
                End If
                ' Returning before anything is cached lets a later read, after loading, build the
                ' sections.
                If ExtraDataFields Is Nothing Then Return Nothing
                ' Example: fields in sections "B", "A", "B" give two items, "A" then "B", each
                ' passing its own header to ChangeSectionAction when clicked.
                Dim sectionItems = (From edf In ExtraDataFields
                    Select edf.Section).Distinct().OrderBy(Function(s) s).Select(Function(s) New LTTreeNavItem() With {.Header = s,.Command= ChangeSectionCommand, .CommandParameter = s}).ToList()
                If sectionItems.Count > 0
                    ' The first section in sort order starts selected in the tree.
                    DirectCast(sectionItems.First(), TreeViewItem).IsSelected = True
                End if
                ' The ContainsKey check above guarantees Add runs once per ObjectId, so it cannot
                ' throw on a duplicate key.
                _sections.Add(ObjectId, sectionItems)
                Return _sections(ObjectId)
            End Get
        End Property
#End Region
#End Region

        Private _isSaveEnabled As Boolean

        <DataboundViewProperty> 
        Public Property IsSaveEnabled As Boolean
            Get
                Return _isSaveEnabled
            End Get
            Set(value As Boolean)
                SetProperty(_isSaveEnabled, value)
            End Set
        End Property

        <DataboundViewProperty> 
        Public ReadOnly Property CurrentExtraDataFields As IEnumerable(Of ExtraFieldViewModel)
            Get
                If ExtraDataFields IsNot Nothing Then
                    ' Where is evaluated lazily, so each enumeration filters by CurrentSection at
                    ' that moment; ChangeSectionAction raises the notification that makes the view
                    ' enumerate again.
                    Return ExtraDataFields.Where(Function(e) e.Section = CurrentSection)
                End If
                Return Nothing
            End Get
        End Property

#Region "Commands"

#Region "Change Section"
        ' Change Section Command
        Private ReadOnly _changeSectionCommand As ICommand = New RelayCommand(AddressOf ChangeSectionAction)
        Public ReadOnly Property ChangeSectionCommand() As ICommand
            Get
                Return _changeSectionCommand
            End Get
        End Property

        Private Sub ChangeSectionAction(sender As Object)
            CurrentSection = DirectCast(sender, String)
            ' CurrentExtraDataFields has no setter, so its change must be announced by hand after
            ' the section changes.
            NotifyPropertyChanged("CurrentExtraDataFields")
        End Sub
#End Region

#Region "Mark Dirty (Edit)"
        Private ReadOnly _markDirtyCommand As ICommand = New RelayCommand(AddressOf MarkDirtyAction)
        Public ReadOnly Property MarkDirtyCommand() As ICommand
            Get
                Return _markDirtyCommand
            End Get
        End Property
        Dim _resetting As Boolean = False
        Private Sub MarkDirtyAction(sender As Object)
            ' While ResetAction writes values back, calls are ignored so the reset field is
            ' neither marked dirty nor added back to PendingChanges.
            If _resetting Then Return
            Dim edf = DirectCast(sender, ExtraFieldViewModel)
            If Not PendingChanges.Contains(edf.ExtraFieldDefinitionId) Then PendingChanges.Add(edf.ExtraFieldDefinitionId)
            edf.IsDirty = True
            IsSaveEnabled = PendingChanges.Count > 0
        End Sub
#End Region
#Region "Save Data"
        Private ReadOnly _saveCommand As ICommand = New RelayCommand(AddressOf SaveAction)

        Public ReadOnly Property SaveCommand() As ICommand
            Get
                Return _saveCommand
            End Get
        End Property

        Private Sub SaveAction(sender As Object)
            For Each edf As ExtraFieldViewModel In ExtraDataFields.Where(Function(e) e.IsDirty)
                ' A field is published only if Value is Nothing or its string form differs from
                ' CurrentValue; for example, Value "5" and CurrentValue "5" send no message.
                If edf.Value Is Nothing OrElse edf.CurrentValue.ToString() <> edf.Value.ToString() Then
                    edf.IsDirty = False
                    MessagingService.Publish(New UpdateExtraFieldDataMessage(edf.ExtraFieldDefinitionId, ObjectId,  edf.CurrentValue))
                    ' The saved value becomes the baseline for the next comparison.
                    edf.Value = edf.CurrentValue
                End If
            Next
            ' Save is disabled and every pending id cleared, however many fields were published.
            IsSaveEnabled = False
            PendingChanges.Clear()
        End Sub
#End Region

#Region "Undo Change"
        Private ReadOnly _undoCommand As ICommand = New RelayCommand(AddressOf UndoAction)

        Public ReadOnly Property UndoCommand() As ICommand
            Get
                Return _undoCommand
            End Get
        End Property

        Private Sub UndoAction(sender As Object)
            Dim edf = DirectCast(sender, ExtraFieldViewModel)
            ' The field's own UndoCommand does the restoring; this method only drops its id, and
            ' Save stays enabled while other ids remain.
            edf.UndoCommand.Execute(Nothing)
            PendingChanges.Remove(edf.ExtraFieldDefinitionId)
            If PendingChanges.Count = 0 Then IsSaveEnabled = False
        End Sub
#End Region

#Region "Reset To Default"
        Private ReadOnly _resetCommand As ICommand = New RelayCommand(AddressOf ResetAction)

        Public ReadOnly Property ResetCommand() As ICommand
            Get
                Return _resetCommand
            End Get
        End Property

        Private Sub ResetAction(sender As Object)
            ' Choosing Cancel aborts before any state changes; any other result goes on with the
            ' reset.
            If DialogService.ShowDialog(LocalizationService.Instance.GetString("ExtraDataFieldTile","ResetToDefaultMessage", True), LocalizationService.Instance.GetString("Global","Warning", True), IDialogService.DialogButtons.OKCancel, Nothing) = IDialogService.DialogResult.Cancel Then Return
            Dim edf = DirectCast(sender, ExtraFieldViewModel)
            If PendingChanges.Contains(edf.ExtraFieldDefinitionId) Then PendingChanges.Remove(edf.ExtraFieldDefinitionId)
            MessagingService.Publish(New ResetExtraFieldDataMessage(edf.ExtraFieldDefinitionId,  ObjectId))
            Using uow = GetUnitOfWork()
                ' The record fetched with 0 and this definition id supplies the value written
                ' back; if none exists, String and Date fields get an empty string, Boolean fields
                ' get False, and other types keep their values.
                Dim efd = uow.ExtraFieldData.GetByIdAndExtraFieldIdOrDefault(0, edf.ExtraFieldDefinitionId)
                ' Set before Value and CurrentValue change so MarkDirtyAction ignores the writes,
                ' and cleared only after IsDirty and IsSaveEnabled are settled.
                _resetting = True
                If efd IsNot nothing Then
                    edf.Value = efd.Value
                    edf.CurrentValue = efd.Value
                ElseIf edf.Type = ExtraFieldType.String OrElse edf.Type = ExtraFieldType.Date Then
                    edf.Value = String.Empty
                    edf.CurrentValue = String.Empty
                ElseIf edf.Type = ExtraFieldType.Boolean
                    edf.Value = False
                    edf.CurrentValue = False
                End If
            End Using
            edf.IsDirty = False
            ' Save stays enabled if other fields still have pending changes.
            IsSaveEnabled = PendingChanges.Count > 0
            _resetting = False
        End Sub
#End Region

#Region "View Full EDF Command"
        Private ReadOnly _viewFullEdfCommand As RelayCommand = New RelayCommand(AddressOf ViewFullEdfCommandExecute)
        ''' <summary>
        ''' Displays the full EDF in a multiline textbox
        ''' </summary>
        Public ReadOnly Property ViewFullEdfCommand As ICommand
            Get
                Return _viewFullEdfCommand
            End Get
        End Property

        Private Sub ViewFullEdfCommandExecute(param As Object)
            If TypeOf param Is ExtraFieldViewModel Then
                Dim edf As ExtraFieldViewModel = param

                Dim newEDF As String = Nothing
                If edf.IsReadOnly Then
                    ' Read-only fields show their stored Value, and newEDF stays Nothing, so the
                    ' check below changes nothing.
                    Dim box As New InputBoxViewModel(InputBoxType.MultilineText, String.Empty, edf.Value.ToString(), Nothing, "OK", True)
                    _windowService.ShowModal(box, edf.Name, False)
                Else
                    ' Editable fields open on CurrentValue, so unsaved edits are shown and can be
                    ' extended.
                    newEDF = _windowService.MultiLineInputBox(edf.Name,"",edf.CurrentValue.ToString(), Nothing)
                End If


                ' An empty result or an unchanged text leaves the field alone; otherwise the text
                ' becomes CurrentValue and is marked dirty just like an inline edit.
                If Not String.IsNullOrEmpty(newEDF) AndAlso Not newEDF.Equals(edf.CurrentValue)
                    edf.CurrentValue = newEDF
                    MarkDirtyAction(edf)
                End If

            End If
        End Sub
#End Region
#End Region

#Region "Property Set Delegates"

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            Try
                DataAccessDate = DateTime.Now

                Using uow = GetUnitOfWork()

                    ' Set up Extra Data Fields Query
                    If Not _extraDataFields.ContainsKey(ObjectId) Then
                        ' The first load for an ObjectId adds its list; later calls reload only
                        ' when getNewData is True and otherwise keep the cached list.
                        _extraDataFields.Add(ObjectId, Await GetExtraDataFields(uow))
                    ElseIf getNewData Then
                        _extraDataFields(ObjectId) = Await GetExtraDataFields(uow)
                    End If

                End Using
            Catch ex As Exception
                ' Exceptions are logged and not rethrown, so a failed load leaves the cache as it
                ' was.
                UtilityMethods.LogException("ExtraDataFieldsMaximizedTile.SetProperties", ex, False)
            Finally
                ' Runs even after a failure, so the view re-reads Sections, CurrentExtraDataFields
                ' and IsSaveEnabled in every case.
                NotifyViewPropertiesChanged()
            End Try
        End Function
#End Region


        Private Async Function GetExtraDataFields(uow As IUnitOfWork) As Task(Of IList(Of ExtraFieldViewModel))
            ' Fields are fetched for the Computer form and the current ObjectId through the given
            ' unit of work.
            Return Await ExtraFieldHelper.GetExtraFields(ExtraFieldFormId.Computer, ObjectId, uow)
        End Function
    End Class
End Namespace
