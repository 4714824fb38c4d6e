' Acts as a SOAP client for one remote operation, RetornaChaveAcesso, which sends six strings and
' returns a string. Callers either block on the synchronous method or start the asynchronous
' overloads. The asynchronous path reuses one cached callback, which wraps the framework's
' completion data in typed event arguments and raises the completed event. The shadowed Url and
' UseDefaultCredentials properties share a flag. Because of it, default credentials switched on
' automatically for a localhost endpoint are switched off again when the URL moves elsewhere,
' while a caller's explicit choice is kept.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WsUniAcesso
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first asynchronous call and reused afterwards, so every call passes the
        ''' same delegate.
        ''' </summary>
        Private RetornaChaveAcessoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor enabled default credentials automatically for a local
        ''' endpoint. Any setter call or a non-local starting URL makes it true.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings, and this assignment goes through the
            ' shadowed Url setter below.
            Me.Url = My.MySettings.Default.PepOffLine_WsUniAcesso_Service
            ' For example, host localhost on port 8080 counts as local, so default credentials are
            ' enabled and marked as automatic.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are cleared only when the old URL was local, they were set
                ' automatically, and the new URL is not local. Moving from localhost:8080 to a
                ' remote host clears them, but an explicit caller setting is left alone.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so that the flag stays false.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment, even of the current value, counts as explicit, so later Url
                ' changes will no longer touch credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event RetornaChaveAcessoCompleted As RetornaChaveAcessoCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetornaChaveAcesso", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetornaChaveAcesso(ByVal pCodOperador As String, ByVal pNomeSist As String, ByVal Conace As String, ByVal pNomeServico As String, ByVal pUsername As String, ByVal pPassword As String) As String
            ' Blocks until the response arrives. The single string return value is element 0 of
            ' the returned array.
            Dim results() As Object = Me.Invoke("RetornaChaveAcesso", New Object() {pCodOperador, pNomeSist, Conace, pNomeServico, pUsername, pPassword})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RetornaChaveAcessoAsync(ByVal pCodOperador As String, ByVal pNomeSist As String, ByVal Conace As String, ByVal pNomeServico As String, ByVal pUsername As String, ByVal pPassword As String)
            Me.RetornaChaveAcessoAsync(pCodOperador, pNomeSist, Conace, pNomeServico, pUsername, pPassword, Nothing)
        End Sub
        
        Public Overloads Sub RetornaChaveAcessoAsync(ByVal pCodOperador As String, ByVal pNomeSist As String, ByVal Conace As String, ByVal pNomeServico As String, ByVal pUsername As String, ByVal pPassword As String, ByVal userState As Object)
            If (Me.RetornaChaveAcessoOperationCompleted Is Nothing) Then
                Me.RetornaChaveAcessoOperationCompleted = AddressOf Me.OnRetornaChaveAcessoOperationCompleted
            End If
            ' userState lets callers tell concurrent calls apart, and it is the same key
            ' CancelAsync uses.
            Me.InvokeAsync("RetornaChaveAcesso", New Object() {pCodOperador, pNomeSist, Conace, pNomeServico, pUsername, pPassword}, Me.RetornaChaveAcessoOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetornaChaveAcessoOperationCompleted(ByVal arg As Object)
            ' With no subscribers, the completion, including any error, is simply dropped.
            If (Not (Me.RetornaChaveAcessoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RetornaChaveAcessoCompleted(Me, New RetornaChaveAcessoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending asynchronous call that was started with the same userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal serviceUrl As String) As Boolean
            ' A null or empty URL is treated as non-local.
            If ((serviceUrl Is Nothing)  _
                        OrElse (serviceUrl Is String.Empty)) Then
                Return false
            End If
            ' Constructing the Uri throws for relative or malformed strings, so callers of this
            ' check must supply an absolute URL.
            Dim wsUri As System.Uri = New System.Uri(serviceUrl)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RetornaChaveAcessoCompletedEventHandler(ByVal sender As Object, ByVal e As RetornaChaveAcessoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RetornaChaveAcessoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw response parts. The string result is read from index 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws the stored error, or InvalidOperationException if the call was cancelled,
                ' before the result is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
