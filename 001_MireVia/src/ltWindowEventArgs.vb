' Event data for window requests. It carries either a form with arguments, or an item type with
' identifiers and arguments.
Imports Microsoft.VisualBasic

Public Class ltWindowEventArgs
    Inherits EventArgs
    Dim m_Form As Form = Nothing
    ''' <summary>
    ''' Starts as an empty Hashtable, so Args is never Nothing after the parameterless or form-only
    ''' constructors. The other constructors store whatever Hashtable they are given.
    ''' </summary>
    Dim m_Args As New Hashtable()

    Dim m_ItemType As modEnums.LTItemType
    Dim m_IDs() As Integer = Nothing

    Public Sub New()
    End Sub

    Public Sub New(ByVal form As Form)
        Me.m_Form = form
    End Sub
    Public Sub New(ByVal form As Form, ByVal args As Hashtable)
        Me.m_Form = form
        Me.m_Args = args
    End Sub
    Public Sub New(ByVal type As Integer, ByVal ids As Integer(), ByVal args As Hashtable)
        Me.m_ItemType = type
        Me.m_IDs = ids
        Me.m_Args = args
    End Sub

    Public Property Form() As Form
        Get
            Return Me.m_Form
        End Get
        Set(ByVal value As Form)
            Me.m_Form = value
        End Set
    End Property

    Public Property Args() As Hashtable
        Get
            Return Me.m_Args
        End Get
        Set(ByVal value As Hashtable)
            Me.m_Args = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the LTItemType field as an Integer, relying on implicit enum conversion.
    ''' </summary>
    Public Property Type() As Integer
        Get
            Return Me.m_ItemType
        End Get
        Set(ByVal value As Integer)
            Me.m_ItemType = value
        End Set
    End Property
End Class
