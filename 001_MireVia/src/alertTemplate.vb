''' <summary>
''' Holds the combined alert text and its four parts. Setting message splits it into the parts, and
''' setting any part rebuilds message.
''' </summary>
Public Class alertTemplate
#Region "Class Properties"

    Private _alertMessage As String ' This value is the equivalent of 'messages' from ticket_actions and 'actionMessage' from script_actions-'
    'Seperate Subject and Message values
    Private _subjectSuccess As String, _messageSuccess As String
    Private _subjectFailure As String, _messageFailure As String

    Private _ID As Integer, _styleID As Integer, _ticketCategoryID As Integer, _reportCategoryID As Integer, _scriptID As Integer

#End Region

#Region "Public Properties"

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property

    Public Property styleID() As Integer
        Get
            Return _styleID
        End Get
        Set(ByVal value As Integer)
            _styleID = value
        End Set
    End Property

    Public Property ticketCategoryID() As Integer
        Get
            Return _ticketCategoryID
        End Get
        Set(ByVal value As Integer)
            _ticketCategoryID = value
        End Set
    End Property

    Public Property reportCategoryID() As Integer
        Get
            Return _reportCategoryID
        End Get
        Set(ByVal value As Integer)
            _reportCategoryID = value
        End Set
    End Property

    Public Property scriptID() As Integer
        Get
            Return _scriptID
        End Get
        Set(ByVal value As Integer)
            _scriptID = value
        End Set
    End Property

    Public Property message() As String
        Get
            Return _alertMessage
        End Get
        Set(ByVal value As String)
            _alertMessage = value
            separateMessages(value) 'Splits the message into their seperate parts when it is set manually
        End Set
    End Property

    Public Property subjectSuccess() As String
        Get
            Return _subjectSuccess
        End Get
        Set(ByVal value As String)
            _subjectSuccess = value
            combineMessages() 'Rebuilds the alert message when a part has been changed
        End Set
    End Property

    Public Property messageSuccess() As String
        Get
            Return _messageSuccess
        End Get
        Set(ByVal value As String)
            _messageSuccess = value
            combineMessages() 'Rebuilds the alert message when a part has been changed
        End Set
    End Property

    Public Property subjectFailure() As String
        Get
            Return _subjectFailure
        End Get
        Set(ByVal value As String)
            _subjectFailure = value
            combineMessages() 'Rebuilds the alert message when a part has been changed
        End Set
    End Property

    Public Property messageFailure() As String
        Get
            Return _messageFailure
        End Get
        Set(ByVal value As String)
            _messageFailure = value
            combineMessages() 'Rebuilds the alert message when a part has been changed
        End Set
    End Property

#End Region

#Region "Functions"
    Private Sub combineMessages()
        ' Parts that are Nothing count as empty. Unless both message parts are non-empty, the
        ' previous combined text is kept unchanged.
        If Len(_messageSuccess) > 0 AndAlso Len(_messageFailure) > 0 Then
            If Len(_subjectSuccess) > 0 AndAlso Len(_subjectFailure) > 0 Then
                ' Example: "Up~~~Running!!!Down~~~Stopped".
                _alertMessage = String.Format("{0}~~~{1}!!!{2}~~~{3}", stripDelimeters(_subjectSuccess), stripDelimeters(_messageSuccess), stripDelimeters(_subjectFailure), stripDelimeters(_messageFailure))
            Else
                ' Subjects are kept only when both are present. Otherwise the result is, for
                ' example, "Running!!!Stopped".
                _alertMessage = String.Format("{0}!!!{1}", stripDelimeters(_messageSuccess), stripDelimeters(_messageFailure))
            End If
        End If
    End Sub

    Private Sub separateMessages(ByVal str As String)
        ' The success and failure halves are separated by "!!!", and each half may be
        ' "subject~~~message". Text without "!!!" clears all four parts.
        If str.Contains("!!!") Then
            Dim arg1() As String
            ' Only the first two halves are read, so text after a second "!!!" is ignored.
            arg1 = Split(str, "!!!")
            If arg1(0).Contains("~~~") Then
                ' Text after a second "~~~" in a half is ignored.
                Dim arg2() As String = Split(arg1(0), "~~~")
                _subjectSuccess = arg2(0)
                _messageSuccess = arg2(1)
            Else
                _subjectSuccess = ""
                _messageSuccess = arg1(0)
            End If

            If arg1(1).Contains("~~~") Then
                Dim arg2() As String = Split(arg1(1), "~~~")
                _subjectFailure = arg2(0)
                _messageFailure = arg2(1)
            Else
                _subjectFailure = ""
                _messageFailure = arg1(1)
            End If
        Else
            _subjectSuccess = ""
            _messageSuccess = ""
            _subjectFailure = ""
            _messageFailure = ""
        End If
    End Sub

    ''' <summary>
    ''' Because str is ByRef, a field passed in is itself left with its delimiters removed, as well
    ''' as being returned.
    ''' </summary>
    Private Function stripDelimeters(ByRef str As String) As String
        'This shouldn't be needed, but having this check prevents data corruption...
        str = str.Replace("!!!", "").Replace("~~~", "")

        Return str
    End Function
#End Region
End Class
