Imports System.Windows.Data
Imports System.Windows.Markup

Namespace ComputerScreen.Controls
    ''' <summary>
    ''' Converts an Object to another Value
    ''' </summary>
    ''' <remarks>
    ''' Use different objects/values in xaml:
    ''' &lt;c:ObjectToValueConverter x:Key="Converter"&gt;
    '''     &lt;c:KeyValuePair Key="{x:Static System:Boolean.TrueString}" Value="yes" /&gt;
    '''     &lt;c:KeyValuePair Key="{x:Static System:Boolean.FalseString}" Value="no" /&gt;
    ''' &lt;/c:ObjectToValueConverter&gt;
    ''' 
    ''' Use int as string:
    ''' &lt;c:ObjectToValueConverter x:Key="Converter"&gt;
    '''     &lt;c:KeyValuePair Key="0" Value="None" /&gt;
    '''     &lt;c:KeyValuePair Key="1" Value="One" /&gt;
    '''     &lt;c:KeyValuePair Key="2" Value="Two" /&gt;
    ''' &lt;/c:ObjectToValueConverter&gt;
    ''' </remarks>
    <ContentProperty("Pairs")>
    Public Class ObjectToValueConverter
        Implements IValueConverter

        ''' <summary>
        ''' The list of Key-Values object-to-object translations
        ''' </summary>
        Private _pairs As New List(Of KeyValuePair)


        ''' <summary>
        ''' The list of Key/Value pairs.
        ''' </summary>
        ''' <returns></returns>
        Public ReadOnly Property Pairs As System.Collections.IList
            Get
                ' This is the ContentProperty target. XAML child elements are added straight into
                ' _pairs through this list.
                Return _pairs
            End Get
        End Property

        ''' <summary>
        ''' Returns the <see cref="KeyValuePair.Value"/> for a given key.
        ''' </summary>
        ''' <param name="value">The object to search the associated value for.</param>
        ''' <returns><see cref="Pairs"/>.<see cref="KeyValuePair.Value">Value</see> for a given Key, if found; otherwise Nothing.</returns>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            ' The dictionary is built only once, on the first conversion that finds at least one
            ' pair. Pairs added after that are never seen.
            If _pairDict Is Nothing AndAlso Pairs.Count > 0 Then ' needed because of XAMLS weird behaviour. First constructor, then all properties are set and then collectionitems are added. If we construct _pairDict in constructor, _pairs is empty... (we could also listen for changes in _Pairs...)
                ' Duplicate keys make ToDictionary throw ArgumentException. Keys compare with
                ' Equals, so a key written as the string "0" never matches an Integer 0 value.
                _pairDict = _pairs.ToDictionary(Of Object, Object)(Function(kvp) kvp.Key, Function(kvp) kvp.Value)
            End If
            ' An empty Pairs list, a Nothing value or an unknown value all give Nothing.
            If _pairDict Is Nothing OrElse value Is Nothing OrElse Not _pairDict.ContainsKey(value) Then
                Return Nothing
            End If

            Return _pairDict(value)
        End Function

        ''' <summary>
        ''' Holds a Dictionary of <see cref="KeyValuePair" /> objects for faster access.
        ''' </summary>
        Private _pairDict As IDictionary(Of Object, Object)

        ''' <summary>
        ''' One-way only; a binding that writes back will throw.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>
    ''' A mutable key/value entry, so XAML can set Key and Value as attributes.
    ''' </summary>
    Public Class KeyValuePair

        ''' <summary>
        ''' Gets/Sets the Key of this <see cref="KeyValuePair"/>.
        ''' </summary>
        ''' <value>The key.</value>
        Public Property Key() As Object
            Get
                Return _Key
            End Get
            Set(ByVal value As Object)
                _Key = value
            End Set
        End Property
        Private _Key As Object

        ''' <summary>
        ''' Gets / Sets the value.
        ''' </summary>
        ''' <value>The value.</value>
        Public Property Value() As Object
            Get
                Return _Value
            End Get
            Set(ByVal value As Object)
                _Value = value
            End Set
        End Property
        Private _Value As Object
    End Class
End Namespace
