' Collects a category, key, default value, description and note for a new localization entry,
' optionally checking them against a table of existing category/key rows. The category and key
' combos are bound to lists built from that table, and editing the category rebinds the key list
' to the keys of the selected category. Each text change strips whitespace and control characters,
' tints an empty combo pink, and disables OK while the category/key pair already exists in the
' table. Without a table, both lists are empty and every pair counts as new.
Imports System.ComponentModel
Imports System.Text

Public Class NewLocalizationResourceDialog

    ''' <summary>
    ''' Rows with "Category" and "Key" columns; Nothing when the parameterless constructor is used.
    ''' </summary>
    Private ReadOnly catKeys As DataTable

    Private cachedCategories As List(Of String)

    Private cachedKeys As List(Of String)

    ''' <summary>
    ''' Captured after binding so that a pink error tint can be reverted to the original colour.
    ''' </summary>
    Private ReadOnly comboBgColor As Color
#Region "Form Properties"
    Public ReadOnly Property Categories As List(Of String)
        Get
            If (catKeys Is Nothing) Then
                If (cachedCategories Is Nothing) Then
                    cachedCategories = New List(Of String)
                End If
                Return cachedCategories
            End If

            ' Built once and cached, so later changes to the table do not reach the category list.
            If (cachedCategories Is Nothing) Then
                cachedCategories = (From r As DataRow In catKeys.Rows Select cat = r("Category").ToString()).Distinct().ToList()
            End If
            Return cachedCategories
        End Get
    End Property

    Public ReadOnly Property Keys As List(Of String)
        Get
            If (catKeys Is Nothing) Then
                If (cachedKeys Is Nothing) Then
                    cachedKeys = New List(Of String)
                End If
                Return cachedKeys
            End If

            ' Recomputed on every read, filtered by the selected category: rows (A,x), (A,y),
            ' (B,x) with A selected give [x, y].
            If (CategoryCombo.SelectedValue IsNot Nothing) Then
                cachedKeys = (From r As DataRow In catKeys.Rows Where r("Category").ToString() = CategoryCombo.SelectedValue.ToString Select k = r("Key").ToString()).Distinct().ToList()
            Else
                cachedKeys = (From r As DataRow In catKeys.Rows Select k = r("Key").ToString()).Distinct().ToList()
            End If

            Return cachedKeys
        End Get
    End Property

    Public ReadOnly Property Category As String
        Get
            ' Reads the typed text rather than the selected item, so a new category name is
            ' returned as entered.
            If (CategoryCombo.Text IsNot Nothing) Then
                Return CategoryCombo.Text.ToString()
            End If

            Return ""
        End Get
    End Property

    Public ReadOnly Property Key As String
        Get
            If (KeyCombo.Text IsNot Nothing) Then
                Return KeyCombo.Text.ToString()
            End If

            Return ""
        End Get
    End Property

    Public ReadOnly Property DefaultValue As String
        Get
            Return ValueEdit.Text
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return DescriptionEdit.Text
        End Get
    End Property
    Public ReadOnly Property Note As String
        Get
            Return NoteEdit.Text
        End Get
    End Property
#End Region

    Public Sub New()
        MyBase.New
        Me.InitializeComponent

        CategoryCombo.DataSource = Categories
        KeyCombo.DataSource = Keys
    End Sub

    Public Sub New(categoryKeys As DataTable)
        MyBase.New
        Me.InitializeComponent()
        catKeys = categoryKeys

        CategoryCombo.DataSource = Categories
        KeyCombo.DataSource = Keys
        comboBgColor = CategoryCombo.BackColor
    End Sub

    Private Sub OkDialogButton_Click(sender As Object, e As EventArgs) Handles OkDialogButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelDialogButton_Click(sender As Object, e As EventArgs) Handles CancelDialogButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Combo_Validating(sender As Object, e As CancelEventArgs) Handles KeyCombo.Validating, CategoryCombo.Validating
        Dim combo As ComboBox = CType(sender, ComboBox)
        ' Trimming first makes whitespace-only input fail; setting e.Cancel keeps focus on the
        ' combo until it is filled.
        combo.Text = combo.Text.Trim()
        If combo.Text = "" Then
            e.Cancel = True
            combo.BackColor = Color.Pink
        Else
            combo.BackColor = comboBgColor
        End If
    End Sub

    Private Sub CategoryCombo_TextChanged(sender As Object, e As EventArgs) Handles KeyCombo.TextChanged, CategoryCombo.TextChanged
        Dim combo As ComboBox = CType(sender, ComboBox)
        ' Only a category change rebinds the keys, because the key list depends on the selected
        ' category.
        If (combo.Name = "CategoryCombo") Then
            KeyCombo.DataSource = Keys
        End If

        Dim builder As New StringBuilder
        ' Removes inner spaces too, so "My Key" becomes "MyKey".
        For Each c As Char In combo.Text()
            If (Not Char.IsControl(c) And Not Char.IsWhiteSpace(c)) Then
                builder.Append(c)
            End If
        Next
        combo.Text = builder.ToString()
        ' Rewriting Text resets the caret, so it is moved back to the end to let typing continue
        ' naturally.
        combo.Select(combo.Text.Length, 0)

        If combo.Text = "" Then
            combo.BackColor = Color.Pink
        Else
            combo.BackColor = comboBgColor
        End If
        SetErrorStatus()
    End Sub

    Private Sub SetErrorStatus()
        If (Not IsValidNewEntry()) Then
            ErrorLabel.Visible = True
            Me.OkDialogButton.Enabled = False
        Else
            ErrorLabel.Visible = False
            Me.OkDialogButton.Enabled = True
        End If
    End Sub

    Private Function IsValidNewEntry() As Boolean
        If (catKeys Is Nothing) Then
            Return True
        End If
        ' A pair is a duplicate only if both columns match a single row: with row (A,x), the pair
        ' (A,y) is valid but (A,x) is not.
        Return Not (From r As DataRow In catKeys.Rows).Any(Function(r As DataRow) r("Category").ToString() = Category And r("Key").ToString() = Key)
    End Function

End Class
