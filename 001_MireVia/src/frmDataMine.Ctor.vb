''' <summary>
''' Construction, the start-up search and the SQL of the search table.
''' </summary>
Partial Public Class frmDataMine
    Inherits System.Windows.Forms.Form

    Private m_StartSearch As String
    Private m_StartCategory As modEnums.SearchCategory

    ''' <summary>
    ''' searchString: a keyword, or "*" and a saved search's id; category: what the keyword search
    ''' looks through (the order of cboCategory).
    ''' </summary>
    Public Sub New(ByVal searchString As String, ByVal category As modEnums.SearchCategory)
        MyBase.New()
        InitializeComponent()
        m_StartSearch = searchString
        m_StartCategory = category
        ' The line breaks of the network device and contact search SQL.
        NewLine = Environment.NewLine
    End Sub

    Private Sub frmDataMine_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objDB = objdbfrm
        refreshToolTips()
        ' The window opens on the Keyword tab: its result list shows, the Advanced tab has the table.
        SwitchToLegacyControl(Me, EventArgs.Empty)
        If Not String.IsNullOrEmpty(m_StartSearch) Then DoSearch(m_StartSearch, m_StartCategory)
    End Sub

    ''' <summary>
    ''' Runs a search: "*id" loads and runs that saved search on the advanced tab, any other text
    ''' is a keyword search in the given category.
    ''' </summary>
    Public Sub DoSearch(ByVal searchString As String, ByVal category As modEnums.SearchCategory)
        If String.IsNullOrEmpty(searchString) Then Exit Sub
        If searchString.StartsWith("*") AndAlso IsNumeric(searchString.Substring(1)) Then
            Dim searchID As Integer = CInt(searchString.Substring(1))
            TabControl1.SelectedTab = TabAdvancedSearch
            ' From the window's Load the saved searches are not listed yet.
            LoadSavedSearches(Me, EventArgs.Empty)
            For i As Integer = 0 To SavedSearchesComboBox.Items.Count - 1
                Dim entry As Object = SavedSearchesComboBox.Items(i)
                Dim id As Object = If(TypeOf entry Is DataRowView, CType(entry, DataRowView).Row(0), entry.GetType().GetProperty("Value")?.GetValue(entry))
                If id IsNot Nothing AndAlso IsNumeric(id) AndAlso CInt(id) = searchID Then
                    SavedSearchesComboBox.SelectedIndex = i
                    Exit For
                End If
            Next
            btnSearch_Click(Me, EventArgs.Empty)
        Else
            ' The category's item in cboCategory by its name ("Computers_Fast" is "Computers Fast").
            Dim index As Integer = cboCategory.FindStringExact(category.ToString().Replace("_", " "))
            If index >= 0 Then cboCategory.SelectedIndex = index
            txtKeyword.Text = searchString
            txtKeyword_KeyUp(txtKeyword, New KeyEventArgs(Keys.Enter))
        End If
    End Sub

    ''' <summary>
    ''' The SQL of the search table for the kind of search chosen in TypeOfSearchComboBox.
    ''' </summary>
    Friend Function BuildSearchSql() As String
        Select Case TypeOfSearchComboBox.Text
            Case "Network Devices"
                Return BuildNetDevicesSql(SearchTableFields(), New Dictionary(Of String, String), New List(Of String))
            Case "Contacts"
                Return BuildContactsSql(SearchTableFields(), New Dictionary(Of String, String), New List(Of String))
            Case Else
                Return BuildComputersSql()
        End Select
    End Function

    ''' <summary>
    ''' The rows of the search table as fields: cell 0 the field, cell 1 the related field, then up
    ''' to three operator/value pairs from cells 2+4n and 3+4n.
    ''' </summary>
    Private Function SearchTableFields() As List(Of SearchField)
        Dim fields As New List(Of SearchField)
        For Each searchRow As XPTable.Models.Row In table.TableModel.Rows
            Dim fldName As String = searchRow.Cells.Item(0).Text
            If String.IsNullOrEmpty(fldName) OrElse fldName.Trim().ToUpper() = "FIELD" OrElse fldName.Trim().ToUpper() = "SELECT" Then Continue For
            Dim field As New SearchField With {.FieldName = fldName.Trim(), .RelatedFieldName = searchRow.Cells.Item(1).Text}
            For n As Integer = 0 To 2
                Dim cell As Integer = n * 4 + 2
                If searchRow.Cells.Count > cell + 1 Then
                    field.Ops(n) = searchRow.Cells.Item(cell).Text
                    field.Values(n) = searchRow.Cells.Item(cell + 1).Text
                End If
            Next
            fields.Add(field)
        Next
        Return fields
    End Function

End Class
