' Implements ILogger with empty bodies in every logging method, so messages at every level, and
' any format arguments passed to the ParamArray overloads, are accepted and discarded. Callers can
' log freely without producing output or side effects. The only state is the TargetClass
' auto-property, which is stored but not read by any method in this class.
Imports EvvaLin.Interfaces

Namespace DataAccessLayer
    Public Class Logger
        Implements ILogger

        Public Sub Debug(message As String) Implements ILogger.Debug
        End Sub

        Public Sub Debug(message As String, ParamArray args As String()) Implements ILogger.Debug
        End Sub

        Public Sub [Error](message As String) Implements ILogger.[Error]
        End Sub

        Public Sub [Error](message As String, ParamArray args As String()) Implements ILogger.[Error]
        End Sub

        Public Sub Fatal(message As String) Implements ILogger.Fatal
        End Sub

        Public Sub Fatal(message As String, ParamArray args As String()) Implements ILogger.Fatal
        End Sub

        Public Sub Info(message As String) Implements ILogger.Info
        End Sub

        Public Sub Info(message As String, ParamArray args As String()) Implements ILogger.Info
        End Sub

        Public Property TargetClass As Type Implements ILogger.TargetClass

        Public Sub Trace(message As String) Implements ILogger.Trace
        End Sub

        Public Sub Trace(message As String, ParamArray args As String()) Implements ILogger.Trace
        End Sub

        Public Sub Warn(message As String) Implements ILogger.Warn
        End Sub

        Public Sub Warn(message As String, ParamArray args As String()) Implements ILogger.Warn
        End Sub
    End Class
End Namespace
