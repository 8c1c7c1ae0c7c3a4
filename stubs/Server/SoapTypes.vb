' Part of the stand-in for the product's server: the payloads of the WebControlCenter web service,
' with the XML type names and namespaces of the Control Center's client types
' (001_MireVia/src/WebControlCenter/IxbeTro.vb, Reference.vb, Reference.FreshScaleAndHandlers.vb), so that the answers
' read back into them.
Imports System.Xml.Serialization

Namespace WebControlCenter
    <XmlType([Namespace]:="http//www.vendor.example/WebControlCenter/")>
    Public Class ParameterizedQuery
        Public Property Query As String
        Public Property ParameterArray As QueryParameter()
    End Class

    <XmlType([Namespace]:="http//www.vendor.example/WebControlCenter/")>
    Public Class QueryParameter
        Public Property Name As String
        Public Property Data As String
    End Class

    <XmlType([Namespace]:="http//www.CysaRia.com/WebControlCenter/")>
    Public Enum FreshScale
        RequireLive
        PreferLive
        PreferReplicated
        PreferStale
        RequireReplicatedIfAvailable
    End Enum

    <XmlType([Namespace]:="http//www.EvvaLinSoft.com/WebControlCenter/"), XmlInclude(GetType(ParameterizedQuery3))>
    Public Class ParameterizedQuery2
        Inherits ParameterizedQuery
        Public Property Freshness As FreshScale
    End Class

    <XmlType([Namespace]:="http//www.EvvaLinSoft.com/WebControlCenter/")>
    Public Class ParameterizedQuery3
        Inherits ParameterizedQuery2
        Public Property Timeout As Integer
        Public Property LastInsertedId As Long
    End Class

    <XmlType([Namespace]:="http//www.EvvaLinSoft.com/WebControlCenter/")>
    Public Class ParameterizedQueryResult
        Public Property Query As ParameterizedQuery3
        Public Property IntegerResult As Integer
        Public Property StringResult As String
        Public Property DataSetResult As DataSet
        Public Property LastInsertedId As Integer
    End Class
End Namespace
