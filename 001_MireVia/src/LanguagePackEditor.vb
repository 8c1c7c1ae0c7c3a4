Imports MySql.Data.MySqlClient

''' <summary>
''' Tools > Language Pack Editor: the language packs (the culture codes of localizationresources)
''' and, for the chosen one, its resources (category, key, value) to edit and save. "New Language"
''' copies the resources of en-US into a new culture, "Delete Language" removes a pack (en-US, the
''' built-in one, stays), "New Resource" adds a key (localizations) with its en-US value.
''' </summary>
Public Class LanguagePackEditor
    Inherits System.Windows.Forms.Form

    Private Const BuiltInCulture As String = "en-US"

    Friend WithEvents lstLanguages As System.Windows.Forms.ListBox
    Friend WithEvents grdResources As System.Windows.Forms.DataGridView
    Friend WithEvents splitMain As System.Windows.Forms.SplitContainer
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNewLanguage As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDeleteLanguage As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNewResource As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton

    Private m_Adapter As MySqlDataAdapter
    Private m_Table As DataTable

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.splitMain = New System.Windows.Forms.SplitContainer()
        Me.lstLanguages = New System.Windows.Forms.ListBox()
        Me.grdResources = New System.Windows.Forms.DataGridView()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.btnNewLanguage = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteLanguage = New System.Windows.Forms.ToolStripButton()
        Me.btnNewResource = New System.Windows.Forms.ToolStripButton()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.splitMain.Panel1.SuspendLayout()
        Me.splitMain.Panel2.SuspendLayout()
        Me.splitMain.SuspendLayout()
        Me.SuspendLayout()
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewLanguage, Me.btnDeleteLanguage, Me.btnNewResource, Me.btnSave})
        Me.btnNewLanguage.Text = "New Language"
        Me.btnDeleteLanguage.Text = "Delete Language"
        Me.btnNewResource.Text = "New Resource"
        Me.btnSave.Text = "Save"
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMain.Panel1.Controls.Add(Me.lstLanguages)
        Me.splitMain.Panel2.Controls.Add(Me.grdResources)
        Me.splitMain.SplitterDistance = 160
        Me.lstLanguages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLanguages.Name = "lstLanguages"
        Me.grdResources.AllowUserToAddRows = False
        Me.grdResources.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdResources.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdResources.Name = "grdResources"
        Me.grdResources.RowHeadersVisible = False
        Me.ClientSize = New System.Drawing.Size(900, 550)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.tsTools)
        Me.Name = "LanguagePackEditor"
        Me.Text = "Language Pack Editor"
        Me.splitMain.Panel1.ResumeLayout(False)
        Me.splitMain.Panel2.ResumeLayout(False)
        Me.splitMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub LanguagePackEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadLanguages()
    End Sub

    Friend Sub LoadLanguages()
        Try
            lstLanguages.Items.Clear()
            Dim cultures As ArrayList = objdbfrm.GetValues("SELECT DISTINCT CultureCode FROM localizationresources ORDER BY CultureCode")
            If cultures IsNot Nothing Then lstLanguages.Items.AddRange(cultures.ToArray())
            If lstLanguages.Items.Count > 0 Then lstLanguages.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show(LocalizationResources.LanguagePackEditor_ErrorRetrievingLanguages & " " & ex.Message, Me.Text)
        End Try
    End Sub

    Private Sub lstLanguages_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLanguages.SelectedIndexChanged
        If lstLanguages.SelectedItem Is Nothing Then Exit Sub
        Try
            If m_Adapter IsNot Nothing Then m_Adapter.Dispose()
            m_Adapter = New MySqlDataAdapter("SELECT Category, `Key`, Value FROM localizationresources WHERE CultureCode=@culture ORDER BY Category, `Key`", objConfig.ConnectionString)
            m_Adapter.SelectCommand.Parameters.AddWithValue("@culture", lstLanguages.SelectedItem.ToString())
            m_Adapter.UpdateCommand = New MySqlCommand("UPDATE localizationresources SET Value=@Value WHERE CultureCode=@culture AND Category=@Category AND `Key`=@Key", m_Adapter.SelectCommand.Connection)
            m_Adapter.UpdateCommand.Parameters.Add("@Value", MySqlDbType.VarChar, 255, "Value")
            m_Adapter.UpdateCommand.Parameters.Add("@Category", MySqlDbType.VarChar, 255, "Category")
            m_Adapter.UpdateCommand.Parameters.Add("@Key", MySqlDbType.VarChar, 255, "Key")
            m_Adapter.UpdateCommand.Parameters.AddWithValue("@culture", lstLanguages.SelectedItem.ToString())
            m_Table = New DataTable
            m_Adapter.Fill(m_Table)
            grdResources.DataSource = m_Table
            grdResources.Columns("Category").ReadOnly = True
            grdResources.Columns("Key").ReadOnly = True
        Catch ex As Exception
            MessageBox.Show(LocalizationResources.LanguagePackEditor_ErrorOpeningLanguage & " " & ex.Message, Me.Text)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If m_Adapter Is Nothing OrElse m_Table Is Nothing Then Exit Sub
        Try
            grdResources.EndEdit()
            If m_Table.GetChanges() IsNot Nothing Then m_Adapter.Update(m_Table)
        Catch ex As Exception
            MessageBox.Show(LocalizationResources.LanguagePackEditor_ErrorSavingLanguage & " " & ex.Message, Me.Text)
        End Try
    End Sub

    Private Sub btnNewLanguage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewLanguage.Click
        Dim culture As String = Microsoft.VisualBasic.Interaction.InputBox("Culture code of the new language (for example de-DE):", "New Language").Trim()
        If culture.Length = 0 Then Exit Sub
        Try
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "INSERT INTO localizationresources (Category, `Key`, Value, CultureCode) SELECT Category, `Key`, Value, @culture FROM localizationresources WHERE CultureCode=@builtin"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@culture", culture))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@builtin", BuiltInCulture))
            objdbfrm.ParameterizedNonQuery(query)
            LoadLanguages()
            lstLanguages.SelectedItem = culture
        Catch ex As Exception
            MessageBox.Show(LocalizationResources.LanguagePackEditor_ErrorCreatingLanguage & " " & ex.Message, Me.Text)
        End Try
    End Sub

    Private Sub btnDeleteLanguage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteLanguage.Click
        If lstLanguages.SelectedItem Is Nothing Then
            MessageBox.Show(LocalizationResources.LanguagePackEditor_NoLanguagesToDelete, Me.Text)
            Exit Sub
        End If
        Dim culture As String = lstLanguages.SelectedItem.ToString()
        If culture = BuiltInCulture Then
            MessageBox.Show(LocalizationResources.LanguagePackEditor_UnableToDeleteBuiltIn, Me.Text)
            Exit Sub
        End If
        If MessageBox.Show(LocalizationResources.LanguagePackEditor_DeleteLanguagePackPrompt, LocalizationResources.LanguagePackEditor_DeleteLanguagePackPromptTitle, MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        Try
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "DELETE FROM localizationresources WHERE CultureCode=@culture"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@culture", culture))
            objdbfrm.ParameterizedNonQuery(query)
            LoadLanguages()
        Catch ex As Exception
            MessageBox.Show(LocalizationResources.LanguagePackEditor_ErrorDeletingLanguage & " " & ex.Message, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a resource key (localizations) and its default value in every language pack.
    ''' </summary>
    Private Sub btnNewResource_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewResource.Click
        Dim keys As DataSet = objdbfrm.ExecuteDataTable("SELECT Category, `Key` FROM localizations ORDER BY Category, `Key`")
        Using dlg As New NewLocalizationResourceDialog(If(keys IsNot Nothing AndAlso keys.Tables.Count > 0, keys.Tables(0), Nothing))
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Try
                Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "INSERT INTO localizations (Category, `Key`, Description, Note) VALUES (@category, @key, @description, @note); " &
                    "INSERT INTO localizationresources (Category, `Key`, Value, CultureCode) SELECT @category, @key, @value, c.CultureCode FROM (SELECT DISTINCT CultureCode FROM localizationresources UNION SELECT @builtin) c"}
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@category", dlg.Category))
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@key", dlg.Key))
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@description", dlg.Description))
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@note", dlg.Note))
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@value", dlg.DefaultValue))
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@builtin", BuiltInCulture))
                objdbfrm.ParameterizedNonQuery(query)
                lstLanguages_SelectedIndexChanged(lstLanguages, EventArgs.Empty)
            Catch ex As Exception
                MessageBox.Show(LocalizationResources.LanguagePackEditor_ErrorSavingLanguage & " " & ex.Message, Me.Text)
            End Try
        End Using
    End Sub

    Private Sub LanguagePackEditor_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If m_Adapter IsNot Nothing Then m_Adapter.Dispose()
    End Sub

End Class
