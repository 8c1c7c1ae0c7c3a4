Imports System.Collections.Concurrent
Imports EvvaLin.Interfaces

Namespace EvvaLinCommon
    ''' <summary>
    ''' An alert template (alerttemplate row): what is done when a monitor fails.
    ''' </summary>
    Public Interface IAlertTemplate
        ReadOnly Property Id As Integer
        ReadOnly Property Name As String
    End Interface

    Public Interface IAlertTemplateFactory
        Function GetAlertTemplateByID(id As Integer, useCache As Boolean) As IAlertTemplate
    End Interface

    Public Class AlertTemplate
        Implements IAlertTemplate

        Public Sub New(id As Integer, name As String)
            Me.Id = id
            Me.Name = name
        End Sub

        Public ReadOnly Property Id As Integer Implements IAlertTemplate.Id
        Public ReadOnly Property Name As String Implements IAlertTemplate.Name
    End Class

    ''' <summary>
    ''' Reads alert templates by id; with useCache a template read before is not read again.
    ''' An id without a row gives Nothing.
    ''' </summary>
    Public Class AlertTemplateFactory
        Implements IAlertTemplateFactory

        Private Shared ReadOnly _cache As New ConcurrentDictionary(Of Integer, IAlertTemplate)
        Private ReadOnly _factory As IEvvaLinConnectionFactory
        Private ReadOnly _settings As IEvvaLinConnectionSettings
        Private ReadOnly _logger As ILogger

        Public Sub New(factory As IEvvaLinConnectionFactory, settings As IEvvaLinConnectionSettings, logger As ILogger)
            _factory = factory
            _settings = settings
            _logger = logger
        End Sub

        Public Function GetAlertTemplateByID(id As Integer, useCache As Boolean) As IAlertTemplate Implements IAlertTemplateFactory.GetAlertTemplateByID
            Dim template As IAlertTemplate = Nothing
            If useCache AndAlso _cache.TryGetValue(id, template) Then Return template
            Using connection As IEvvaLinConnection = _factory.CreateConnection(_settings)
                Dim query As New ParameterizedQuery With {.Query = "SELECT `AlertActionID`, `Name` FROM `alerttemplate` WHERE `AlertActionID`=@id;"}
                query.Parameters.Add(New QueryParameter("@id", id.ToString()))
                Using ds As DataSet = connection.ExecuteQuery(query)
                    If Not SqlHelper.IsDataSetPopulated(ds) Then
                        _logger?.Warn("Alert template {0} not found.", id.ToString())
                        Return Nothing
                    End If
                    template = New AlertTemplate(Convert.ToInt32(ds.Tables(0).Rows(0)(0)), ds.Tables(0).Rows(0)(1).ToString())
                End Using
            End Using
            _cache(id) = template
            Return template
        End Function
    End Class

    ''' <summary>
    ''' A patch job run on a computer: when it was queued and when it started.
    ''' </summary>
    Public Class PatchJob
        Public Property JobId As Integer
        Public Property ComputerId As Integer
        Public Property QueuedDate As DateTimeOffset
        Public Property StartDate As DateTimeOffset
    End Class
End Namespace
