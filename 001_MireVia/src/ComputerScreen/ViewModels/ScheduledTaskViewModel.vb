' Holds a scheduled task, and Create builds a new one through a dialog. Create reads the
' location's stored credential, shows frmTask filled from an optional existing task, then turns
' the dialog's fields into a new view model with the command, start time, repeat and interactive
' flags, a day-of-week bitmask and the credential. It returns Nothing on cancel, on an empty
' command or when no day is ticked. It throws before the dialog opens when the location has no
' usable credential.
Namespace ComputerScreen.ViewModels
Public Class ScheduledTaskViewModel
    Inherits IxbeDor.ViewModelBase

    Public Property TaskId As Integer
    Public Property JobId As Integer
    Public Property Command As String
    Public Property StartTime As DateTime
    Public Property Repeat As Boolean
    Public Property DaysOfWeek As EvvaLinCommon.CommonEnums.DaysOfWeek
    Public Property Days As String
    Public Property Interactive As Boolean
    Public Property TaskName As String
    ''' <summary>
    ''' Username and Password are fields rather than properties, so property-based binding does not
    ''' reach them; only Create fills them.
    ''' </summary>
    Public Username As String
    Public Password As String

    ''' <summary>
    ''' computerId only goes to the frmTask constructor, while locationId and clientId drive the
    ''' credential query. The passed task is only read, and TaskId, JobId and Days stay unset on the
    ''' result.
    ''' </summary>
    Public Shared Function Create(ByVal computerId As Integer, ByVal locationId As Integer, ByVal clientId As Integer, Optional task As ScheduledTaskViewModel = Nothing) As ScheduledTaskViewModel
        Using frm As New frmTask(computerId)
            Dim session As String = String.Empty
            Dim credUser As String = String.Empty
            Dim credPassword As String = String.Empty

            ' The credential is joined to the location through PasswordID and decrypted inside the
            ' query with a key built from clientId + 1. FirstOrDefault keeps only the first row.
            Using dshCred As DataSet = modMain.objdbfrm.ExecuteDataTable(String.Format("SELECT `UserName`, CONVERT(AES_DECRYPT(`Password`, SHA(' {0}')) USING UTF8) AS `Password` FROM `passwords` JOIN `locations` USING (`PasswordID`) WHERE `locations`.`LocationID` = {1};", clientId + 1, locationId), False)
                Dim drwCred As DataRow = dshCred.Tables(0).AsEnumerable().FirstOrDefault()
                ' A missing row, a null column, or an empty user name or password all end in
                ' ArgumentException before any dialog is shown.
                If drwCred Is Nothing OrElse drwCred.IsNull("UserName") OrElse drwCred.IsNull("Password") OrElse String.IsNullOrEmpty(drwCred("UserName").ToString()) OrElse String.IsNullOrEmpty(drwCred("Password").ToString()) Then
                    Throw New ArgumentException(String.Format("Password not set for location {0}", locationId), "locationId")
                End If
                credUser = CStr(drwCred("UserName"))
                ' The decrypted password is encrypted again through EvvaLinHash before it goes
                ' into the view model.
                credPassword = EvvaLinHash.Encrypt(CStr(drwCred("Password")), "", "", "Thank you for using EvvaLin.")
            End Using

            ' A name such as "corp\ops" puts "corp" into session and keeps "ops" as credUser; only
            ' the first backslash splits the name.
            If credUser.Contains("\") Then
                session = credUser.Substring(0, credUser.IndexOf("\"))
                credUser = credUser.Substring(credUser.IndexOf("\") + 1) 'Automate won't run tasks in a different domain, so make sure this is a pure username
            End If

            frm.txtTaskName.Text = If(task Is Nothing, String.Empty, task.TaskName)
            frm.txtCommand.Text = If(task Is Nothing, String.Empty, task.Command)
            ' With no task, the picker starts at a fixed default date and every checkbox starts
            ' unticked.
            frm.dtpNextRun.Value = If(task Is Nothing, New DateTime(1972, 1, 1), task.StartTime)
            frm.chkRepeat.Checked = task IsNot Nothing AndAlso task.Repeat
            frm.chkDesktop.Checked = task IsNot Nothing AndAlso task.Interactive
            ' Each day box is ticked only when that day's bit is set in the task's DaysOfWeek
            ' mask.
            frm.chkSun.Checked = task IsNot Nothing AndAlso (task.DaysOfWeek And EvvaLinCommon.CommonEnums.DaysOfWeek.Sun) = EvvaLinCommon.CommonEnums.DaysOfWeek.Sun
            frm.chkMon.Checked = task IsNot Nothing AndAlso (task.DaysOfWeek And EvvaLinCommon.CommonEnums.DaysOfWeek.Mon) = EvvaLinCommon.CommonEnums.DaysOfWeek.Mon
            frm.chkTue.Checked = task IsNot Nothing AndAlso (task.DaysOfWeek And EvvaLinCommon.CommonEnums.DaysOfWeek.Tue) = EvvaLinCommon.CommonEnums.DaysOfWeek.Tue
            frm.chkWed.Checked = task IsNot Nothing AndAlso (task.DaysOfWeek And EvvaLinCommon.CommonEnums.DaysOfWeek.Wed) = EvvaLinCommon.CommonEnums.DaysOfWeek.Wed
            frm.chkThr.Checked = task IsNot Nothing AndAlso (task.DaysOfWeek And EvvaLinCommon.CommonEnums.DaysOfWeek.Thu) = EvvaLinCommon.CommonEnums.DaysOfWeek.Thu
            frm.chkFri.Checked = task IsNot Nothing AndAlso (task.DaysOfWeek And EvvaLinCommon.CommonEnums.DaysOfWeek.Fri) = EvvaLinCommon.CommonEnums.DaysOfWeek.Fri
            frm.chkSat.Checked = task IsNot Nothing AndAlso (task.DaysOfWeek And EvvaLinCommon.CommonEnums.DaysOfWeek.Sat) = EvvaLinCommon.CommonEnums.DaysOfWeek.Sat

            If frm.ShowDialog() = DialogResult.Cancel Then Return Nothing

            If String.IsNullOrEmpty(frm.txtCommand.Text) Then Return Nothing

            ' Rebuilds the mask by OR-ing each ticked day's enum value, so ticking Mon and Fri
            ' gives Mon Or Fri; ticking nothing gives 0, which returns Nothing below.
            Dim dayFlags As Integer = If(frm.chkSun.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Sun), 0) _
                Or If(frm.chkMon.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Mon), 0) _
                Or If(frm.chkTue.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Tue), 0) _
                Or If(frm.chkWed.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Wed), 0) _
                Or If(frm.chkThr.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Thu), 0) _
                Or If(frm.chkFri.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Fri), 0) _
                Or If(frm.chkSat.Checked, CInt(EvvaLinCommon.CommonEnums.DaysOfWeek.Sat), 0)

            If dayFlags = 0 Then Return Nothing
            Return New ScheduledTaskViewModel() With {
                .Command = frm.txtCommand.Text,
                .DaysOfWeek = CType(dayFlags, EvvaLinCommon.CommonEnums.DaysOfWeek),
                .Interactive = frm.chkDesktop.Checked,
                .Repeat = frm.chkRepeat.Checked,
                .StartTime = frm.dtpNextRun.Value,
                .TaskName = frm.txtTaskName.Text,
                .Username = credUser,
                .Password = credPassword
            }
        End Using
    End Function

End Class
End Namespace
