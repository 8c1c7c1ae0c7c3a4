' Describes a user folder by its id, its name and whether it is enabled for SSO. The values are
' fixed when it is built. ToString returns Name, so joined lists show folder names.
Namespace SSO.DomainModels
    Public Class UserFolder
        Public Sub New(id As Integer, name As String, isEnabled As Boolean)
            _Id = id
            _Name = name
            _IsEnabled = isEnabled
        End Sub

        Public ReadOnly Property Id As Integer
            Get
                Return _Id
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property

        ''' <summary>
        ''' AuditHelper.AuditUserMove reads this flag to decide whether moved users are logged as
        ''' enabled or disabled.
        ''' </summary>
        Public ReadOnly Property IsEnabled As Boolean
            Get
                Return _IsEnabled
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Name
        End Function

        Private _Id As Integer
        Private _Name As String
        Private _IsEnabled As Boolean
    End Class
End Namespace
