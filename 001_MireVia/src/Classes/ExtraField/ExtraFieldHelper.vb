Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.Interfaces

Namespace Classes.ExtraField
''' <summary>
''' Builds the editable view models for a form's extra fields and resets one field's stored value.
''' GetExtraFields loads the visible definitions for a form and drops those with an ignored GUID or
''' failed view permissions. It then parses each definition's Fill string into fill text, title type
''' and combo items, which may come from a SQL query run by GetSQLItemsForEDFComboBox. Next it
''' creates a text, combo or check box model for each definition and overlays stored values,
''' preferring the target's own row over the Id 0 row. ResetExtraFieldValue publishes a reset
''' message, reloads the Id 0 value into the model and runs its SaveCommand.
''' </summary>
Public Class ExtraFieldHelper
  Public Shared Sub ResetExtraFieldValue(ByRef ExtraFieldVM As ExtraFieldViewModel, ByVal TargetId As Integer, UnitOfWork As IUnitOfWork)
    ' The reset message goes out before reloading; the value restored afterwards is the row with
    ' Id 0, the same row GetExtraFields falls back to when a target has no row of its own.
    Dim resetED As New MireVia.MessagingService.InternalCommands.ExtraField.ResetExtraFieldDataMessage(ExtraFieldVM.ExtraFieldDefinitionId, TargetId)
    MessagingService.MessagingService.Instance.Publish(resetED)

    Dim ExtraFieldData = UnitOfWork.ExtraFieldData.GetByIdAndExtraFieldIdOrDefault(0, ExtraFieldVM.ExtraFieldDefinitionId)
    ' With no stored row the field becomes an empty string, not Nothing.
    If ExtraFieldData Is Nothing Then
      ExtraFieldVM.CurrentValue = String.Empty
    ElseIf ExtraFieldVM.IsEncrypted Then
      ' Encrypted values are decrypted with the same arguments GetExtraFields uses, so
      ' CurrentValue holds plain text in both paths.
      ExtraFieldVM.CurrentValue = EvvaLinHash.Decrypt(ExtraFieldData.Value.ToString, "", "ENCRYPTION_KEY_PLACEHOLDER")
    Else
      ExtraFieldVM.CurrentValue = ExtraFieldData.Value
    End If
    ' SaveCommand runs only after CurrentValue is assigned, so the command sees the reloaded
    ' value.
    ExtraFieldVM.SaveCommand.Execute(Nothing)
  End Sub

  ''' <summary>
  ''' items is the "~"-split combo list whose first entry is empty and whose second entry is the SQL
  ''' text; the caller only calls this when there are at least two entries, and items(1) is
  ''' overwritten in place after variable substitution.
  ''' </summary>
  Private Shared Function GetSQLItemsForEDFComboBox(TargetId As Integer, ByVal edfDefinition As EvvaLin.Data.Models.ExtraField, ByVal items As IList(Of String)) As Dictionary(Of String, String)

    Dim EvvaLinConnectionFactory = New EvvaLinConnection.EvvaLinConnectionFactory()
    Dim comboBoxItems = New Dictionary(Of String, String)

    Using EvvaLinCon = EvvaLinConnectionFactory.CreateConnection(objConfig)
      ' Form variables for this target are fetched only when the query contains "%".
      If items(1).Contains("%") Then
        Dim EDFVariables = ucExtraDataFields.GetEDFVariables(edfDefinition.Form, TargetId, EvvaLinCon)
        items(1) = modMessageParser.ReplaceVariables(items(1), EDFVariables)
      End If
      Using ds As DataSet = EvvaLinCon.ExecuteQuery(items(1))
        If (SqlHelper.IsDataSetPopulated(ds)) Then
          For Each ds_row As DataRow In ds.Tables(0).Rows
            Dim val = Convert.ToString(ds_row(0))
            ' A first column holding a null char is split so the text after it is the key and the
            ' text before it the value, e.g. "Red" & NullChar & "R" gives key "R", value "Red";
            ' duplicate keys keep their first row.
            Dim pos As Integer = val.IndexOf(ControlChars.NullChar)
            If pos >= 0 Then
              Dim s1 As String = val.Substring(pos + 1)
              val = val.Substring(0, pos)
              If Not comboBoxItems.ContainsKey(s1) Then
                comboBoxItems.Add(s1, val)
              End If
            Else
              If Not comboBoxItems.ContainsKey(val) Then
                comboBoxItems.Add(val, val)
              End If
            End If
          Next
        End If
      End Using
    End Using
    Return comboBoxItems
  End Function

  Private Shared Function PermissionCheck(permissions As String) As Boolean
    Dim userPermissions = g_Permissions.User.UserClasses.ToHashSet(Function(c) c.ToString())
    ' Empty entries are dropped but names are not trimmed, so "A, B" yields "A" and " B";
    ' SuperAdmin passes regardless, otherwise one matching class is enough.
    Dim permissionList = permissions.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
    Return g_Permissions.SuperAdmin OrElse permissionList.Any(Function(p) userPermissions.Contains(p))
  End Function

  Public Shared Async Function GetExtraFields(targetType As ManagedEnums.ExtraFieldFormId, TargetId As Integer, unitOfWork As IUnitOfWork) As Task(Of IList(Of ExtraFieldViewModel))
    Dim extraFields = New Dictionary(Of Integer, ExtraFieldViewModel)

    Dim ignoredEdfGuids As HashSet(Of String) = Await (From g In unitOfWork.IgniteGuids.GetAll() Select New With {g.Guid}).ToHashSetAsync(Function(a) a.Guid)
    Dim extraFieldDefinitions = Await (From eF In unitOfWork.ExtraFieldDefinitions.GetAll Where eF.Form = targetType AndAlso Not eF.IsHidden).ToListAsync()
    For Each def In extraFieldDefinitions
      Try
        'Ignore extra fields with a particular Ignite GUID
        If ignoredEdfGuids.Contains(def.LtGuid) Then
          Continue For
        End If

        ' A blank ViewPermissions makes the field visible to every user.
        If Not String.IsNullOrWhiteSpace(def.ViewPermissions) AndAlso Not PermissionCheck(def.ViewPermissions) Then
          Continue For
        End If

        Dim sectionName As String = If(String.IsNullOrEmpty(def.Section), "Default", def.Section)
        ' Read-only when flagged with 1, or when edit permissions are set and the user matches
        ' none of them.
        Dim unEditable = (def.UnEditable = 1) OrElse (Not String.IsNullOrWhiteSpace(def.EditPermissions) AndAlso Not PermissionCheck(def.EditPermissions))
        Dim fill As String = String.Empty
        Dim titleType As ManagedEnums.ExtraFieldTitleType = Nothing
        Dim fillList As IList(Of String) = Nothing
        Dim comboboxItems As New Dictionary(Of String, String)
        Dim comboList As IList(Of String) = Nothing

        ' With pipes, part 0 is the combo list (used only for type 2), part 1 the fill and an
        ' optional part 2 a title type name; "Yes~No|Yes" gives items Yes and No with fill "Yes".
        ' A failed TryParse leaves titleType at its default.
        If def.Fill.Contains("|") Then
          fillList = def.Fill.Split("|"C)
          If (def.FType = 2) Then
            comboList = fillList(0).Split("~"C)
          End If
          fill = fillList(1)

          If fillList.Count > 2 Then
            [Enum].TryParse(fillList(2), titleType)
          End If
        Else
          If (def.FType = 2) Then
            comboList = def.Fill.Split("~"C)
          Else
            fill = def.Fill
          End If
        End If

        If (def.FType = 2) Then
          If comboList.Count > 1 Then
            ' An empty first entry marks a query, as in "~SELECT ..." splitting into "" and the
            ' SQL.
            If comboList(0).Length = 0 Then
              comboboxItems = GetSQLItemsForEDFComboBox(TargetId, def, comboList)
            Else
              For Each listItem In comboList
                If Not comboboxItems.ContainsKey(listItem) Then
                  comboboxItems.Add(listItem, listItem)
                End If
              Next
            End If
          ElseIf comboList.Count = 1 Then
            comboboxItems.Add(comboList(0), comboList(0))
          End If
        End If

        Dim extraField As ExtraFieldViewModel
        Select Case def.FType
          Case 0 'Text Box
            ' Text boxes always get title type None, ignoring any parsed value.
            extraField = ExtraFieldViewModel.CreateTextBox(def.ID, def.Name, String.Empty, sectionName, fill, ManagedEnums.ExtraFieldTitleType.None, unEditable, def.IsEncrypted, def.IsPassword)
          Case 2 'Combo Box
            extraField = ExtraFieldViewModel.CreateComboBox(def.ID, def.Name, String.Empty, sectionName, fill, titleType, unEditable, def.IsEncrypted, comboboxItems)
          Case 1 'Check Box
            extraField = ExtraFieldViewModel.CreateCheckBox(def.ID, def.Name, False, sectionName, fill, titleType, unEditable, def.IsEncrypted)
          Case Else
            ' Definitions with an unknown type are logged and left out of the result.
            LogEvent(String.Format("ExtraFieldHelper: Extra Field '{0}' ({1}) has an invalid FType of {2}", def.Name, def.ID, def.FType))
            Continue For
        End Select

        extraField.Sort = def.Sort
        extraFields.Add(extraField.ExtraFieldDefinitionId, extraField)
      Catch ex As Exception
        ' A failure in one definition is logged and the loop moves on, so other fields still load.
        g_Logger.LogException(ex, $"Unexpected exception while processing extra field definitions. EDF_DEFINITION_ID={def.ID}, EDF_DEFINITION_NAME={def.Name}")
      End Try
    Next

    Dim old_id As Integer = -1
    ' Ordering by field then Id descending puts a TargetId row ahead of the Id 0 row for the same
    ' field; old_id lets only that first row apply, e.g. rows (field 5, Id 42) and (field 5, Id 0)
    ' with TargetId 42 keep the Id 42 value.
    For Each fieldData In Await (From efd In unitOfWork.ExtraFieldData.GetAll.OrderBy(Function(e) e.ExtraFieldID).ThenByDescending(Function(e) e.Id) Where efd.Id = 0 OrElse efd.Id = TargetId).ToListAsync()
      If extraFields.ContainsKey(fieldData.ExtraFieldID) Then
        If old_id <> fieldData.ExtraFieldID Then
          Dim value As String = If(extraFields(fieldData.ExtraFieldID).IsEncrypted, EvvaLinHash.Decrypt(fieldData.Value, "", "ENCRYPTION_KEY_PLACEHOLDER"), fieldData.Value)
          extraFields(fieldData.ExtraFieldID).Value = value
          extraFields(fieldData.ExtraFieldID).CurrentValue = value
        End If
      End If
      old_id = fieldData.ExtraFieldID
    Next

    ' Ties in Sort are broken by name.
    Return extraFields.Values.OrderBy(Function(ef) ef.Sort).ThenBy(Function(ef) ef.Name).ToList()
  End Function

End Class
End Namespace
