' Client-side SOAP proxy for a remote administration web service, plus the XML-serializable shapes
' that its requests and replies use. Administracao exposes six operations, each as one synchronous
' call and a pair of event-based asynchronous calls. A synchronous call packs its arguments into
' an object array in parameter order, passes it to the inherited Invoke, and casts the first
' result element back to the reply type. An asynchronous call goes through InvokeAsync with a
' callback cached per instance; that callback later raises the matching Completed event, but only
' when a handler is attached. The endpoint comes from application settings, and Url and
' UseDefaultCredentials share a flag that decides whether moving away from a localhost endpoint
' turns default credentials off.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ConsultaSaldoAdm_Serasa
    
    ''' <summary>
    ''' Proxy for the AdministracaoSoap binding. Each public operation name, the string passed to
    ''' Invoke and InvokeAsync, and the action path in its SoapDocumentMethod attribute must all
    ''' agree, because the base class finds the operation's metadata by that name. The XmlInclude of
    ''' Serialization lets the serializer built for this proxy resolve every reply type derived from
    ''' it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="AdministracaoSoap", [Namespace]:="SOAWebServices"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Serialization))>  _
    Public Class Administracao
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Callback handed to InvokeAsync for Saldo. It stays Nothing until the first SaldoAsync
        ''' call and is then reused. The five fields below follow the same pattern for their own
        ''' operations.
        ''' </summary>
        Private SaldoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StatusServicosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExtratoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExtratoAnaliticoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExtratoAnaliticoPorDocumentoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HistoricoDetalhadoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Stays False only while default credentials were switched on implicitly for a localhost
        ''' endpoint, and becomes True as soon as the choice is explicit. The Url setter reads this
        ''' flag to decide whether leaving localhost should drop those credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Loads the endpoint from settings. For a localhost endpoint on port 1024 or higher, the
        ''' process's default credentials are turned on implicitly. Any other endpoint marks the
        ''' credential choice as already explicit.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Goes through the shadowed Url setter. The flag is still False here, so the setter's
            ' check depends only on the old and new URLs. A setting that is not an absolute URI
            ' ends in a UriFormatException from the Uri constructor inside
            ' IsLocalFileSystemWebService.
            Me.Url = My.MySettings.Default.dalroLor_ConsultaSaldoAdm_Serasa_Administracao
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Assigning through the shadowed property also sets the explicit flag to True, so
                ' the next line must run after this one to mark the choice as implicit. Swapping
                ' the two lines would leave the flag True, and the Url setter would then never
                ' drop these credentials.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A remote endpoint leaves UseDefaultCredentials at the base default. Because the
                ' flag is True from here on and nothing resets it to False, later Url changes
                ' never alter credentials on this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can undo the implicit localhost
        ''' credentials; reads pass straight through to the base.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Drops default credentials only when all three conditions hold: the current URL
                ' is local, credentials were turned on implicitly, and the new URL is not local.
                ' For example, after construction with localhost on port 8080, setting a remote
                ' host turns them off. Setting localhost on port 9090 instead keeps them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property rather than Me.UseDefaultCredentials, so the flag
                    ' stays False. Switching back to localhost later does not turn credentials on
                    ' again, because only the constructor ever does that.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored only after the check, because the check compares the old base URL with
                ' the incoming value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that every caller assignment is recorded as an explicit
        ''' choice, which the Url setter then leaves alone.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' From this point on, a Url change never overrides the value just set.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised from the cached completion callback once a SaldoAsync call finishes. It carries
        ''' the results, any error, the cancelled flag and the caller's userState. The five events
        ''' below follow the same contract for their operations.
        ''' </summary>
        Public Event SaldoCompleted As SaldoCompletedEventHandler
        
        Public Event StatusServicosCompleted As StatusServicosCompletedEventHandler
        
        Public Event ExtratoCompleted As ExtratoCompletedEventHandler
        
        Public Event ExtratoAnaliticoCompleted As ExtratoAnaliticoCompletedEventHandler
        
        Public Event ExtratoAnaliticoPorDocumentoCompleted As ExtratoAnaliticoPorDocumentoCompletedEventHandler
        
        Public Event HistoricoDetalhadoCompleted As HistoricoDetalhadoCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped: the request and reply bodies are single elements named after
        ''' the operation inside the service's XML namespace, and the action string identifies the
        ''' operation to the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/Saldo", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Saldo(ByVal Credenciais As Credenciais) As Saldo
            ' Invoke serializes the array by position against this method's own parameters and
            ' returns the deserialized reply in results(0). A SOAP fault from the server surfaces
            ' here as a SoapException instead of a result.
            Dim results() As Object = Me.Invoke("Saldo", New Object() {Credenciais})
            Return CType(results(0),Saldo)
        End Function
        
        ''' <summary>
        ''' Overload without a state object; the completed event then reports Nothing as UserState.
        ''' </summary>
        Public Overloads Sub SaldoAsync(ByVal Credenciais As Credenciais)
            Me.SaldoAsync(Credenciais, Nothing)
        End Sub
        
        ''' <summary>
        ''' Passes userState through untouched, so a caller can match each completion to its
        ''' request.
        ''' </summary>
        Public Overloads Sub SaldoAsync(ByVal Credenciais As Credenciais, ByVal userState As Object)
            ' The delegate is built on the first call only and kept in the field, so later calls
            ' reuse the same callback.
            If (Me.SaldoOperationCompleted Is Nothing) Then
                Me.SaldoOperationCompleted = AddressOf Me.OnSaldoOperationCompleted
            End If
            ' Returns at once. The reply arrives later through the callback, and userState is the
            ' key that CancelAsync uses to find this call.
            Me.InvokeAsync("Saldo", New Object() {Credenciais}, Me.SaldoOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaldoOperationCompleted(ByVal arg As Object)
            ' Tests the event's hidden backing field, SaldoCompletedEvent, which VB creates for
            ' the event. With no subscriber the completion is dropped here, including any error,
            ' and nothing reaches the caller.
            If (Not (Me.SaldoCompletedEvent) Is Nothing) Then
                ' The base hands completion data over as Object; this cast recovers Results,
                ' Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is passed on unchanged together with the error and
                ' cancel state, so the typed event arguments decide how to expose the reply.
                RaiseEvent SaldoCompleted(Me, New SaldoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as Saldo: only the credentials are sent, and the reply is read as
        ''' StatusServicos.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/StatusServicos", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StatusServicos(ByVal Credenciais As Credenciais) As StatusServicos
            Dim results() As Object = Me.Invoke("StatusServicos", New Object() {Credenciais})
            Return CType(results(0),StatusServicos)
        End Function
        
        Public Overloads Sub StatusServicosAsync(ByVal Credenciais As Credenciais)
            Me.StatusServicosAsync(Credenciais, Nothing)
        End Sub
        
        Public Overloads Sub StatusServicosAsync(ByVal Credenciais As Credenciais, ByVal userState As Object)
            If (Me.StatusServicosOperationCompleted Is Nothing) Then
                Me.StatusServicosOperationCompleted = AddressOf Me.OnStatusServicosOperationCompleted
            End If
            Me.InvokeAsync("StatusServicos", New Object() {Credenciais}, Me.StatusServicosOperationCompleted, userState)
        End Sub
        
        Private Sub OnStatusServicosOperationCompleted(ByVal arg As Object)
            If (Not (Me.StatusServicosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent StatusServicosCompleted(Me, New StatusServicosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Month and year travel as strings, so their format is entirely up to the caller and the
        ''' service; nothing here checks or converts them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/Extrato", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Extrato(ByVal Credenciais As Credenciais, ByVal Mes As String, ByVal Ano As String) As Extrato
            ' The array order Credenciais, Mes, Ano must match the parameter order. Swapping Mes
            ' and Ano here would send each value under the other's element name.
            Dim results() As Object = Me.Invoke("Extrato", New Object() {Credenciais, Mes, Ano})
            Return CType(results(0),Extrato)
        End Function
        
        Public Overloads Sub ExtratoAsync(ByVal Credenciais As Credenciais, ByVal Mes As String, ByVal Ano As String)
            Me.ExtratoAsync(Credenciais, Mes, Ano, Nothing)
        End Sub
        
        Public Overloads Sub ExtratoAsync(ByVal Credenciais As Credenciais, ByVal Mes As String, ByVal Ano As String, ByVal userState As Object)
            If (Me.ExtratoOperationCompleted Is Nothing) Then
                Me.ExtratoOperationCompleted = AddressOf Me.OnExtratoOperationCompleted
            End If
            ' Uses the same argument order as the synchronous call, so both paths send identical
            ' request bodies.
            Me.InvokeAsync("Extrato", New Object() {Credenciais, Mes, Ano}, Me.ExtratoOperationCompleted, userState)
        End Sub
        
        Private Sub OnExtratoOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExtratoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExtratoCompleted(Me, New ExtratoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same inputs as Extrato but reads the reply as ExtratoAnalitico, which carries
        ''' a list of Historico entries and totals.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/ExtratoAnalitico", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExtratoAnalitico(ByVal Credenciais As Credenciais, ByVal Mes As String, ByVal Ano As String) As ExtratoAnalitico
            Dim results() As Object = Me.Invoke("ExtratoAnalitico", New Object() {Credenciais, Mes, Ano})
            Return CType(results(0),ExtratoAnalitico)
        End Function
        
        Public Overloads Sub ExtratoAnaliticoAsync(ByVal Credenciais As Credenciais, ByVal Mes As String, ByVal Ano As String)
            Me.ExtratoAnaliticoAsync(Credenciais, Mes, Ano, Nothing)
        End Sub
        
        Public Overloads Sub ExtratoAnaliticoAsync(ByVal Credenciais As Credenciais, ByVal Mes As String, ByVal Ano As String, ByVal userState As Object)
            If (Me.ExtratoAnaliticoOperationCompleted Is Nothing) Then
                Me.ExtratoAnaliticoOperationCompleted = AddressOf Me.OnExtratoAnaliticoOperationCompleted
            End If
            Me.InvokeAsync("ExtratoAnalitico", New Object() {Credenciais, Mes, Ano}, Me.ExtratoAnaliticoOperationCompleted, userState)
        End Sub
        
        Private Sub OnExtratoAnaliticoOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExtratoAnaliticoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExtratoAnaliticoCompleted(Me, New ExtratoAnaliticoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Selects by a document string instead of by month and year, yet reads the reply as the
        ''' same ExtratoAnalitico type, so callers can share the handling code for both.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/ExtratoAnaliticoPorDocumento", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExtratoAnaliticoPorDocumento(ByVal Credenciais As Credenciais, ByVal Documento As String) As ExtratoAnalitico
            Dim results() As Object = Me.Invoke("ExtratoAnaliticoPorDocumento", New Object() {Credenciais, Documento})
            Return CType(results(0),ExtratoAnalitico)
        End Function
        
        Public Overloads Sub ExtratoAnaliticoPorDocumentoAsync(ByVal Credenciais As Credenciais, ByVal Documento As String)
            Me.ExtratoAnaliticoPorDocumentoAsync(Credenciais, Documento, Nothing)
        End Sub
        
        Public Overloads Sub ExtratoAnaliticoPorDocumentoAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal userState As Object)
            If (Me.ExtratoAnaliticoPorDocumentoOperationCompleted Is Nothing) Then
                Me.ExtratoAnaliticoPorDocumentoOperationCompleted = AddressOf Me.OnExtratoAnaliticoPorDocumentoOperationCompleted
            End If
            Me.InvokeAsync("ExtratoAnaliticoPorDocumento", New Object() {Credenciais, Documento}, Me.ExtratoAnaliticoPorDocumentoOperationCompleted, userState)
        End Sub
        
        Private Sub OnExtratoAnaliticoPorDocumentoOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExtratoAnaliticoPorDocumentoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Has its own event and argument types even though the reply type is shared with
                ' ExtratoAnalitico, so handlers for the two operations stay separate.
                RaiseEvent ExtratoAnaliticoPorDocumentoCompleted(Me, New ExtratoAnaliticoPorDocumentoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a UniqueID string, the same name as the property on each Historico entry returned
        ''' by the extract operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/HistoricoDetalhado", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HistoricoDetalhado(ByVal Credenciais As Credenciais, ByVal UniqueID As String) As HistoricoDetalhado
            Dim results() As Object = Me.Invoke("HistoricoDetalhado", New Object() {Credenciais, UniqueID})
            Return CType(results(0),HistoricoDetalhado)
        End Function
        
        Public Overloads Sub HistoricoDetalhadoAsync(ByVal Credenciais As Credenciais, ByVal UniqueID As String)
            Me.HistoricoDetalhadoAsync(Credenciais, UniqueID, Nothing)
        End Sub
        
        Public Overloads Sub HistoricoDetalhadoAsync(ByVal Credenciais As Credenciais, ByVal UniqueID As String, ByVal userState As Object)
            If (Me.HistoricoDetalhadoOperationCompleted Is Nothing) Then
                Me.HistoricoDetalhadoOperationCompleted = AddressOf Me.OnHistoricoDetalhadoOperationCompleted
            End If
            Me.InvokeAsync("HistoricoDetalhado", New Object() {Credenciais, UniqueID}, Me.HistoricoDetalhadoOperationCompleted, userState)
        End Sub
        
        Private Sub OnHistoricoDetalhadoOperationCompleted(ByVal arg As Object)
            If (Not (Me.HistoricoDetalhadoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HistoricoDetalhadoCompleted(Me, New HistoricoDetalhadoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base, which cancels the pending asynchronous call registered under the
        ''' same userState object.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Returns False for Nothing or String.Empty before reaching the Uri constructor, which
            ' would throw for them. Any other string that is not an absolute URI still throws
            ' UriFormatException below.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' When no port is written, Port takes the scheme default (80 for http, 443 for https),
            ' so only an explicit high port passes.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Credential pair sent as the first argument of every operation. Both values go into the SOAP
    ''' body as ordinary XML elements, with no transformation in this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Credenciais
        
        Private emailField As String
        
        Private senhaField As String
        
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property Senha() As String
            Get
                Return Me.senhaField
            End Get
            Set
                Me.senhaField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply of the HistoricoDetalhado operation: document, product, an XML payload kept as text, a
    ''' value as text, a timestamp and an IP address string, plus a Mensagem and Status pair and a
    ''' nested Transacao block.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class HistoricoDetalhado
        
        Private documentoField As String
        
        Private produtoField As String
        
        ''' <summary>
        ''' Holds XML as a plain string. The serializer does not turn it into objects, so reading
        ''' its contents needs a separate parse.
        ''' </summary>
        Private conteudoXMLField As String
        
        ''' <summary>
        ''' Text rather than a number, so any arithmetic needs an explicit parse in the format the
        ''' service uses.
        ''' </summary>
        Private valorField As String
        
        ''' <summary>
        ''' Maps to an XML dateTime. If the element is absent, the field keeps Date's default value.
        ''' </summary>
        Private datahoraField As Date
        
        Private iPAddressField As String
        
        Private mensagemField As String
        
        ''' <summary>
        ''' Stays False when the element is missing, which cannot be told apart from an explicit
        ''' False.
        ''' </summary>
        Private statusField As Boolean
        
        ''' <summary>
        ''' Nothing when the reply omits the Transacao element, so check it before reading its
        ''' members.
        ''' </summary>
        Private transacaoField As Transacao
        
        Public Property Documento() As String
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
            End Set
        End Property
        
        Public Property Produto() As String
            Get
                Return Me.produtoField
            End Get
            Set
                Me.produtoField = value
            End Set
        End Property
        
        Public Property ConteudoXML() As String
            Get
                Return Me.conteudoXMLField
            End Get
            Set
                Me.conteudoXMLField = value
            End Set
        End Property
        
        Public Property Valor() As String
            Get
                Return Me.valorField
            End Get
            Set
                Me.valorField = value
            End Set
        End Property
        
        Public Property Datahora() As Date
            Get
                Return Me.datahoraField
            End Get
            Set
                Me.datahoraField = value
            End Set
        End Property
        
        Public Property IPAddress() As String
            Get
                Return Me.iPAddressField
            End Get
            Set
                Me.iPAddressField = value
            End Set
        End Property
        
        Public Property Mensagem() As String
            Get
                Return Me.mensagemField
            End Get
            Set
                Me.mensagemField = value
            End Set
        End Property
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property Transacao() As Transacao
            Get
                Return Me.transacaoField
            End Get
            Set
                Me.transacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Status block nested in both HistoricoDetalhado and ExtratoAnalitico: a Boolean flag plus a
    ''' code and its description, both kept as strings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Transacao
        
        Private statusField As Boolean
        
        Private codigoStatusField As String
        
        Private codigoStatusDescricaoField As String
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A string, so any comparison against known codes is text-based and sensitive to padding
        ''' and case.
        ''' </summary>
        Public Property CodigoStatus() As String
            Get
                Return Me.codigoStatusField
            End Get
            Set
                Me.codigoStatusField = value
            End Set
        End Property
        
        Public Property CodigoStatusDescricao() As String
            Get
                Return Me.codigoStatusDescricaoField
            End Get
            Set
                Me.codigoStatusDescricaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One entry of ExtratoAnalitico.Historicos. It has the document, value, timestamp and IP
    ''' address, but not the XML payload, message or Transacao block that HistoricoDetalhado
    ''' carries.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Historico
        
        Private uniqueIDField As String
        
        Private documentoField As String
        
        Private valorField As String
        
        Private datahoraField As Date
        
        Private iPAddressField As String
        
        ''' <summary>
        ''' Same name as the parameter of the HistoricoDetalhado operation.
        ''' </summary>
        Public Property UniqueID() As String
            Get
                Return Me.uniqueIDField
            End Get
            Set
                Me.uniqueIDField = value
            End Set
        End Property
        
        Public Property Documento() As String
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Kept as text like the other value fields, so totals must be computed after an explicit
        ''' parse.
        ''' </summary>
        Public Property Valor() As String
            Get
                Return Me.valorField
            End Get
            Set
                Me.valorField = value
            End Set
        End Property
        
        Public Property Datahora() As Date
            Get
                Return Me.datahoraField
            End Get
            Set
                Me.datahoraField = value
            End Set
        End Property
        
        Public Property IPAddress() As String
            Get
                Return Me.iPAddressField
            End Get
            Set
                Me.iPAddressField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Service entry with a name, a performance text, a TipoStatus value, a timestamp and a
    ''' suspended flag; Regiao groups these entries.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Servico
        
        Private nomeField As String
        
        Private performanceField As String
        
        Private statusField As TipoStatus
        
        Private dataHoraField As Date
        
        ''' <summary>
        ''' Defaults to False when the element is absent.
        ''' </summary>
        Private suspensoField As Boolean
        
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
            End Set
        End Property
        
        Public Property Performance() As String
            Get
                Return Me.performanceField
            End Get
            Set
                Me.performanceField = value
            End Set
        End Property
        
        Public Property Status() As TipoStatus
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property DataHora() As Date
            Get
                Return Me.dataHoraField
            End Get
            Set
                Me.dataHoraField = value
            End Set
        End Property
        
        Public Property Suspenso() As Boolean
            Get
                Return Me.suspensoField
            End Get
            Set
                Me.suspensoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Groups Servico entries under an integer ID and a name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Regiao
        
        Private idField As Integer
        
        Private nomeField As String
        
        ''' <summary>
        ''' The array stays Nothing when the reply has no Servicos element, so check it before
        ''' iterating.
        ''' </summary>
        Private servicosField() As Servico
        
        Public Property ID() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
            End Set
        End Property
        
        Public Property Servicos() As Servico()
            Get
                Return Me.servicosField
            End Get
            Set
                Me.servicosField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Empty base type whose only job is to carry the XmlInclude list. Through it the serializer
    ''' learns the five listed derived types, so XML that names one of them with xsi:type is read
    ''' back as that concrete class. A new type derived from Serialization needs its own XmlInclude
    ''' entry here to be handled the same way.
    ''' </summary>
    <System.Xml.Serialization.XmlIncludeAttribute(GetType(ExtratoAnalitico)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Produto)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Extrato)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(StatusServicos)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Saldo)),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Serialization
    End Class
    
    ''' <summary>
    ''' Reply of both ExtratoAnalitico and ExtratoAnaliticoPorDocumento: the Historico list, a
    ''' count, a total value as text, and the same Mensagem, Status and Transacao trio as
    ''' HistoricoDetalhado.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class ExtratoAnalitico
        Inherits Serialization
        
        ''' <summary>
        ''' Nothing when the reply has no entries element, so check it before reading the list.
        ''' </summary>
        Private historicosField() As Historico
        
        ''' <summary>
        ''' A separate element, not derived from Historicos, so it equals the array length only if
        ''' the service sends them that way.
        ''' </summary>
        Private totalConsultasField As Integer
        
        ''' <summary>
        ''' Text like the per-entry Valor fields; parse it before comparing it with a sum of those
        ''' values.
        ''' </summary>
        Private valorTotalField As String
        
        Private mensagemField As String
        
        Private statusField As Boolean
        
        Private transacaoField As Transacao
        
        Public Property Historicos() As Historico()
            Get
                Return Me.historicosField
            End Get
            Set
                Me.historicosField = value
            End Set
        End Property
        
        Public Property TotalConsultas() As Integer
            Get
                Return Me.totalConsultasField
            End Get
            Set
                Me.totalConsultasField = value
            End Set
        End Property
        
        Public Property ValorTotal() As String
            Get
                Return Me.valorTotalField
            End Get
            Set
                Me.valorTotalField = value
            End Set
        End Property
        
        Public Property Mensagem() As String
            Get
                Return Me.mensagemField
            End Get
            Set
                Me.mensagemField = value
            End Set
        End Property
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property Transacao() As Transacao
            Get
                Return Me.transacaoField
            End Get
            Set
                Me.transacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Usage line with a product name, month and year as strings, an integer quantity and a Decimal
    ''' consumption.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Produto
        Inherits Serialization
        
        Private produto1Field As String
        
        Private mesField As String
        
        Private anoField As String
        
        Private quantidadeField As Integer
        
        ''' <summary>
        ''' Decimal, unlike the text value fields elsewhere, so it is read as an XML decimal, and a
        ''' malformed value makes deserialization fail.
        ''' </summary>
        Private consumoField As Decimal
        
        ''' <summary>
        ''' The property is named Produto1, but the attribute maps it to the element Produto.
        ''' Without the attribute the serializer would look for an element named Produto1 and leave
        ''' this value Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Produto")>  _
        Public Property Produto1() As String
            Get
                Return Me.produto1Field
            End Get
            Set
                Me.produto1Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' Month as text, matching the string Mes parameter that the extract operations send.
        ''' </summary>
        Public Property Mes() As String
            Get
                Return Me.mesField
            End Get
            Set
                Me.mesField = value
            End Set
        End Property
        
        Public Property Ano() As String
            Get
                Return Me.anoField
            End Get
            Set
                Me.anoField = value
            End Set
        End Property
        
        Public Property Quantidade() As Integer
            Get
                Return Me.quantidadeField
            End Get
            Set
                Me.quantidadeField = value
            End Set
        End Property
        
        Public Property Consumo() As Decimal
            Get
                Return Me.consumoField
            End Get
            Set
                Me.consumoField = value
            End Set
        End Property
    End Class
    
End Namespace
