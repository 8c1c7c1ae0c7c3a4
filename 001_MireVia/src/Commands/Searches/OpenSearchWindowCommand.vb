' Opens the search window for a saved search, given as an id, a Search model, a one-item list of
' searches, or a free-text search string. CanExecute accepts positive integers and non-blank
' strings, and passes any other parameter to CommandHelpers with Search as the only model type.
' Execute loads a search by id through _dal.GetSearch and hands it to one of two
' OpenSearchWindowAction overloads. Both overloads share one window registered in g_OpenWindows
' under "TicketSearch\Search": an open window is brought forward and its search is re-run,
' otherwise a new frmDataMine is created, registered, set up and audited.
Imports EvvaLin.Models
Imports EvvaLin.Models.Common.ManagedEnums
Imports MireVia.Commands
Imports MireVia.LTDataAccess

Namespace Commands.Searches
Partial Public Class OpenSearchWindowCommand
    Inherits CommandBase

    Public Sub New(dal As IControlCenterDAL)
        ' Search is the only model type CommandHelpers.IsParameterAnAcceptableModel will accept
        ' for this command.
        _acceptableModels = New Dictionary(Of CommandHelpers.ModelType, Boolean) From {
        {CommandHelpers.ModelType.Search, False}
        }
        _dal = dal
    End Sub

#Region "Properties"

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Open Search Window"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.OpenSearchWindowCommandGuid
        End Get
    End Property

#End Region

#Region "Public functions"

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        ' Zero and negative ids are rejected, and so are strings that are empty or only
        ' whitespace.
        If TypeOf (parameter) Is Integer Then
            Return CType(parameter, Integer) > 0
        ElseIf TypeOf (parameter) Is String Then
            Return Not String.IsNullOrWhiteSpace(CType(parameter, String))
        Else
            Return CommandHelpers.IsParameterAnAcceptableModel(parameter, CommandName, _acceptableModels)
        End If
    End Function

    ''' <summary>
    ''' Parameter types are tried in this order, and a type that matches none of them does nothing.
    ''' </summary>
    Public Overrides Sub Execute(parameter As Object)
        If TypeOf parameter Is Integer Then
            Dim model = _dal.GetSearch(CType(parameter, Integer))
            OpenSearchWindowAction(model)
            Return
        End If

        If TypeOf parameter Is String Then
            OpenSearchWindowAction(CType(parameter, String))
            Return
        End If

        If TypeOf parameter Is Search Then
            OpenSearchWindowAction(CType(parameter, Search))
            Return
        End If

        If TypeOf parameter Is IEnumerable(Of Search) Then
            ' Single throws when the sequence has zero items or more than one, so a
            ' multi-selection fails here instead of opening its first item.
            Dim model = CType(parameter, IEnumerable(Of Search)).Single()
            OpenSearchWindowAction(model)
            Return
        End If
    End Sub

#End Region

#Region "Private functions"

    Private Sub OpenSearchWindowAction(model As Search)
        ' Any SearchType that is not listed below keeps the default category All.
        Dim category = SearchCategory.All
        Select Case model.SearchType
            Case SearchType.Computers
                category = SearchCategory.Computers
            Case SearchType.Contacts
                category = SearchCategory.Contacts
            Case SearchType.All
                category = SearchCategory.All
            Case SearchType.NetDevices
                category = SearchCategory.Network_Devices
        End Select
        ' The id becomes a search string with an asterisk in front, so an Id of "42" runs "*42" in
        ' the window.
        Dim searchId = Convert.ToInt32(model.Id)
        Dim s = "TicketSearch\Search"
        ' Because the key is fixed, only one search window exists, and opening another search
        ' reuses it.
        If g_OpenWindows.List.ContainsKey(s) = True Then
            Dim existingWindow = CType(g_OpenWindows.List(s), frmDataMine)
            BringFormToFront(existingWindow)
            existingWindow.DoSearch(String.Format("*{0}", searchId), category)
        Else
            Dim frmS = New frmDataMine(String.Format("*{0}", searchId), category)
            g_OpenWindows.List.Add(s, frmS)
            SetupWindow(frmS, s, CBool(objConfig.Windows("Search")), True, False)
            _dal.AuditAction(String.Concat(s, "-", frmS.Text), AuditActions.OpenWindow, searchId, "")
        End If
    End Sub

    ''' <summary>
    ''' Free-text overload. Unlike the model overload it switches to TabAdvancedSearch, and it
    ''' audits with id 0 because no saved search is involved.
    ''' </summary>
    Private Sub OpenSearchWindowAction(searchString As String, Optional category As SearchCategory = SearchCategory.All)
        Dim s = "TicketSearch\Search"
        If g_OpenWindows.List.ContainsKey(s) = True Then
            Dim existingWindow = CType(g_OpenWindows.List(s), frmDataMine)
            existingWindow.TabControl1.SelectTab(existingWindow.TabAdvancedSearch)
            existingWindow.DoSearch(searchString, category)
            BringFormToFront(existingWindow)
        Else
            Dim frmS = New frmDataMine(searchString, category)
            g_OpenWindows.List.Add(s, frmS)
            SetupWindow(frmS, s, CBool(objConfig.Windows("Search")), True, False)
            frmS.TabControl1.SelectTab(frmS.TabAdvancedSearch)
            ' The audit entry is the window key joined to the form title with "-".
            _dal.AuditAction(String.Concat(s, "-", frmS.Text), AuditActions.OpenWindow, 0, "")
        End If
    End Sub

#End Region

End Class
End Namespace
