Imports System.ComponentModel
Imports System.Threading
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebControlCenter
    ' The client of the server's ControlCenter.asmx web service (web mode: a server name that is
    ' an http(s) URL). Each call goes to the service as a SOAP request; the *Async calls raise the
    ' matching *Completed event with the caller's user state.

    Public Delegate Sub ExecuteParameterizedQueryCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteParameterizedQueryCompletedEventArgs)
    Public Delegate Sub ExecuteParameterizedDataTableCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteParameterizedDataTableCompletedEventArgs)
    Public Delegate Sub ExecuteParameterizedScalarQueryCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteParameterizedScalarQueryCompletedEventArgs)

    <WebServiceBinding(Name:="ControlCenterSoap", [Namespace]:=WebControlCenter.ServiceNamespace),
     XmlInclude(GetType(ParameterizedQuery2)), XmlInclude(GetType(ParameterizedQuery3))>
    Public Class WebControlCenter
        Inherits SoapHttpClientProtocol

        Public Const ServiceNamespace As String = "http//www.vendor.example/WebControlCenter/"
        <SoapDocumentMethod(ServiceNamespace & "TestLogin", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function TestLogin(username As String, password As String) As String
            Dim results() As Object = Me.Invoke("TestLogin", New Object() {username, password})
            Return CType(results(0), String)
        End Function
        <SoapDocumentMethod(ServiceNamespace & "SetCulture", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub SetCulture(username As String, password As String, culture As String)
            Me.Invoke("SetCulture", New Object() {username, password, culture})
        End Sub
        <SoapDocumentMethod(ServiceNamespace & "FinishSession", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub FinishSession()
            Me.Invoke("FinishSession", New Object() {})
        End Sub
        <SoapDocumentMethod(ServiceNamespace & "CommandExecute", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub CommandExecute(username As String, password As String, sql As String, parameterName As String, data As Byte(), culture As String)
            Me.Invoke("CommandExecute", New Object() {username, password, sql, parameterName, data, culture})
        End Sub
        <SoapDocumentMethod(ServiceNamespace & "GetFileList", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetFileList(username As String, password As String, computerId As String) As String
            Dim results() As Object = Me.Invoke("GetFileList", New Object() {username, password, computerId})
            Return CType(results(0), String)
        End Function
        <SoapDocumentMethod(ServiceNamespace & "GetFile", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetFile(username As String, password As String, computerId As String, fileName As String) As Byte()
            Dim results() As Object = Me.Invoke("GetFile", New Object() {username, password, computerId, fileName})
            Return CType(results(0), Byte())
        End Function
        <SoapDocumentMethod(ServiceNamespace & "GetScreenShot", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetScreenShot(username As String, password As String, computerId As String, userId As String) As Byte()
            Dim results() As Object = Me.Invoke("GetScreenShot", New Object() {username, password, computerId, userId})
            Return CType(results(0), Byte())
        End Function
        <SoapDocumentMethod(ServiceNamespace & "UploadFile", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function UploadFile(username As String, password As String, fileName As String, data As Byte()) As Boolean
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {username, password, fileName, data})
            Return CType(results(0), Boolean)
        End Function
        <SoapDocumentMethod(ServiceNamespace & "ExecuteParameterizedQuery", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ExecuteParameterizedQuery(username As String, password As String, query As ParameterizedQuery, culture As String) As Integer
            Dim results() As Object = Me.Invoke("ExecuteParameterizedQuery", New Object() {username, password, query, culture})
            Return CType(results(0), Integer)
        End Function
        Public Event ExecuteParameterizedQueryCompleted As ExecuteParameterizedQueryCompletedEventHandler
        Private onExecuteParameterizedQueryCompleted As SendOrPostCallback

        Public Sub ExecuteParameterizedQueryAsync(username As String, password As String, query As ParameterizedQuery, culture As String, userState As Object)
            If onExecuteParameterizedQueryCompleted Is Nothing Then onExecuteParameterizedQueryCompleted = AddressOf OnExecuteParameterizedQueryOperationCompleted
            Me.InvokeAsync("ExecuteParameterizedQuery", New Object() {username, password, query, culture}, onExecuteParameterizedQueryCompleted, userState)
        End Sub

        Private Sub OnExecuteParameterizedQueryOperationCompleted(arg As Object)
            Dim e As InvokeCompletedEventArgs = CType(arg, InvokeCompletedEventArgs)
            RaiseEvent ExecuteParameterizedQueryCompleted(Me, New ExecuteParameterizedQueryCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End Sub
        <SoapDocumentMethod(ServiceNamespace & "ExecuteParameterizedQuery2", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ExecuteParameterizedQuery2(username As String, password As String, query As ParameterizedQuery2, culture As String) As Integer
            Dim results() As Object = Me.Invoke("ExecuteParameterizedQuery2", New Object() {username, password, query, culture})
            Return CType(results(0), Integer)
        End Function
        Public Event ExecuteParameterizedQuery2Completed As ExecuteParameterizedQuery2CompletedEventHandler
        Private onExecuteParameterizedQuery2Completed As SendOrPostCallback

        Public Sub ExecuteParameterizedQuery2Async(username As String, password As String, query As ParameterizedQuery2, culture As String, userState As Object)
            If onExecuteParameterizedQuery2Completed Is Nothing Then onExecuteParameterizedQuery2Completed = AddressOf OnExecuteParameterizedQuery2OperationCompleted
            Me.InvokeAsync("ExecuteParameterizedQuery2", New Object() {username, password, query, culture}, onExecuteParameterizedQuery2Completed, userState)
        End Sub

        Private Sub OnExecuteParameterizedQuery2OperationCompleted(arg As Object)
            Dim e As InvokeCompletedEventArgs = CType(arg, InvokeCompletedEventArgs)
            RaiseEvent ExecuteParameterizedQuery2Completed(Me, New ExecuteParameterizedQuery2CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End Sub
        <SoapDocumentMethod(ServiceNamespace & "ExecuteParameterizedQuery3", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ExecuteParameterizedQuery3(username As String, password As String, query As ParameterizedQuery3, culture As String) As ParameterizedQueryResult
            Dim results() As Object = Me.Invoke("ExecuteParameterizedQuery3", New Object() {username, password, query, culture})
            Return CType(results(0), ParameterizedQueryResult)
        End Function
        Public Event ExecuteParameterizedQuery3Completed As ExecuteParameterizedQuery3CompletedEventHandler
        Private onExecuteParameterizedQuery3Completed As SendOrPostCallback

        Public Sub ExecuteParameterizedQuery3Async(username As String, password As String, query As ParameterizedQuery3, culture As String, userState As Object)
            If onExecuteParameterizedQuery3Completed Is Nothing Then onExecuteParameterizedQuery3Completed = AddressOf OnExecuteParameterizedQuery3OperationCompleted
            Me.InvokeAsync("ExecuteParameterizedQuery3", New Object() {username, password, query, culture}, onExecuteParameterizedQuery3Completed, userState)
        End Sub

        Private Sub OnExecuteParameterizedQuery3OperationCompleted(arg As Object)
            Dim e As InvokeCompletedEventArgs = CType(arg, InvokeCompletedEventArgs)
            RaiseEvent ExecuteParameterizedQuery3Completed(Me, New ExecuteParameterizedQuery3CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End Sub
        <SoapDocumentMethod(ServiceNamespace & "ExecuteParameterizedDataTable", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ExecuteParameterizedDataTable(username As String, password As String, query As ParameterizedQuery, culture As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ExecuteParameterizedDataTable", New Object() {username, password, query, culture})
            Return CType(results(0), System.Data.DataSet)
        End Function
        Public Event ExecuteParameterizedDataTableCompleted As ExecuteParameterizedDataTableCompletedEventHandler
        Private onExecuteParameterizedDataTableCompleted As SendOrPostCallback

        Public Sub ExecuteParameterizedDataTableAsync(username As String, password As String, query As ParameterizedQuery, culture As String, userState As Object)
            If onExecuteParameterizedDataTableCompleted Is Nothing Then onExecuteParameterizedDataTableCompleted = AddressOf OnExecuteParameterizedDataTableOperationCompleted
            Me.InvokeAsync("ExecuteParameterizedDataTable", New Object() {username, password, query, culture}, onExecuteParameterizedDataTableCompleted, userState)
        End Sub

        Private Sub OnExecuteParameterizedDataTableOperationCompleted(arg As Object)
            Dim e As InvokeCompletedEventArgs = CType(arg, InvokeCompletedEventArgs)
            RaiseEvent ExecuteParameterizedDataTableCompleted(Me, New ExecuteParameterizedDataTableCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End Sub
        <SoapDocumentMethod(ServiceNamespace & "ExecuteParameterizedDataTable2", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ExecuteParameterizedDataTable2(username As String, password As String, query As ParameterizedQuery2, culture As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ExecuteParameterizedDataTable2", New Object() {username, password, query, culture})
            Return CType(results(0), System.Data.DataSet)
        End Function
        Public Event ExecuteParameterizedDataTable2Completed As ExecuteParameterizedDataTable2CompletedEventHandler
        Private onExecuteParameterizedDataTable2Completed As SendOrPostCallback

        Public Sub ExecuteParameterizedDataTable2Async(username As String, password As String, query As ParameterizedQuery2, culture As String, userState As Object)
            If onExecuteParameterizedDataTable2Completed Is Nothing Then onExecuteParameterizedDataTable2Completed = AddressOf OnExecuteParameterizedDataTable2OperationCompleted
            Me.InvokeAsync("ExecuteParameterizedDataTable2", New Object() {username, password, query, culture}, onExecuteParameterizedDataTable2Completed, userState)
        End Sub

        Private Sub OnExecuteParameterizedDataTable2OperationCompleted(arg As Object)
            Dim e As InvokeCompletedEventArgs = CType(arg, InvokeCompletedEventArgs)
            RaiseEvent ExecuteParameterizedDataTable2Completed(Me, New ExecuteParameterizedDataTable2CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End Sub
        <SoapDocumentMethod(ServiceNamespace & "ExecuteParameterizedDataTable3", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ExecuteParameterizedDataTable3(username As String, password As String, query As ParameterizedQuery3, culture As String) As ParameterizedQueryResult
            Dim results() As Object = Me.Invoke("ExecuteParameterizedDataTable3", New Object() {username, password, query, culture})
            Return CType(results(0), ParameterizedQueryResult)
        End Function
        Public Event ExecuteParameterizedDataTable3Completed As ExecuteParameterizedDataTable3CompletedEventHandler
        Private onExecuteParameterizedDataTable3Completed As SendOrPostCallback

        Public Sub ExecuteParameterizedDataTable3Async(username As String, password As String, query As ParameterizedQuery3, culture As String, userState As Object)
            If onExecuteParameterizedDataTable3Completed Is Nothing Then onExecuteParameterizedDataTable3Completed = AddressOf OnExecuteParameterizedDataTable3OperationCompleted
            Me.InvokeAsync("ExecuteParameterizedDataTable3", New Object() {username, password, query, culture}, onExecuteParameterizedDataTable3Completed, userState)
        End Sub

        Private Sub OnExecuteParameterizedDataTable3OperationCompleted(arg As Object)
            Dim e As InvokeCompletedEventArgs = CType(arg, InvokeCompletedEventArgs)
            RaiseEvent ExecuteParameterizedDataTable3Completed(Me, New ExecuteParameterizedDataTable3CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End Sub
        <SoapDocumentMethod(ServiceNamespace & "ExecuteParameterizedScalarQuery", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ExecuteParameterizedScalarQuery(username As String, password As String, query As ParameterizedQuery, culture As String) As String
            Dim results() As Object = Me.Invoke("ExecuteParameterizedScalarQuery", New Object() {username, password, query, culture})
            Return CType(results(0), String)
        End Function
        Public Event ExecuteParameterizedScalarQueryCompleted As ExecuteParameterizedScalarQueryCompletedEventHandler
        Private onExecuteParameterizedScalarQueryCompleted As SendOrPostCallback

        Public Sub ExecuteParameterizedScalarQueryAsync(username As String, password As String, query As ParameterizedQuery, culture As String, userState As Object)
            If onExecuteParameterizedScalarQueryCompleted Is Nothing Then onExecuteParameterizedScalarQueryCompleted = AddressOf OnExecuteParameterizedScalarQueryOperationCompleted
            Me.InvokeAsync("ExecuteParameterizedScalarQuery", New Object() {username, password, query, culture}, onExecuteParameterizedScalarQueryCompleted, userState)
        End Sub

        Private Sub OnExecuteParameterizedScalarQueryOperationCompleted(arg As Object)
            Dim e As InvokeCompletedEventArgs = CType(arg, InvokeCompletedEventArgs)
            RaiseEvent ExecuteParameterizedScalarQueryCompleted(Me, New ExecuteParameterizedScalarQueryCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End Sub
        <SoapDocumentMethod(ServiceNamespace & "ExecuteParameterizedScalarQuery2", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ExecuteParameterizedScalarQuery2(username As String, password As String, query As ParameterizedQuery2, culture As String) As String
            Dim results() As Object = Me.Invoke("ExecuteParameterizedScalarQuery2", New Object() {username, password, query, culture})
            Return CType(results(0), String)
        End Function
        Public Event ExecuteParameterizedScalarQuery2Completed As ExecuteParameterizedScalarQuery2CompletedEventHandler
        Private onExecuteParameterizedScalarQuery2Completed As SendOrPostCallback

        Public Sub ExecuteParameterizedScalarQuery2Async(username As String, password As String, query As ParameterizedQuery2, culture As String, userState As Object)
            If onExecuteParameterizedScalarQuery2Completed Is Nothing Then onExecuteParameterizedScalarQuery2Completed = AddressOf OnExecuteParameterizedScalarQuery2OperationCompleted
            Me.InvokeAsync("ExecuteParameterizedScalarQuery2", New Object() {username, password, query, culture}, onExecuteParameterizedScalarQuery2Completed, userState)
        End Sub

        Private Sub OnExecuteParameterizedScalarQuery2OperationCompleted(arg As Object)
            Dim e As InvokeCompletedEventArgs = CType(arg, InvokeCompletedEventArgs)
            RaiseEvent ExecuteParameterizedScalarQuery2Completed(Me, New ExecuteParameterizedScalarQuery2CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End Sub
        <SoapDocumentMethod(ServiceNamespace & "ExecuteParameterizedScalarQuery3", RequestNamespace:=ServiceNamespace, ResponseNamespace:=ServiceNamespace, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ExecuteParameterizedScalarQuery3(username As String, password As String, query As ParameterizedQuery3, culture As String) As ParameterizedQueryResult
            Dim results() As Object = Me.Invoke("ExecuteParameterizedScalarQuery3", New Object() {username, password, query, culture})
            Return CType(results(0), ParameterizedQueryResult)
        End Function
        Public Event ExecuteParameterizedScalarQuery3Completed As ExecuteParameterizedScalarQuery3CompletedEventHandler
        Private onExecuteParameterizedScalarQuery3Completed As SendOrPostCallback

        Public Sub ExecuteParameterizedScalarQuery3Async(username As String, password As String, query As ParameterizedQuery3, culture As String, userState As Object)
            If onExecuteParameterizedScalarQuery3Completed Is Nothing Then onExecuteParameterizedScalarQuery3Completed = AddressOf OnExecuteParameterizedScalarQuery3OperationCompleted
            Me.InvokeAsync("ExecuteParameterizedScalarQuery3", New Object() {username, password, query, culture}, onExecuteParameterizedScalarQuery3Completed, userState)
        End Sub

        Private Sub OnExecuteParameterizedScalarQuery3OperationCompleted(arg As Object)
            Dim e As InvokeCompletedEventArgs = CType(arg, InvokeCompletedEventArgs)
            RaiseEvent ExecuteParameterizedScalarQuery3Completed(Me, New ExecuteParameterizedScalarQuery3CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
        End Sub
    End Class
End Namespace
