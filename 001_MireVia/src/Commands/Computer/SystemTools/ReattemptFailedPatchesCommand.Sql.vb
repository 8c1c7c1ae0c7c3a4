Namespace Commands.Computer.SystemTools
    Partial Public Class ReattemptFailedPatchesCommand

        ''' <summary>
        ''' Set by Execute: the retry works on the Patch Manager's hotfix rows (the patching the
        ''' agents read), not on the legacy patch lists.
        ''' </summary>
        Private _usingNewPatching As Boolean

        ''' <summary>
        ''' Clears the failed state of the computer's hotfix rows ({0}: the computer id), so the
        ''' next patch window tries those patches again.
        ''' </summary>
        Private Const SQL_FOR_COMPUTER As String = "UPDATE `hotfix` SET `Failed` = 0 WHERE `ComputerID` = {0} AND `Failed` <> 0;"

        ''' <summary>The same for several computers ({0}: the comma separated computer ids).</summary>
        Private Const SQL_FOR_COMPUTER_LIST As String = "UPDATE `hotfix` SET `Failed` = 0 WHERE `ComputerID` IN ({0}) AND `Failed` <> 0;"

    End Class
End Namespace
