Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WsPepOffline
    
    ''' <summary>
    ''' Handler signatures for the asynchronous completion events of the offline records service,
    ''' one per operation: diagnosis, record, response and service test.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InserirDiagPacCompletedEventHandler(ByVal sender As Object, ByVal e As InserirDiagPacCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InserirProntuPacCompletedEventHandler(ByVal sender As Object, ByVal e As InserirProntuPacCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InserirRespPacCompletedEventHandler(ByVal sender As Object, ByVal e As InserirRespPacCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub TestarWebServiceCompletedEventHandler(ByVal sender As Object, ByVal e As TestarWebServiceCompletedEventArgs)
    
End Namespace
