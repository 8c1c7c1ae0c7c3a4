Imports MireVia.Localization

Namespace ComputerScreen
    ''' <summary>
    ''' Display texts of enum values on the computer screen, from the localization tables: the
    ''' category is the enum's name and the key the value's name (with the default language as
    ''' fallback; a text found nowhere shows the value's name).
    ''' </summary>
    Module EnumTexts

        Public Function GetLocalizedEnumText(Of T As Structure)(value As T) As String
            Return GetLocalizedEnumText(GetType(T), value)
        End Function

        ''' <summary>
        ''' A value with no name of its own (a combination of flags, or a number outside the enum)
        ''' shows its number.
        ''' </summary>
        Private Function GetLocalizedEnumText(enumType As Type, value As Object) As String
            Dim name As String = [Enum].GetName(enumType, value)
            If String.IsNullOrEmpty(name) Then Return Convert.ToInt64(value).ToString()
            Return LocalizationService.Instance.GetString(enumType.Name, name, True)
        End Function

        ''' <summary>
        ''' The name of a remote command, as the command lists show it.
        ''' </summary>
        Public Function GetRemoteCommandNameFromId(remoteCommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs) As String
            Return GetLocalizedEnumText(GetType(EvvaLinCommon.ManagedEnums.RemoteCommandIDs), remoteCommandId)
        End Function

        ''' <summary>
        ''' The text of a remote command's status (pending, sent, executing, complete, failed ...).
        ''' </summary>
        Public Function GetRemoteCommandStatusFromId(status As EvvaLinCommon.ManagedEnums.RemoteCommandStatus) As String
            Return GetLocalizedEnumText(GetType(EvvaLinCommon.ManagedEnums.RemoteCommandStatus), status)
        End Function

    End Module
End Namespace
