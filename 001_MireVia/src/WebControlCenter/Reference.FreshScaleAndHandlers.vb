Namespace WebControlCenter
    
    '''<remarks/>
    <Global.System.SerializableAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0"),  _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http//www.CysaRia.com/WebControlCenter/")>  _
    Public Enum FreshScale
        
        '''<remarks/>
        RequireLive
        
        '''<remarks/>
        PreferLive
        
        '''<remarks/>
        PreferReplicated
        
        '''<remarks/>
        PreferStale
        
        '''<remarks/>
        RequireReplicatedIfAvailable
    End Enum
    
    '''<remarks/>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub GetValuesTable2CompletedEventHandler(ByVal sender As Object, ByVal e As GetValuesTable2CompletedEventArgs)
    
    '''<remarks/>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub ExecuteParameterizedDataTable2CompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteParameterizedDataTable2CompletedEventArgs)
    
    '''<remarks/>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub ExecuteParameterizedDataTable3CompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteParameterizedDataTable3CompletedEventArgs)
    
    '''<remarks/>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub ExecuteParameterizedQuery2CompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteParameterizedQuery2CompletedEventArgs)
    
    '''<remarks/>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub ExecuteParameterizedQuery3CompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteParameterizedQuery3CompletedEventArgs)
    
    '''<remarks/>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub ExecuteParameterizedScalarQuery2CompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteParameterizedScalarQuery2CompletedEventArgs)
    
    '''<remarks/>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub ExecuteParameterizedScalarQuery3CompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteParameterizedScalarQuery3CompletedEventArgs)
    
    '''<remarks/>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub ExecuteDataTableWithNoTimeChangeCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteDataTableWithNoTimeChangeCompletedEventArgs)
    
    '''<remarks/>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")>  _
    Public Delegate Sub ExecuteDataTableXMLCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteDataTableXMLCompletedEventArgs)
    
End Namespace
