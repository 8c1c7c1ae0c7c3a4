' Stand-in for Crystal Reports (CrystalDecisions.Shared): the enums, export options, logon and
' parameter values that the report code sets. Part of a plain stand-in for the report engine,
' which is not to be had here.
Namespace CrystalDecisions.Shared

    Public Enum FieldValueType
        Int8sField
        Int8uField
        Int16sField
        Int16uField
        Int32sField
        Int32uField
        NumberField
        CurrencyField
        DateField
        TimeField
        StringField
        TransientMemoField
        PersistentMemoField
        DateTimeField
    End Enum

    Public Enum FieldKind
        DatabaseField
        FormulaField
        ParameterField
    End Enum

    Public Enum ReportObjectKind
        FieldObject
        SubreportObject
    End Enum

    Public Enum SortDirection
        AscendingOrder
        DescendingOrder
    End Enum

    Public Enum ExportFormatType
        NoFormat
        WordForWindows
        Excel
        PortableDocFormat
    End Enum

    Public Enum ExportDestinationType
        NoDestination
        DiskFile
    End Enum

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

    Public Class PdfRtfWordFormatOptions
        Public Property UsePageRange As Boolean
    End Class

    Public Class ExportOptions
        Public Property ExportFormatType As ExportFormatType
        Public Property ExportDestinationType As ExportDestinationType
        Public Property DestinationOptions As Object
    End Class

    Public Class NameValuePair2
        Public Sub New(name As Object, value As Object)
            Me.Name = name
            Me.Value = value
        End Sub

        Public Property Name As Object
        Public Property Value As Object
    End Class

    Public Class DbConnectionAttributes
        Private ReadOnly _collection As New List(Of NameValuePair2)

        Public ReadOnly Property Collection As List(Of NameValuePair2)
            Get
                Return _collection
            End Get
        End Property
    End Class

    Public Class ConnectionInfo
        Public Property ServerName As String = String.Empty
        Public Property DatabaseName As String = String.Empty
        Public Property UserID As String = String.Empty
        Public Property Password As String = String.Empty
        Public Property Attributes As New DbConnectionAttributes
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

    Public MustInherit Class ParameterValue
    End Class

    Public Class ParameterDiscreteValue
        Inherits ParameterValue

        Public Property Value As Object
    End Class

    ''' <summary>The values given to one report parameter.</summary>
    Public Class ParameterValues
        Inherits System.Collections.ObjectModel.Collection(Of ParameterValue)

        ''' <summary>
        ''' A discrete value is stored as a copy, so a caller may reuse one value object for
        ''' several parameters.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As ParameterValue)
            Dim discrete = TryCast(item, ParameterDiscreteValue)
            If discrete IsNot Nothing Then item = New ParameterDiscreteValue With {.Value = discrete.Value}
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class PrintOptions
        Public Property PrinterName As String = String.Empty
    End Class

End Namespace
