Namespace MessagingService.InternalCommands.Computer
  ''' <summary>
  ''' Sets the self-collection template of one computer.
  ''' </summary>
  Public Class ChangeSelfCollectionMessage
    Inherits ComputerInternalCommandMessageBase

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.ChangeSelfCollection
      End Get
    End Property

    Public Property TemplateId As Integer

    ' The SNMP settings sent with the template when the computer overrides its location's: the
    ' version, for v3 the user, secrets and their algorithms, for v1/v2 the community.
    Public Property UseLocationSettings As Boolean
    Public Property Version As SnmpVersion
    Public Property User As String
    Public Property AuthPass As String
    Public Property EncryptionPass As String
    Public Property AuthType As EvvaLinCommon.ManagedEnums.SnmpV3AuthType
    Public Property EncryptionType As EvvaLinCommon.ManagedEnums.SnmpV3EncryptionType
    Public Property CommunityName As String

    Public Sub New(ComputerId As Integer, TemplateId As Integer)
      MyBase.New(ComputerId)
      Me.TemplateId = TemplateId
    End Sub
  End Class
End Namespace
