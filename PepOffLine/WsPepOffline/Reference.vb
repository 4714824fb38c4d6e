Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WsPepOffline
    
    ''' <summary>
    ''' Client for a SOAP web service. Each operation has three entry points. A blocking function
    ''' calls Invoke and casts results(0). One Async overload has no userState and forwards Nothing.
    ''' The other Async overload calls InvokeAsync with a callback kept per operation. That callback
    ''' turns the InvokeCompletedEventArgs into the operation's own event args and raises its
    ''' Completed event. The three insert operations carry AuthHeaderValue as a SOAP header, so it
    ''' must be set before calling them. TestarWebService sends no header.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Backing store for AuthHeaderValue. The SoapHeaderAttribute on each insert method names
        ''' that property, so the header object held here when a call starts is the one serialized
        ''' into the request.
        ''' </summary>
        Private authHeaderValueField As AuthHeader
        
        ''' <summary>
        ''' One callback per operation. Each stays Nothing until the first Async call for that
        ''' operation creates it, and later calls reuse it.
        ''' </summary>
        Private InserirProntuPacOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InserirDiagPacOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InserirRespPacOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TestarWebServiceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credential choice counts as deliberate, either because the
        ''' UseDefaultCredentials setter ran or because the constructor saw a non-local URL. While
        ''' it stays False, the Url setter may switch default credentials off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings. The assignment goes through the
            ' Overloads Url setter below, not straight to the base property.
            Me.Url = Global.PepOffLine.My.MySettings.Default.PepOffLine_WsPepOffline_Service
            ' For a localhost URL on port 1024 or above, default credentials are switched on only
            ' provisionally. The order of the two assignments matters: the UseDefaultCredentials
            ' setter marks the flag True, so the following assignment must reset it to False.
            ' Otherwise a later move to a non-local Url would keep the default credentials.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other URL the flag is set, so later Url changes never touch the
                ' credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Assign this before calling InserirProntuPac, InserirDiagPac or InserirRespPac. The same
        ''' instance goes with every such call until it is replaced.
        ''' </summary>
        Public Property AuthHeaderValue() As AuthHeader
            Get
                Return Me.authHeaderValueField
            End Get
            Set
                Me.authHeaderValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Overloads hides the base Url so that changing the endpoint can undo the provisional
        ''' credentials set in the constructor. For example, a proxy built with a localhost address
        ''' on port 8080 has UseDefaultCredentials True and the flag False, and setting Url to a
        ''' remote host then turns UseDefaultCredentials off. Moving from one local address to
        ''' another leaves it unchanged. So does any change made after UseDefaultCredentials was set
        ''' explicitly.
        ''' </summary>
        Public Overloads Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The guard tests the old address still in MyBase.Url, so it must run before the
                ' new value is stored.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' MyBase is used here so this internal change does not mark the choice as
                    ' explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment, even of the current value, marks the choice as explicit. After that the
        ''' Url setter stops adjusting it.
        ''' </summary>
        Public Overloads Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event InserirProntuPacCompleted As InserirProntuPacCompletedEventHandler
        
        '''<remarks/>
        Public Event InserirDiagPacCompleted As InserirDiagPacCompletedEventHandler
        
        '''<remarks/>
        Public Event InserirRespPacCompleted As InserirRespPacCompletedEventHandler
        
        '''<remarks/>
        Public Event TestarWebServiceCompleted As TestarWebServiceCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InserirProntuPac", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InserirProntuPac(ByVal pIdEmpresaSist As String, ByVal pIdAgenda As String, ByVal pIdInstal As String, ByVal pIdPessoaPac As String, ByVal pIdPrestador As String, ByVal pIdUserSist As String, ByVal pDtHoraInicProntu As String, ByVal pIdUsrContr As String, ByVal pTxtCompl As String, ByVal pDtHoraFimProntu As String, ByVal pTxtHipotDiag As String) As String
            ' The argument array must follow the service's parameter order exactly, because Invoke
            ' maps it by position onto the method's parameters. Dates and ids all travel as
            ' strings, so their format is whatever the caller passes. A fault from the service is
            ' thrown here as an exception rather than returned.
            Dim results() As Object = Me.Invoke("InserirProntuPac", New Object() {pIdEmpresaSist, pIdAgenda, pIdInstal, pIdPessoaPac, pIdPrestador, pIdUserSist, pDtHoraInicProntu, pIdUsrContr, pTxtCompl, pDtHoraFimProntu, pTxtHipotDiag})
            ' The service's single return value sits in results(0). Option Strict Off lets CType
            ' convert it from Object.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InserirProntuPacAsync(ByVal pIdEmpresaSist As String, ByVal pIdAgenda As String, ByVal pIdInstal As String, ByVal pIdPessoaPac As String, ByVal pIdPrestador As String, ByVal pIdUserSist As String, ByVal pDtHoraInicProntu As String, ByVal pIdUsrContr As String, ByVal pTxtCompl As String, ByVal pDtHoraFimProntu As String, ByVal pTxtHipotDiag As String)
            ' Forwards Nothing as userState, so the completion event's UserState is Nothing.
            Me.InserirProntuPacAsync(pIdEmpresaSist, pIdAgenda, pIdInstal, pIdPessoaPac, pIdPrestador, pIdUserSist, pDtHoraInicProntu, pIdUsrContr, pTxtCompl, pDtHoraFimProntu, pTxtHipotDiag, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InserirProntuPacAsync(ByVal pIdEmpresaSist As String, ByVal pIdAgenda As String, ByVal pIdInstal As String, ByVal pIdPessoaPac As String, ByVal pIdPrestador As String, ByVal pIdUserSist As String, ByVal pDtHoraInicProntu As String, ByVal pIdUsrContr As String, ByVal pTxtCompl As String, ByVal pDtHoraFimProntu As String, ByVal pTxtHipotDiag As String, ByVal userState As Object)
            ' The callback is created on the first asynchronous call and kept in the field for
            ' later ones.
            If (Me.InserirProntuPacOperationCompleted Is Nothing) Then
                Me.InserirProntuPacOperationCompleted = AddressOf Me.OnInserirProntuPacOperationCompleted
            End If
            ' InvokeAsync returns at once. When the exchange finishes, the callback is posted
            ' through the synchronization context current at this call, so a call started from the
            ' Windows Forms UI thread raises its Completed event on that thread. userState comes
            ' back unchanged in the event args.
            Me.InvokeAsync("InserirProntuPac", New Object() {pIdEmpresaSist, pIdAgenda, pIdInstal, pIdPessoaPac, pIdPrestador, pIdUserSist, pDtHoraInicProntu, pIdUsrContr, pTxtCompl, pDtHoraFimProntu, pTxtHipotDiag}, Me.InserirProntuPacOperationCompleted, userState)
        End Sub
        
        Private Sub OnInserirProntuPacOperationCompleted(ByVal arg As Object)
            ' InserirProntuPacCompletedEvent is the hidden field VB creates for the event. Testing
            ' it skips building the event args when no handler is attached.
            If (Not (Me.InserirProntuPacCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors and cancellation are not thrown here. They travel in the event args and
                ' surface when a handler reads Result.
                RaiseEvent InserirProntuPacCompleted(Me, New InserirProntuPacCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InserirDiagPac", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InserirDiagPac(ByVal pIdDiagCid As String, ByVal pIdempresasist As String, ByVal pIdProntuPac As String, ByVal pIdUsrSist As String, ByVal pDtHoraDiag As String, ByVal pDtUltAtualizacao As String, ByVal pIndPrin As String, ByVal pTxt As String) As String
            ' Eight positional arguments. Reordering them without a matching change on the service
            ' side would send values under the wrong parameter names.
            Dim results() As Object = Me.Invoke("InserirDiagPac", New Object() {pIdDiagCid, pIdempresasist, pIdProntuPac, pIdUsrSist, pDtHoraDiag, pDtUltAtualizacao, pIndPrin, pTxt})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InserirDiagPacAsync(ByVal pIdDiagCid As String, ByVal pIdempresasist As String, ByVal pIdProntuPac As String, ByVal pIdUsrSist As String, ByVal pDtHoraDiag As String, ByVal pDtUltAtualizacao As String, ByVal pIndPrin As String, ByVal pTxt As String)
            Me.InserirDiagPacAsync(pIdDiagCid, pIdempresasist, pIdProntuPac, pIdUsrSist, pDtHoraDiag, pDtUltAtualizacao, pIndPrin, pTxt, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InserirDiagPacAsync(ByVal pIdDiagCid As String, ByVal pIdempresasist As String, ByVal pIdProntuPac As String, ByVal pIdUsrSist As String, ByVal pDtHoraDiag As String, ByVal pDtUltAtualizacao As String, ByVal pIndPrin As String, ByVal pTxt As String, ByVal userState As Object)
            If (Me.InserirDiagPacOperationCompleted Is Nothing) Then
                Me.InserirDiagPacOperationCompleted = AddressOf Me.OnInserirDiagPacOperationCompleted
            End If
            ' Completion comes back through OnInserirDiagPacOperationCompleted with the userState
            ' given here.
            Me.InvokeAsync("InserirDiagPac", New Object() {pIdDiagCid, pIdempresasist, pIdProntuPac, pIdUsrSist, pDtHoraDiag, pDtUltAtualizacao, pIndPrin, pTxt}, Me.InserirDiagPacOperationCompleted, userState)
        End Sub
        
        Private Sub OnInserirDiagPacOperationCompleted(ByVal arg As Object)
            ' Skips building event args when InserirDiagPacCompleted has no handler.
            If (Not (Me.InserirDiagPacCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InserirDiagPacCompleted(Me, New InserirDiagPacCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InserirRespPac", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InserirRespPac(ByVal pIdEmpresaSist As String, ByVal pIdUsrSist As String, ByVal pDtHoraResp As String, ByVal pVlrInic As String, ByVal pVlrFinal As String, ByVal pIdAgenda As String, ByVal pIdProntuPac As String, ByVal pTxtCompl As String) As String
            ' pVlrInic and pVlrFinal are passed as strings like every other argument, so any
            ' number formatting is the caller's.
            Dim results() As Object = Me.Invoke("InserirRespPac", New Object() {pIdEmpresaSist, pIdUsrSist, pDtHoraResp, pVlrInic, pVlrFinal, pIdAgenda, pIdProntuPac, pTxtCompl})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InserirRespPacAsync(ByVal pIdEmpresaSist As String, ByVal pIdUsrSist As String, ByVal pDtHoraResp As String, ByVal pVlrInic As String, ByVal pVlrFinal As String, ByVal pIdAgenda As String, ByVal pIdProntuPac As String, ByVal pTxtCompl As String)
            Me.InserirRespPacAsync(pIdEmpresaSist, pIdUsrSist, pDtHoraResp, pVlrInic, pVlrFinal, pIdAgenda, pIdProntuPac, pTxtCompl, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InserirRespPacAsync(ByVal pIdEmpresaSist As String, ByVal pIdUsrSist As String, ByVal pDtHoraResp As String, ByVal pVlrInic As String, ByVal pVlrFinal As String, ByVal pIdAgenda As String, ByVal pIdProntuPac As String, ByVal pTxtCompl As String, ByVal userState As Object)
            If (Me.InserirRespPacOperationCompleted Is Nothing) Then
                Me.InserirRespPacOperationCompleted = AddressOf Me.OnInserirRespPacOperationCompleted
            End If
            ' Completion goes to OnInserirRespPacOperationCompleted, which raises
            ' InserirRespPacCompleted.
            Me.InvokeAsync("InserirRespPac", New Object() {pIdEmpresaSist, pIdUsrSist, pDtHoraResp, pVlrInic, pVlrFinal, pIdAgenda, pIdProntuPac, pTxtCompl}, Me.InserirRespPacOperationCompleted, userState)
        End Sub
        
        Private Sub OnInserirRespPacOperationCompleted(ByVal arg As Object)
            If (Not (Me.InserirRespPacCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InserirRespPacCompleted(Me, New InserirRespPacCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TestarWebService", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TestarWebService() As Boolean
            ' New Object(-1) {} is a zero-length array, since -1 is its upper bound, and the
            ' operation takes no parameters. There is no SoapHeaderAttribute here, so no
            ' AuthHeader is sent and this call can be made before AuthHeaderValue is set.
            Dim results() As Object = Me.Invoke("TestarWebService", New Object(-1) {})
            ' A failed call throws from Invoke rather than returning False, so only a completed
            ' call reaches this cast.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub TestarWebServiceAsync()
            Me.TestarWebServiceAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TestarWebServiceAsync(ByVal userState As Object)
            If (Me.TestarWebServiceOperationCompleted Is Nothing) Then
                Me.TestarWebServiceOperationCompleted = AddressOf Me.OnTestarWebServiceOperationCompleted
            End If
            ' Sends the same empty argument array as the blocking call. The answer arrives in
            ' TestarWebServiceCompletedEventArgs.Result.
            Me.InvokeAsync("TestarWebService", New Object(-1) {}, Me.TestarWebServiceOperationCompleted, userState)
        End Sub
        
        Private Sub OnTestarWebServiceOperationCompleted(ByVal arg As Object)
            If (Not (Me.TestarWebServiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers should check e.Error before reading e.Result, because Result rethrows a
                ' failed test.
                RaiseEvent TestarWebServiceCompleted(Me, New TestarWebServiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Passes straight to the base class. It cancels the pending asynchronous call started
            ' with the same userState, and that call's Completed event then reports Cancelled.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A string that is not an absolute URI makes New Uri throw UriFormatException, which
            ' then escapes from the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Uri.Port falls back to the scheme's default when the URL names none, so a plain http
            ' localhost address counts as port 80 and is not local.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=false)>  _
    Public Class AuthHeader
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' AuthHeader is the SOAP header body. XmlSerializer writes each of the five string
        ''' properties as a child element in the service namespace, and a property left Nothing is
        ''' left out of the header.
        ''' </summary>
        Private usernameField As String
        
        ''' <summary>
        ''' Password is kept and sent exactly as assigned; nothing in this class transforms it.
        ''' </summary>
        Private passwordField As String
        
        Private sistemaField As String
        
        Private servicoField As String
        
        Private operadorField As String
        
        ''' <summary>
        ''' XmlAnyAttribute fills this with header attributes that match no property, and writes
        ''' them back out when the header is serialized.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute
        
        '''<remarks/>
        Public Property Username() As String
            Get
                Return Me.usernameField
            End Get
            Set
                Me.usernameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Sistema() As String
            Get
                Return Me.sistemaField
            End Get
            Set
                Me.sistemaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Servico() As String
            Get
                Return Me.servicoField
            End Get
            Set
                Me.servicoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Operador() As String
            Get
                Return Me.operadorField
            End Get
            Set
                Me.operadorField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me.anyAttrField
            End Get
            Set
                Me.anyAttrField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InserirProntuPacCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw results array from InvokeCompletedEventArgs. Result reads only element 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly builds these, from
        ''' OnInserirProntuPacOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws when the call failed, wrapping Error in a
                ' TargetInvocationException. When the call was cancelled it throws
                ' InvalidOperationException. Check Error and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' On success, element 0 is the service's String return.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InserirDiagPacCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Same rethrow rule: a failed InserirDiagPac surfaces here, not in the completion
                ' method.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InserirRespPacCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' A failed or cancelled InserirRespPac throws here as well.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TestarWebServiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' For a failed or cancelled test this throws instead of returning False, so a
                ' handler that only reads Result needs a Try.
                Me.RaiseExceptionIfNecessary
                ' Element 0 is cast to Boolean.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signatures for the asynchronous completion events of the offline records service,
    ''' one per operation: diagnosis, record, response and service test.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InserirDiagPacCompletedEventHandler(ByVal sender As Object, ByVal e As InserirDiagPacCompletedEventArgs)
    
    ''' <summary>
    ''' Handlers get the Service instance as sender, since each event is raised with Me.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InserirProntuPacCompletedEventHandler(ByVal sender As Object, ByVal e As InserirProntuPacCompletedEventArgs)
    
    ''' <summary>
    ''' e.Result holds the String returned by InserirRespPac.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InserirRespPacCompletedEventHandler(ByVal sender As Object, ByVal e As InserirRespPacCompletedEventArgs)
    
    ''' <summary>
    ''' e.Result holds the Boolean returned by TestarWebService. It can be read only when the call
    ''' neither failed nor was cancelled.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub TestarWebServiceCompletedEventHandler(ByVal sender As Object, ByVal e As TestarWebServiceCompletedEventArgs)
End Namespace
