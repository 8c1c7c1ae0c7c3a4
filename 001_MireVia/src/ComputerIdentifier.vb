''' <summary>
''' Supplies an id string that stays the same from one instance to the next when a registry wrapper
''' is given and the save works. The constructor reads the ComputerIdentifier value and reuses it if
''' it is non-empty. Otherwise it generates a new GUID and writes it back, so the next instance
''' finds it. Read and write errors are logged, not thrown, and a failed write leaves an id that
''' will not be found next time. Without a wrapper, a fresh GUID is made every time.
''' </summary>
Public Class ComputerIdentifier
    Private Const REG_KEY As String = "ComputerIdentifier"

    Public ReadOnly Property Id As String
        Get
            Return _id
        End Get
    End Property
    Private ReadOnly _id As String = ""

    Public Sub New(regWrap As SystemWrappers.IRegistryKeyWrap)
        If Not (regWrap Is Nothing) Then
            Dim currentId = ""
            Dim doSave As Boolean = False

            Try
                Dim result = regWrap.GetValue(REG_KEY)
                If Not (result Is Nothing) Then
                    currentId = result.ToString()
                End If
            Catch ex As Exception
                PerformanceCounterLocalizationHelpers.Logger.Error("Cannot get ComputerIdentifier from registry: " & ex.Message)
            End Try
            If currentId <> "" Then
                _id = currentId
            Else
                _id = Guid.NewGuid.ToString
                doSave = True
            End If

            Try
                If doSave Then
                    regWrap.SetValue(REG_KEY, _id)
                End If
            Catch ex As Exception
                PerformanceCounterLocalizationHelpers.Logger.Error("Cannot save ComputerIdentifier to registry: " & ex.Message)
            End Try
        Else
            _id = Guid.NewGuid.ToString
            PerformanceCounterLocalizationHelpers.Logger.Error("Invalid registry wrapper in ComputerIdentifier initializer.  Falling back to made-up guid.")
        End If
    End Sub
End Class
