' Provides three SOAP client proxies. NFeInutilizacao4 exchanges XML nodes using the base
' protocol's default SOAP version, while NFComConsulta and NFComRecepcao switch to SOAP 1.2. Each
' constructor takes its endpoint from the application settings. Each class then offers a blocking
' method that calls Invoke, plus an Async pair whose completion callback raises a Completed event.
' The shadowed Url and UseDefaultCredentials properties share a per-instance flag. It ensures that
' default credentials granted automatically to a localhost endpoint are withdrawn when Url moves
' to a non-local address, but left alone once the caller has set them.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace NfeInutilizacao4SVAN
    
    ''' <summary>
    ''' Keeps the base protocol's default SOAP version, because this constructor never sets
    ''' SoapVersion, unlike the two NFCom proxies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="NFeInutilizacao4Soap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeInutilizacao4")>  _
    Public Class NFeInutilizacao4
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate for asynchronous calls, created on first use and then reused for
        ''' every later call on this instance.
        ''' </summary>
        Private nfeInutilizacaoNFOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credential choice belongs to the caller, either by assignment through
        ''' UseDefaultCredentials or fixed at construction for a non-local URL. While it is False,
        ''' the Url setter may turn default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from the application settings, so it can be pointed elsewhere
            ' without changing this class.
            Me.Url = Global.dalroLor.My.MySettings.Default.dalroLor_br_gov_fazenda_sefazvirtual_hom_NFeInutilizacao4
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed setter, which marks the choice as explicit. The
                ' next line must follow to clear the flag again, so that a later move to a remote
                ' Url can still withdraw these credentials.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' When the starting URL is not local, the flag is set here, so later Url changes
                ' never alter UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the flag stays False and the automatic
                    ' rule keeps applying.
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
                ' Any caller assignment, even one that repeats the current value, permanently
                ' exempts the credentials from the Url setter's rule.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by the completion callback only when at least one handler is attached.
        ''' </summary>
        Public Event nfeInutilizacaoNFCompleted As nfeInutilizacaoNFCompletedEventHandler
        
        ''' <summary>
        ''' Literal use with Bare parameters sends the XmlNode as the body element itself, in the
        ''' given namespace, with no wrapper element around it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfe/wsdl/NFeInutilizacao4/nfeInutilizacaoNF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function nfeInutilizacaoNF(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeInutilizacao4")> ByVal nfeDadosMsg As System.Xml.XmlNode) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeInutilizacao4")> System.Xml.XmlNode
            ' Blocks until the reply arrives. A SOAP fault surfaces as an exception thrown by
            ' Invoke rather than as a returned value.
            Dim results() As Object = Me.Invoke("nfeInutilizacaoNF", New Object() {nfeDadosMsg})
            ' The reply body element is the first and only entry in the results array.
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub nfeInutilizacaoNFAsync(ByVal nfeDadosMsg As System.Xml.XmlNode)
            ' Starts the same call with no user state.
            Me.nfeInutilizacaoNFAsync(nfeDadosMsg, Nothing)
        End Sub
        
        Public Overloads Sub nfeInutilizacaoNFAsync(ByVal nfeDadosMsg As System.Xml.XmlNode, ByVal userState As Object)
            ' Lazy creation lets every asynchronous call on this instance share one delegate.
            If (Me.nfeInutilizacaoNFOperationCompleted Is Nothing) Then
                Me.nfeInutilizacaoNFOperationCompleted = AddressOf Me.OnnfeInutilizacaoNFOperationCompleted
            End If
            ' Returns at once. The reply arrives later through the callback and the event, and
            ' userState comes back with it so overlapping calls can be told apart or cancelled.
            Me.InvokeAsync("nfeInutilizacaoNF", New Object() {nfeDadosMsg}, Me.nfeInutilizacaoNFOperationCompleted, userState)
        End Sub
        
        Private Sub OnnfeInutilizacaoNFOperationCompleted(ByVal arg As Object)
            ' nfeInutilizacaoNFCompletedEvent is the event's implicit backing delegate. With no
            ' subscribers, the finished result is simply dropped.
            If (Not (Me.nfeInutilizacaoNFCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The error and cancellation state are passed in the event arguments instead of
                ' being thrown here, so a handler receives them alongside the results.
                RaiseEvent nfeInutilizacaoNFCompleted(Me, New nfeInutilizacaoNFCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending asynchronous call that was started with the same userState.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' A null URL counts as non-local, so it never triggers the credential rule.
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw UriFormatException,
            ' which then propagates out of the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' The comparison ignores case, so LOCALHOST matches as well.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace

Namespace NFComConsultaSoap12
    
    ''' <summary>
    ''' Consultation proxy with the same credential and asynchronous handling as NFeInutilizacao4,
    ''' but it speaks SOAP 1.2 and reads its reply from an element named nfcomResultMsg.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="NFComConsultaSoap12", [Namespace]:="http://www.portalfiscal.inf.br/nfcom/wsdl/NFComConsulta")>  _
    Public Class NFComConsulta
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Private nfcomConsultaNFOperationCompleted As System.Threading.SendOrPostCallback
        
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Set before the Url, so every request from this instance, whether blocking or
            ' asynchronous, goes out as SOAP 1.2.
            Me.SoapVersion = System.Web.Services.Protocols.SoapProtocolVersion.Soap12
            ' Uses its own settings entry, so its endpoint can be changed independently of the
            ' other proxies.
            Me.Url = Global.dalroLor.My.MySettings.Default.dalroLor_NFComConsultaSoap12_NFComConsulta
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
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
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
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event nfcomConsultaNFCompleted As nfcomConsultaNFCompletedEventHandler
        
        ''' <summary>
        ''' The return element is nfcomResultMsg and is marked IsNullable, so the reply may
        ''' deserialize to Nothing. Callers should test the node before reading it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfcom/wsdl/NFComConsulta/nfcomConsultaNF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function nfcomConsultaNF(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfcom/wsdl/NFComConsulta")> ByVal nfcomDadosMsg As System.Xml.XmlNode) As <System.Xml.Serialization.XmlElementAttribute("nfcomResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfcom/wsdl/NFComConsulta", IsNullable:=true)> System.Xml.XmlNode
            Dim results() As Object = Me.Invoke("nfcomConsultaNF", New Object() {nfcomDadosMsg})
            ' The cast succeeds even when the result is Nothing, so a null reply reaches the
            ' caller unchanged.
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub nfcomConsultaNFAsync(ByVal nfcomDadosMsg As System.Xml.XmlNode)
            Me.nfcomConsultaNFAsync(nfcomDadosMsg, Nothing)
        End Sub
        
        Public Overloads Sub nfcomConsultaNFAsync(ByVal nfcomDadosMsg As System.Xml.XmlNode, ByVal userState As Object)
            If (Me.nfcomConsultaNFOperationCompleted Is Nothing) Then
                Me.nfcomConsultaNFOperationCompleted = AddressOf Me.OnnfcomConsultaNFOperationCompleted
            End If
            ' Works the same as the other proxies' asynchronous calls: the shared delegate routes
            ' completion to OnnfcomConsultaNFOperationCompleted.
            Me.InvokeAsync("nfcomConsultaNF", New Object() {nfcomDadosMsg}, Me.nfcomConsultaNFOperationCompleted, userState)
        End Sub
        
        Private Sub OnnfcomConsultaNFOperationCompleted(ByVal arg As Object)
            ' Checks the implicit backing delegate of nfcomConsultaNFCompleted, so nothing is
            ' raised without subscribers.
            If (Not (Me.nfcomConsultaNFCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent nfcomConsultaNFCompleted(Me, New nfcomConsultaNFCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Applies the same localhost rule as the other proxies. Each class keeps its own copy, so
        ''' a change to the rule has to be made in all three.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace

