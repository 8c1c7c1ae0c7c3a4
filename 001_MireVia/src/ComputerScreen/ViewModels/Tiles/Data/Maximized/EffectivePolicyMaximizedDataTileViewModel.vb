Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized

    ''' <summary>
    ''' Maximized view of the effective policy tile: the groups the computer is a member of, the
    ''' templates it gets from them, and its schedule, each on its own page (the normal tile opens
    ''' the page that was clicked). Lists are cached per computer ID, as the other tiles do.
    ''' </summary>
    Public Class EffectivePolicyMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase

        Public Enum EffectivePolicyPage
            Groups
            Templates
            Schedules
        End Enum

        Private _page As EffectivePolicyPage = EffectivePolicyPage.Groups

        <DataTileBackingField>
        Private ReadOnly _groups As IDictionary(Of Integer, ObservableCollection(Of String)) = New Dictionary(Of Integer, ObservableCollection(Of String))
        <DataTileBackingField>
        Private ReadOnly _templates As IDictionary(Of Integer, ObservableCollection(Of String)) = New Dictionary(Of Integer, ObservableCollection(Of String))
        <DataTileBackingField>
        Private ReadOnly _scheduleNames As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)

        Private ReadOnly _changeToGroupsCommand As ICommand = New RelayCommand(Sub(param) Page = EffectivePolicyPage.Groups)
        Private ReadOnly _changeToTemplatesCommand As ICommand = New RelayCommand(Sub(param) Page = EffectivePolicyPage.Templates)
        Private ReadOnly _changeToSchedulesCommand As ICommand = New RelayCommand(Sub(param) Page = EffectivePolicyPage.Schedules)

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        Public Property Page As EffectivePolicyPage
            Get
                Return _page
            End Get
            Set(value As EffectivePolicyPage)
                SetProperty(_page, value, "Page")
            End Set
        End Property

        Public ReadOnly Property ChangeToGroupsCommand As ICommand
            Get
                Return _changeToGroupsCommand
            End Get
        End Property

        Public ReadOnly Property ChangeToTemplatesCommand As ICommand
            Get
                Return _changeToTemplatesCommand
            End Get
        End Property

        Public ReadOnly Property ChangeToSchedulesCommand As ICommand
            Get
                Return _changeToSchedulesCommand
            End Get
        End Property

        ''' <summary>
        ''' Full names of the groups the computer is a member of.
        ''' </summary>
        <DataboundViewProperty>
        Public ReadOnly Property Groups As ObservableCollection(Of String)
            Get
                Return If(_groups.ContainsKey(ObjectId), _groups(ObjectId), Nothing)
            End Get
        End Property

        ''' <summary>
        ''' Full names of the member groups that apply a template to the computer.
        ''' </summary>
        <DataboundViewProperty>
        Public ReadOnly Property Templates As ObservableCollection(Of String)
            Get
                Return If(_templates.ContainsKey(ObjectId), _templates(ObjectId), Nothing)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property ScheduleName As String
            Get
                Return If(_scheduleNames.ContainsKey(ObjectId), _scheduleNames(ObjectId), Nothing)
            End Get
        End Property

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            DataAccessDate = DateTime.Now
            Try
                If Not _groups.ContainsKey(ObjectId) OrElse getNewData Then
                    UtilityMethods.AddReplace(_groups, ObjectId, Await GetNames("SELECT `mastergroups`.`FullName` FROM `subgroups` INNER JOIN `mastergroups` ON `subgroups`.`GroupID` = `mastergroups`.`GroupID` WHERE `subgroups`.`ComputerID` = {0} ORDER BY `mastergroups`.`FullName`;"))
                End If
                If Not _templates.ContainsKey(ObjectId) OrElse getNewData Then
                    UtilityMethods.AddReplace(_templates, ObjectId, Await GetNames("SELECT `mastergroups`.`FullName` FROM `subgroups` INNER JOIN `mastergroups` ON `subgroups`.`GroupID` = `mastergroups`.`GroupID` WHERE `subgroups`.`ComputerID` = {0} AND `mastergroups`.`Template` != 0 ORDER BY `mastergroups`.`FullName`;"))
                End If
                If Not _scheduleNames.ContainsKey(ObjectId) OrElse getNewData Then
                    Dim names = Await GetNames("SELECT `schedules`.`Name` FROM `schedules` INNER JOIN `computerconfig` ON `schedules`.`ScheduleID` = `computerconfig`.`ScheduleID` WHERE `computerconfig`.`ComputerID` = {0};")
                    UtilityMethods.AddReplace(_scheduleNames, ObjectId, names.FirstOrDefault())
                End If
            Catch ex As Exception
                UtilityMethods.LogException("EffectivePolicyMaximizedTile.SetProperties", ex, False)
            Finally
                NotifyViewPropertiesChanged()
            End Try
        End Function

        ''' <summary>
        ''' The first column of every row of sql, run for this computer.
        ''' </summary>
        Private Async Function GetNames(sql As String) As Task(Of ObservableCollection(Of String))
            Dim result As New ObservableCollection(Of String)
            Using data = Await AsyncHelpers.GetDataSetAsync(sql, ObjectId)
                If SqlHelper.IsDataSetPopulated(data) Then
                    For Each row As DataRow In data.Tables(0).Rows
                        result.Add(row(0).ToString())
                    Next
                End If
            End Using
            Return result
        End Function

    End Class
End Namespace
