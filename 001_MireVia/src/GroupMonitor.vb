''' <summary>
''' Holds one monitor's settings along with display-only names for its contact, search, script and
''' alert template, plus two flags for save state. Copy produces a fresh unsaved record from these
''' settings. The alert texts and the data-collector triple each round-trip through one delimited
''' string: GetEncodedAlertMessage and DecodeAndSetAlertText are a pair, as are
''' GetEncodedDataCollector and DecodeDataCollector.
''' </summary>
Public Class GroupMonitor
    Public Property [MonitorID] As Integer
    Public Property GroupID As Integer
    Public Property SearchID As Integer
    Public Property Name As String
    Public Property CheckAction As modEnums.Actions
    Public Property AlertAction As Integer
    Public Property AlertSubjectSuccess As String
    Public Property AlertMessageSuccess As String
    Public Property AlertSubjectFail As String
    Public Property AlertMessageFail As String
    Public Property ContactID As Integer
    Public Property Interval As Integer
    Public Property Where As String = ""
    Public Property What As String
    Public Property DataOut As String
    Public Property Comparor As Integer
    Public Property DataIn As String
    Public Property IDField As String = ""
    Public Property AlertStyle As Integer
    Public Property ScriptID As Integer
    Public Property DataCollectorValue As String
    Public Property DataCollectorUnit As String
    Public Property DataCollectorMaxValue As String
    Public Property Category As Integer
    Public Property TicketCategory As Integer
    Public Property ScriptTarget As Integer
    Public Property GUID As String
    Public Property ContactFirstName As String
    Public Property ContactLastName As String
    Public Property SearchName As String
    Public Property ScriptName As String
    Public Property TotalInstalled As Integer
    Public Property ReportCategoryID As Integer
    Public Property AlertTemplateName As String
    Public Property Saved As Boolean = True

    Public Property IsNew As Boolean = True


    ''' <summary>
    ''' Leaves MonitorID, GUID and ScriptTarget at their defaults and marks the result unsaved and
    ''' new, so the clone is saved as a separate record.
    ''' </summary>
    Public Function Copy() As GroupMonitor
        Dim gm = New GroupMonitor
        gm.GroupID = Me.GroupID
        gm.SearchID = Me.SearchID
        gm.Name = Me.Name
        gm.CheckAction = Me.CheckAction
        gm.AlertAction = Me.AlertAction
        gm.AlertSubjectSuccess = Me.AlertSubjectSuccess
        gm.AlertMessageSuccess = Me.AlertMessageSuccess
        gm.AlertSubjectFail = Me.AlertSubjectFail
        gm.AlertMessageFail = Me.AlertMessageFail
        gm.ContactID = Me.ContactID
        gm.Interval = Me.Interval
        gm.Where = Me.Where
        gm.What = Me.What
        gm.DataOut = Me.DataOut
        gm.Comparor = Me.Comparor
        gm.DataIn = Me.DataIn
        gm.IDField = Me.IDField
        gm.AlertStyle = Me.AlertStyle
        gm.ScriptID = Me.ScriptID
        gm.DataCollectorValue = Me.DataCollectorValue
        gm.DataCollectorUnit = Me.DataCollectorUnit
        gm.DataCollectorMaxValue = Me.DataCollectorMaxValue
        gm.Category = Me.Category
        gm.TicketCategory = Me.TicketCategory
        gm.ContactFirstName = Me.ContactFirstName
        gm.ContactLastName = Me.ContactLastName
        gm.SearchName = Me.SearchName
        gm.ScriptName = Me.ScriptName
        gm.TotalInstalled = Me.TotalInstalled
        gm.ReportCategoryID = Me.ReportCategoryID
        gm.AlertTemplateName = Me.AlertTemplateName
        gm.Saved = False
        gm.IsNew = True
        Return gm
    End Function

    ''' <summary>
    ''' "!!!" splits success from fail, and "~~~" splits subject from message. For example,
    ''' "Up~~~Host ok!!!Down" sets the success subject to "Up", the success message to "Host ok" and
    ''' the fail message to "Down". Fields the text does not supply keep their earlier values.
    ''' </summary>
    Public Sub DecodeAndSetAlertText(ByVal text As String)
        If text.Contains("!!!") Then
            ' Only the first two parts are read, so any text after a second "!!!" is ignored.
            Dim msgs = Split(text, "!!!")
            'Success
            If msgs(0).Contains("~~~") Then
                ' Only the first two pieces are kept, so a message containing "~~~" loses
                ' everything after its second occurrence.
                Dim success = Split(msgs(0), "~~~")
                Me.AlertSubjectSuccess = success(0)
                Me.AlertMessageSuccess = success(1)
            Else
                Me.AlertMessageSuccess = msgs(0)
            End If

            'Fail
            If msgs(1).Contains("~~~") Then
                Dim fail = Split(msgs(1), "~~~")
                Me.AlertSubjectFail = fail(0)
                Me.AlertMessageFail = fail(1)
            Else
                Me.AlertMessageFail = msgs(1)
            End If
        ElseIf text.Contains("~~~") Then
            ' Without "!!!" the text only sets the success pair, and the fail fields stay as they
            ' were.
            Dim msgs = Split(text, "~~~")
            Me.AlertSubjectSuccess = msgs(0)
            Me.AlertMessageSuccess = msgs(1)
        Else
            Me.AlertMessageSuccess = text
        End If
    End Sub

    Public Function GetEncodedAlertMessage() As String
        Dim encodedText = New System.Text.StringBuilder
        ' The "~~~" separator is written only when a subject exists, so a subject-less message
        ' decodes back into the message field alone.
        Dim encode_success = String.Format("{0}{1}{2}", Me.AlertSubjectSuccess, If(Me.AlertSubjectSuccess <> "", "~~~", ""), Me.AlertMessageSuccess)
        encodedText.Append(encode_success)
        Dim encode_fail = String.Format("{0}{1}{2}", Me.AlertSubjectFail, If(Me.AlertSubjectFail <> "", "~~~", ""), Me.AlertMessageFail)
        encodedText.Append("!!!")
        ' An empty fail half is replaced by the success half. With no subjects, a success message
        ' "ok" and no fail text, the result is "ok!!!ok", and decoding it fills the fail message
        ' with "ok".
        If encode_fail <> "" Then
            encodedText.Append(encode_fail)
        Else
            encodedText.Append(encode_success)
        End If
        Return encodedText.ToString
    End Function

    Public Function GetEncodedDataCollector() As String
        Dim delimiter As String = ","
        Return String.Join(delimiter, DataCollectorValue, DataCollectorUnit, DataCollectorMaxValue)
    End Function

    Public Sub DecodeDataCollector(ByVal dcText As String)
        Dim s = Split(dcText, ",")
        ' Any other count leaves all three fields unchanged, including the case where a value
        ' itself contains a comma.
        If s.Length = 3 Then
            DataCollectorValue = s(0)
            DataCollectorUnit = s(1)
            DataCollectorMaxValue = s(2)
        End If
    End Sub
End Class