Namespace NFComRecepcaoSoap12
    
    ''' <summary>
    ''' Reception proxy: like NFComConsulta it uses SOAP 1.2, but its outgoing message is a String
    ''' rather than an XmlNode.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="NFComRecepcaoSoap12", [Namespace]:="http://www.portalfiscal.inf.br/nfcom/wsdl/NFComRecepcao")>  _
    Public Class NFComRecepcao
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Private nfcomRecepcaoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' SOAP 1.2 must be selected before any call, because requests take the version set on
            ' the instance.
            Me.SoapVersion = System.Web.Services.Protocols.SoapProtocolVersion.Soap12
            ' The endpoint comes from a separate settings entry.
            Me.Url = Global.dalroLor.My.MySettings.Default.dalroLor_NFComRecepcaoSoap12_NFComRecepcao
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
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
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
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event nfcomRecepcaoCompleted As nfcomRecepcaoCompletedEventHandler
        
        ''' <summary>
        ''' The String parameter is serialized as element text, so any XML markup inside it is
        ''' escaped as characters rather than embedded as child elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfcom/wsdl/NFComRecepcao/nfcomRecepcao", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function nfcomRecepcao(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfcom/wsdl/NFComRecepcao")> ByVal nfcomDadosMsg As String) As <System.Xml.Serialization.XmlElementAttribute("nfcomResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfcom/wsdl/NFComRecepcao", IsNullable:=true)> System.Xml.XmlNode
            Dim results() As Object = Me.Invoke("nfcomRecepcao", New Object() {nfcomDadosMsg})
            ' The nfcomResultMsg element may be null, so the returned node can be Nothing.
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub nfcomRecepcaoAsync(ByVal nfcomDadosMsg As String)
            Me.nfcomRecepcaoAsync(nfcomDadosMsg, Nothing)
        End Sub
        
        Public Overloads Sub nfcomRecepcaoAsync(ByVal nfcomDadosMsg As String, ByVal userState As Object)
            If (Me.nfcomRecepcaoOperationCompleted Is Nothing) Then
                Me.nfcomRecepcaoOperationCompleted = AddressOf Me.OnnfcomRecepcaoOperationCompleted
            End If
            ' The string travels as the single argument. The result arrives through
            ' OnnfcomRecepcaoOperationCompleted.
            Me.InvokeAsync("nfcomRecepcao", New Object() {nfcomDadosMsg}, Me.nfcomRecepcaoOperationCompleted, userState)
        End Sub
        
        Private Sub OnnfcomRecepcaoOperationCompleted(ByVal arg As Object)
            ' Checks the implicit backing delegate of nfcomRecepcaoCompleted, so without handlers
            ' the result is discarded.
            If (Not (Me.nfcomRecepcaoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent nfcomRecepcaoCompleted(Me, New nfcomRecepcaoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Uses the same port and host test as the other proxies. An empty host or a port below
            ' 1024 leaves credentials untouched by the Url setter.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
