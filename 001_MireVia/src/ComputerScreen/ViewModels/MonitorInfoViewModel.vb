' Describes one monitor as settable properties for display, with no logic of its own.
Imports EvvaLinCommon

Namespace ComputerScreen.ViewModels
    Public Class MonitorInfoViewModel : Inherits IxbeDor.ViewModelBase

        Public Property MonitorId() As Integer
        Public Property Name() As String
        Public Property GroupName() As String
        Public Property GroupIds() As IList(Of Integer)
        Public Property AlertTemplate() As String
        Public Property IsInternal() As Boolean
        Public Property IsIgnored() As Boolean
        Public Property IsScriptDisabled() As Boolean

        ''' <summary>
        ''' Service, Where and What start as empty strings and When starts as a zero-length
        ''' TimeSpan, so readers get non-null values before anything is assigned. The other
        ''' reference properties, including GroupIds, start as Nothing.
        ''' </summary>
        Public Property Service() As String = String.Empty
        Public Property Where() As String = String.Empty
        Public Property What() As String = String.Empty
        Public Property [When]() As TimeSpan = New TimeSpan()

    End Class

End Namespace
