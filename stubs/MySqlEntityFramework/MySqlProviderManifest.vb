' Stand-in for the provider manifest of MySQL Connector/NET's Entity Framework provider: the store
' types of ProviderManifest.xml and how EDM types map to them and back.
Imports System.Xml

Public Class MySqlProviderManifest
    Inherits DbXmlEnabledProviderManifest

    Public Sub New(manifestToken As String)
        MyBase.New(GetManifestReader())
        Me.ManifestToken = manifestToken
    End Sub

    Public ReadOnly Property ManifestToken As String

    Private Shared Function GetManifestReader() As XmlReader
        Dim stream = GetType(MySqlProviderManifest).Assembly.GetManifestResourceStream("MySqlEntityFramework.ProviderManifest.xml")
        Return XmlReader.Create(stream)
    End Function

    Protected Overrides Function GetDbInformation(informationType As String) As XmlReader
        ' Only code-first models are used: there are no store schema definitions to hand out.
        Throw New ProviderIncompatibleException("The MySQL provider has no " & informationType & ".")
    End Function

    ''' <summary>
    ''' Store type (as read from the store model) to the EDM primitive type it holds.
    ''' </summary>
    Public Overrides Function GetEdmType(storeType As TypeUsage) As TypeUsage
        Dim storeName As String = storeType.EdmType.Name.ToLowerInvariant()
        Dim primitive As PrimitiveType = PrimitiveType.GetEdmPrimitiveType(CType(storeType.EdmType, PrimitiveType).PrimitiveTypeKind)
        Select Case storeName
            Case "varchar"
                Dim maxLength As Facet = Nothing
                If storeType.Facets.TryGetValue("MaxLength", False, maxLength) AndAlso maxLength.Value IsNot Nothing AndAlso Not maxLength.IsUnbounded Then
                    Return TypeUsage.CreateStringTypeUsage(primitive, True, False, CInt(maxLength.Value))
                End If
                Return TypeUsage.CreateStringTypeUsage(primitive, True, False)
            Case "longtext"
                Return TypeUsage.CreateStringTypeUsage(primitive, True, False)
            Case "longblob"
                Return TypeUsage.CreateBinaryTypeUsage(primitive, False)
            Case "decimal"
                Dim precision As Facet = Nothing
                Dim scale As Facet = Nothing
                If storeType.Facets.TryGetValue("Precision", False, precision) AndAlso storeType.Facets.TryGetValue("Scale", False, scale) AndAlso precision.Value IsNot Nothing AndAlso scale.Value IsNot Nothing Then
                    Return TypeUsage.CreateDecimalTypeUsage(primitive, CByte(precision.Value), CByte(scale.Value))
                End If
                Return TypeUsage.CreateDecimalTypeUsage(primitive)
            Case Else
                Return TypeUsage.CreateDefaultTypeUsage(primitive)
        End Select
    End Function

    ''' <summary>
    ''' EDM type of a model property to the MySQL column type it is stored in. Strings without a
    ''' length are longtext, strings with one varchar(n).
    ''' </summary>
    Public Overrides Function GetStoreType(edmType As TypeUsage) As TypeUsage
        Dim primitive = TryCast(edmType.EdmType, PrimitiveType)
        If primitive Is Nothing Then
            Throw New ArgumentException("The MySQL provider maps only primitive types, not " & edmType.EdmType.Name & ".")
        End If
        Select Case primitive.PrimitiveTypeKind
            Case PrimitiveTypeKind.Boolean : Return Store("bool")
            Case PrimitiveTypeKind.SByte : Return Store("tinyint")
            Case PrimitiveTypeKind.Byte : Return Store("utinyint")
            Case PrimitiveTypeKind.Int16 : Return Store("smallint")
            Case PrimitiveTypeKind.Int32 : Return Store("int")
            Case PrimitiveTypeKind.Int64 : Return Store("bigint")
            Case PrimitiveTypeKind.Single : Return Store("float")
            Case PrimitiveTypeKind.Double : Return Store("double")
            Case PrimitiveTypeKind.DateTime : Return Store("datetime")
            Case PrimitiveTypeKind.Time : Return Store("time")
            Case PrimitiveTypeKind.Guid : Return Store("guid")
            Case PrimitiveTypeKind.Decimal
                Dim precision As Facet = Nothing
                Dim scale As Facet = Nothing
                Dim p As Byte = 18
                Dim s As Byte = 2
                If edmType.Facets.TryGetValue("Precision", False, precision) AndAlso precision.Value IsNot Nothing Then p = CByte(precision.Value)
                If edmType.Facets.TryGetValue("Scale", False, scale) AndAlso scale.Value IsNot Nothing Then s = CByte(scale.Value)
                Return TypeUsage.CreateDecimalTypeUsage(StoreTypeNameToStorePrimitiveType("decimal"), p, s)
            Case PrimitiveTypeKind.String
                Dim maxLength As Facet = Nothing
                If edmType.Facets.TryGetValue("MaxLength", False, maxLength) AndAlso maxLength.Value IsNot Nothing AndAlso Not maxLength.IsUnbounded AndAlso CInt(maxLength.Value) <= 65535 Then
                    Return TypeUsage.CreateStringTypeUsage(StoreTypeNameToStorePrimitiveType("varchar"), True, False, CInt(maxLength.Value))
                End If
                Return TypeUsage.CreateStringTypeUsage(StoreTypeNameToStorePrimitiveType("longtext"), True, False)
            Case PrimitiveTypeKind.Binary
                Return TypeUsage.CreateBinaryTypeUsage(StoreTypeNameToStorePrimitiveType("longblob"), False)
            Case Else
                Throw New NotSupportedException("The MySQL provider has no store type for " & primitive.PrimitiveTypeKind.ToString() & ".")
        End Select
    End Function

    Private Function Store(name As String) As TypeUsage
        Return TypeUsage.CreateDefaultTypeUsage(StoreTypeNameToStorePrimitiveType(name))
    End Function
End Class
