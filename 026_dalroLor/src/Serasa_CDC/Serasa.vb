' SOAP client for the binding named CDCSoap in namespace ConsultaCPF, together with the
' XML-serializable types its replies are read into. Each of the five operations has three entry
' points. A blocking method calls Invoke and casts the first result. Two Async overloads start the
' call and route its completion through a lazily created SendOrPostCallback to a private handler,
' which raises the matching Completed event. The endpoint comes from application settings at
' construction, and the Url and UseDefaultCredentials properties share a flag, so default
' credentials switched on for a localhost endpoint are switched off again when the URL moves
' elsewhere, unless a caller set them. The reply types derive from empty base classes, one per urn
' namespace, whose XmlInclude attributes let XmlSerializer find each concrete type.
Option Strict On
Option Explicit On

Namespace Serasa_CDC
    
    ''' <summary>
    ''' Client for the CDCSoap binding. The XmlInclude list registers the per-namespace base
    ''' classes, so the serializer built for this client also knows the reply types declared beneath
    ''' them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="CDCSoap", [Namespace]:="ConsultaCPF"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Serialization4)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Serialization3)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Serialization2)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Serialization1)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Serialization))>  _
    Public Class CDC
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Cached completion delegates, one per operation. Each stays Nothing until the first Async
        ''' call of its operation creates it, and that instance is reused for every later call.
        ''' </summary>
        Private PessoaFisicaSimplificadaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PessoaJuridicaSimplificadaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PessoaJuridicaNFeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PessoaFisicaNFeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PessoaJuridicaSuframaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True when the current credential setting must be preserved: set by the
        ''' UseDefaultCredentials setter, or by the constructor for a non-local endpoint. False only
        ''' while default credentials were switched on automatically for a localhost URL.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The endpoint must be valid before any call, because the local-endpoint test below parses
        ''' it as a URI.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Taken from the application settings entry at construction; callers can replace it
            ' afterwards through Url.
            Me.Url = My.MySettings.Default.dalroLor_Serasa_CDC_CDC
            ' A localhost endpoint on port 1024 or above gets default credentials automatically.
            ' Any other endpoint is treated as if the caller had already chosen the credential
            ' setting.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the previous line. Assigning UseDefaultCredentials goes through
                ' the shadowed setter, which marks the choice as explicit, so this line resets the
                ' flag to record that the value was set automatically.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base property so that changing the endpoint can also undo automatically
        ''' granted credentials.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are withdrawn only when all three conditions hold: the
                ' current URL is local, the credential setting came from the constructor rather
                ' than a caller, and the new URL is not local. Example: constructed for localhost
                ' on port 8080, then pointed at a remote host, credentials go from True to False.
                ' If a caller had assigned UseDefaultCredentials first, the value is kept.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the explicit-choice flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The base Url is read for the test above before it is overwritten here, so the
                ' comparison is between the old and the new endpoint.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any caller assignment is recorded as an explicit
        ''' choice, which stops the Url setter from overriding it later.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by the private completion handlers below, on the context the base class posts the
        ''' callback to. A call whose event has no subscribers completes without notice.
        ''' </summary>
        Public Event PessoaFisicaSimplificadaCompleted As PessoaFisicaSimplificadaCompletedEventHandler
        
        Public Event PessoaJuridicaSimplificadaCompleted As PessoaJuridicaSimplificadaCompletedEventHandler
        
        Public Event PessoaJuridicaNFeCompleted As PessoaJuridicaNFeCompletedEventHandler
        
        Public Event PessoaFisicaNFeCompleted As PessoaFisicaNFeCompletedEventHandler
        
        Public Event PessoaJuridicaSuframaCompleted As PessoaJuridicaSuframaCompletedEventHandler
        
        ''' <summary>
        ''' Blocking call. The SOAP action and wrapper namespace in the attribute, and the method
        ''' name string passed to Invoke, must all match the service contract. The reply element is
        ''' read from urn:PessoaFisicaSimplificada and may be nil.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("ConsultaCPF/PessoaFisicaSimplificada", RequestNamespace:="ConsultaCPF", ResponseNamespace:="ConsultaCPF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaFisicaSimplificada(ByVal EMail As String, ByVal Senha As String, ByVal Documento As String) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:PessoaFisicaSimplificada", IsNullable:=true)> PessoaFisicaSimplificada
            ' The array must follow this method's parameter order, because Invoke serializes the
            ' values by position against the method's signature. A SOAP fault or transport failure
            ' reaches the caller as an exception from here.
            Dim results() As Object = Me.Invoke("PessoaFisicaSimplificada", New Object() {EMail, Senha, Documento})
            ' The wrapped response carries a single return value, so index 0 holds it. A nil reply
            ' element gives Nothing rather than an exception.
            Return CType(results(0),PessoaFisicaSimplificada)
        End Function
        
        ''' <summary>
        ''' Convenience overload for callers that do not need to tell concurrent calls apart.
        ''' </summary>
        Public Overloads Sub PessoaFisicaSimplificadaAsync(ByVal EMail As String, ByVal Senha As String, ByVal Documento As String)
            ' Passes Nothing as userState, so the Completed event for calls made this way carries
            ' no state to identify them.
            Me.PessoaFisicaSimplificadaAsync(EMail, Senha, Documento, Nothing)
        End Sub
        
        Public Overloads Sub PessoaFisicaSimplificadaAsync(ByVal EMail As String, ByVal Senha As String, ByVal Documento As String, ByVal userState As Object)
            ' Creates the delegate on first use only, so every call of this operation shares one
            ' callback instance.
            If (Me.PessoaFisicaSimplificadaOperationCompleted Is Nothing) Then
                Me.PessoaFisicaSimplificadaOperationCompleted = AddressOf Me.OnPessoaFisicaSimplificadaOperationCompleted
            End If
            ' Returns at once. When the call finishes, the base class invokes the cached callback
            ' with InvokeCompletedEventArgs describing the outcome. userState comes back unchanged
            ' in that event and is also the value CancelAsync matches against.
            Me.InvokeAsync("PessoaFisicaSimplificada", New Object() {EMail, Senha, Documento}, Me.PessoaFisicaSimplificadaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the base class's generic completion callback to the typed public event for this
        ''' operation.
        ''' </summary>
        Private Sub OnPessoaFisicaSimplificadaOperationCompleted(ByVal arg As Object)
            ' Tests the implicit field Visual Basic declares for the event, so the argument
            ' conversion is skipped when nobody subscribed.
            If (Not (Me.PessoaFisicaSimplificadaCompletedEvent) Is Nothing) Then
                ' The cast holds because, in this class, this handler is registered only as the
                ' InvokeAsync callback, and that callback receives InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged. Nothing is cast
                ' at this point, so when Error is set the failure reaches subscribers through the
                ' event arguments instead of being thrown here.
                RaiseEvent PessoaFisicaSimplificadaCompleted(Me, New PessoaFisicaSimplificadaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape as PessoaFisicaSimplificada. Only the action, the method name given
        ''' to Invoke and the reply namespace urn:PessoaJuridicaSimplificada differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("ConsultaCPF/PessoaJuridicaSimplificada", RequestNamespace:="ConsultaCPF", ResponseNamespace:="ConsultaCPF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaJuridicaSimplificada(ByVal EMail As String, ByVal Senha As String, ByVal Documento As String) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:PessoaJuridicaSimplificada", IsNullable:=true)> PessoaJuridicaSimplificada
            ' Parameter order EMail, Senha, Documento must match the signature, as in the other
            ' operations.
            Dim results() As Object = Me.Invoke("PessoaJuridicaSimplificada", New Object() {EMail, Senha, Documento})
            Return CType(results(0),PessoaJuridicaSimplificada)
        End Function
        
        Public Overloads Sub PessoaJuridicaSimplificadaAsync(ByVal EMail As String, ByVal Senha As String, ByVal Documento As String)
            ' Nothing as userState, as in the other short overloads.
            Me.PessoaJuridicaSimplificadaAsync(EMail, Senha, Documento, Nothing)
        End Sub
        
        Public Overloads Sub PessoaJuridicaSimplificadaAsync(ByVal EMail As String, ByVal Senha As String, ByVal Documento As String, ByVal userState As Object)
            ' Lazily cached callback, shared by every call of this operation.
            If (Me.PessoaJuridicaSimplificadaOperationCompleted Is Nothing) Then
                Me.PessoaJuridicaSimplificadaOperationCompleted = AddressOf Me.OnPessoaJuridicaSimplificadaOperationCompleted
            End If
            Me.InvokeAsync("PessoaJuridicaSimplificada", New Object() {EMail, Senha, Documento}, Me.PessoaJuridicaSimplificadaOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaJuridicaSimplificadaOperationCompleted(ByVal arg As Object)
            ' No subscribers means the outcome, including any error, is dropped.
            If (Not (Me.PessoaJuridicaSimplificadaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PessoaJuridicaSimplificadaCompleted(Me, New PessoaJuridicaSimplificadaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape again. The reply element is read from urn:PessoaJuridicaNFe and may
        ''' be nil, giving Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("ConsultaCPF/PessoaJuridicaNFe", RequestNamespace:="ConsultaCPF", ResponseNamespace:="ConsultaCPF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaJuridicaNFe(ByVal EMail As String, ByVal Senha As String, ByVal Documento As String) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:PessoaJuridicaNFe", IsNullable:=true)> PessoaJuridicaNFe
            Dim results() As Object = Me.Invoke("PessoaJuridicaNFe", New Object() {EMail, Senha, Documento})
            Return CType(results(0),PessoaJuridicaNFe)
        End Function
        
        Public Overloads Sub PessoaJuridicaNFeAsync(ByVal EMail As String, ByVal Senha As String, ByVal Documento As String)
            Me.PessoaJuridicaNFeAsync(EMail, Senha, Documento, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion goes through OnPessoaJuridicaNFeOperationCompleted, created once and then
        ''' reused.
        ''' </summary>
        Public Overloads Sub PessoaJuridicaNFeAsync(ByVal EMail As String, ByVal Senha As String, ByVal Documento As String, ByVal userState As Object)
            If (Me.PessoaJuridicaNFeOperationCompleted Is Nothing) Then
                Me.PessoaJuridicaNFeOperationCompleted = AddressOf Me.OnPessoaJuridicaNFeOperationCompleted
            End If
            Me.InvokeAsync("PessoaJuridicaNFe", New Object() {EMail, Senha, Documento}, Me.PessoaJuridicaNFeOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaJuridicaNFeOperationCompleted(ByVal arg As Object)
            ' Raises PessoaJuridicaNFeCompleted only when it has subscribers.
            If (Not (Me.PessoaJuridicaNFeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PessoaJuridicaNFeCompleted(Me, New PessoaJuridicaNFeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Reply element read from urn:PessoaFisicaNFe and cast to the PessoaFisicaNFe class
        ''' declared below.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("ConsultaCPF/PessoaFisicaNFe", RequestNamespace:="ConsultaCPF", ResponseNamespace:="ConsultaCPF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaFisicaNFe(ByVal EMail As String, ByVal Senha As String, ByVal Documento As String) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:PessoaFisicaNFe", IsNullable:=true)> PessoaFisicaNFe
            Dim results() As Object = Me.Invoke("PessoaFisicaNFe", New Object() {EMail, Senha, Documento})
            ' Index 0 holds the single wrapped return value. A nil element yields Nothing.
            Return CType(results(0),PessoaFisicaNFe)
        End Function
        
        Public Overloads Sub PessoaFisicaNFeAsync(ByVal EMail As String, ByVal Senha As String, ByVal Documento As String)
            Me.PessoaFisicaNFeAsync(EMail, Senha, Documento, Nothing)
        End Sub
        
        ''' <summary>
        ''' The operation-specific callback is created on first use, like the others.
        ''' </summary>
        Public Overloads Sub PessoaFisicaNFeAsync(ByVal EMail As String, ByVal Senha As String, ByVal Documento As String, ByVal userState As Object)
            If (Me.PessoaFisicaNFeOperationCompleted Is Nothing) Then
                Me.PessoaFisicaNFeOperationCompleted = AddressOf Me.OnPessoaFisicaNFeOperationCompleted
            End If
            Me.InvokeAsync("PessoaFisicaNFe", New Object() {EMail, Senha, Documento}, Me.PessoaFisicaNFeOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaFisicaNFeOperationCompleted(ByVal arg As Object)
            ' The event arguments are built only when a handler is attached.
            If (Not (Me.PessoaFisicaNFeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PessoaFisicaNFeCompleted(Me, New PessoaFisicaNFeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the other four operations, the third argument is CodigoSuframa instead of
        ''' Documento. It is sent under that element name, because wrapped parameters are named
        ''' after the method's parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("ConsultaCPF/PessoaJuridicaSuframa", RequestNamespace:="ConsultaCPF", ResponseNamespace:="ConsultaCPF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaJuridicaSuframa(ByVal EMail As String, ByVal Senha As String, ByVal CodigoSuframa As String) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:PessoaJuridicaSuframa", IsNullable:=true)> PessoaJuridicaSuframa
            Dim results() As Object = Me.Invoke("PessoaJuridicaSuframa", New Object() {EMail, Senha, CodigoSuframa})
            ' The cast targets the PessoaJuridicaSuframa class declared below, in
            ' urn:PessoaJuridicaSuframa.
            Return CType(results(0),PessoaJuridicaSuframa)
        End Function
        
        Public Overloads Sub PessoaJuridicaSuframaAsync(ByVal EMail As String, ByVal Senha As String, ByVal CodigoSuframa As String)
            Me.PessoaJuridicaSuframaAsync(EMail, Senha, CodigoSuframa, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is returned in PessoaJuridicaSuframaCompleted and can be passed to
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub PessoaJuridicaSuframaAsync(ByVal EMail As String, ByVal Senha As String, ByVal CodigoSuframa As String, ByVal userState As Object)
            If (Me.PessoaJuridicaSuframaOperationCompleted Is Nothing) Then
                Me.PessoaJuridicaSuframaOperationCompleted = AddressOf Me.OnPessoaJuridicaSuframaOperationCompleted
            End If
            Me.InvokeAsync("PessoaJuridicaSuframa", New Object() {EMail, Senha, CodigoSuframa}, Me.PessoaJuridicaSuframaOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaJuridicaSuframaOperationCompleted(ByVal arg As Object)
            ' Same guard and forwarding as the other completion handlers.
            If (Not (Me.PessoaJuridicaSuframaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PessoaJuridicaSuframaCompleted(Me, New PessoaJuridicaSuframaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method only to expose it on this type. It cancels the pending
        ''' asynchronous call started with the same userState, whose Completed event then reports
        ''' Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an endpoint counts as local: the host equals localhost, ignoring case,
        ''' and the port is 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A URL of Nothing returns False before any parsing, so a client without a URL is
            ' treated as remote.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws UriFormatException for a string that is not a valid absolute URI,
            ' so such a settings value surfaces in the constructor or in the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Reply of PessoaFisicaSimplificada. XmlSerializer fills the three properties from elements in
    ''' urn:PessoaFisicaSimplificada; any element missing from the reply leaves the field default,
    ''' Nothing for strings and False for Status.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:PessoaFisicaSimplificada")>  _
    Public Class PessoaFisicaSimplificada
        Inherits Serialization
        
        Private nomeField As String
        
        Private mensagemField As String

        ''' <summary>
        ''' Boolean value type, so an absent element and an explicit false both read as False.
        ''' </summary>
        Private statusField As Boolean
        
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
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
    End Class
    
    ''' <summary>
    ''' Empty base class that only carries XmlInclude for PessoaFisicaSimplificada, so a serializer
    ''' handling the base type also recognizes the derived reply in the same namespace.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaFisicaSimplificada)),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:PessoaFisicaSimplificada")>  _
    Public Class Serialization
    End Class
    
    ''' <summary>
    ''' Base for the three types in urn:PessoaJuridicaSuframa. TypeName keeps its XML name as
    ''' Serialization, the same as the base in urn:PessoaFisicaSimplificada, and only the namespace
    ''' differs; the distinct CLR names keep the types apart in code without changing the XML.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Telefone)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Endereco1)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaJuridicaSuframa)),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Serialization", [Namespace]:="urn:PessoaJuridicaSuframa")>  _
    Public Class Serialization4
    End Class
    
    ''' <summary>
    ''' One phone entry inside a PessoaJuridicaSuframa reply. Numero and Ramal are strings, so the
    ''' digits and any formatting are kept exactly as received.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:PessoaJuridicaSuframa")>  _
    Public Class Telefone
        Inherits Serialization4
        
        ''' <summary>
        ''' Enum field: an absent element leaves the enum's zero value.
        ''' </summary>
        Private tipoTelefoneField As TiposTelefones
        
        Private numeroField As String
        
        Private ramalField As String
        
        ''' <summary>
        ''' Date value type: with no matching element it stays at Date.MinValue, which cannot be
        ''' told apart here from a real value of that date.
        ''' </summary>
        Private dataAtualizacaoField As Date
        
        Public Property TipoTelefone() As TiposTelefones
            Get
                Return Me.tipoTelefoneField
            End Get
            Set
                Me.tipoTelefoneField = value
            End Set
        End Property
        
        Public Property Numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
            End Set
        End Property
        
        Public Property Ramal() As String
            Get
                Return Me.ramalField
            End Get
            Set
                Me.ramalField = value
            End Set
        End Property
        
        Public Property DataAtualizacao() As Date
            Get
                Return Me.dataAtualizacaoField
            End Get
            Set
                Me.dataAtualizacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Maps to the XML type Endereco in urn:PessoaJuridicaSuframa. Code refers to Endereco1, while
    ''' the XML uses Endereco.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Endereco", [Namespace]:="urn:PessoaJuridicaSuframa")>  _
    Public Class Endereco1
        Inherits Serialization4
        
        ''' <summary>
        ''' Enum field: an absent element leaves the enum's zero value.
        ''' </summary>
        Private tipoField As TiposEnderecos1
        
        Private logradouroField As String
        
        Private numeroField As String
        
        Private complementoField As String
        
        Private bairroField As String
        
        Private cidadeField As String
        
        Private estadoField As String
        
        ''' <summary>
        ''' Stored as a string, so whatever formatting the reply uses is kept unchanged.
        ''' </summary>
        Private cEPField As String
        
        ''' <summary>
        ''' Defaults to Date.MinValue when the reply omits it.
        ''' </summary>
        Private dataAtualizacaoField As Date
        
        ''' <summary>
        ''' Integer value type, so a missing code reads as 0.
        ''' </summary>
        Private codigoIBGEField As Integer
        
        Public Property Tipo() As TiposEnderecos1
            Get
                Return Me.tipoField
            End Get
            Set
                Me.tipoField = value
            End Set
        End Property
        
        Public Property Logradouro() As String
            Get
                Return Me.logradouroField
            End Get
            Set
                Me.logradouroField = value
            End Set
        End Property
        
        Public Property Numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
            End Set
        End Property
        
        Public Property Complemento() As String
            Get
                Return Me.complementoField
            End Get
            Set
                Me.complementoField = value
            End Set
        End Property
        
        Public Property Bairro() As String
            Get
                Return Me.bairroField
            End Get
            Set
                Me.bairroField = value
            End Set
        End Property
        
        Public Property Cidade() As String
            Get
                Return Me.cidadeField
            End Get
            Set
                Me.cidadeField = value
            End Set
        End Property
        
        Public Property Estado() As String
            Get
                Return Me.estadoField
            End Get
            Set
                Me.estadoField = value
            End Set
        End Property
        
        Public Property CEP() As String
            Get
                Return Me.cEPField
            End Get
            Set
                Me.cEPField = value
            End Set
        End Property
        
        Public Property DataAtualizacao() As Date
            Get
                Return Me.dataAtualizacaoField
            End Get
            Set
                Me.dataAtualizacaoField = value
            End Set
        End Property
        
        Public Property CodigoIBGE() As Integer
            Get
                Return Me.codigoIBGEField
            End Get
            Set
                Me.codigoIBGEField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply of PessoaJuridicaSuframa and the largest type here. It holds identification strings,
    ''' dates, nested address and phone arrays, and the Boolean flags TSA, Ativo and Status, each of
    ''' which is False when its element is absent.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:PessoaJuridicaSuframa")>  _
    Public Class PessoaJuridicaSuframa
        Inherits Serialization4
        
        Private documentoField As String
        
        Private razaoSocialField As String
        
        Private inscricaoEstadualField As String
        
        ''' <summary>
        ''' Filled from repeated Endereco elements. It may be Nothing when the reply has none, so
        ''' test it before iterating.
        ''' </summary>
        Private enderecosField() As Endereco1
        
        ''' <summary>
        ''' Same as Enderecos, for Telefone entries.
        ''' </summary>
        Private telefonesField() As Telefone
        
        ''' <summary>
        ''' Both date fields in this class default to Date.MinValue when the element is missing.
        ''' </summary>
        Private dataInscricaoSuframaField As Date
        
        Private situacaoSuframaField As String
        
        Private tipoIncentivoField As String
        
        Private tSAField As Boolean
        
        Private dataConsultaField As Date
        
        ''' <summary>
        ''' Plain string, stored exactly as deserialized; nothing in this class reads or parses it.
        ''' </summary>
        Private rawField As String
        
        Private ativoField As Boolean
        
        Private mensagemField As String

        Private statusField As Boolean
        
        Public Property Documento() As String
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
            End Set
        End Property
        
        Public Property RazaoSocial() As String
            Get
                Return Me.razaoSocialField
            End Get
            Set
                Me.razaoSocialField = value
            End Set
        End Property
        
        Public Property InscricaoEstadual() As String
            Get
                Return Me.inscricaoEstadualField
            End Get
            Set
                Me.inscricaoEstadualField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored array itself, so changes a caller makes to its elements
        ''' change this object.
        ''' </summary>
        Public Property Enderecos() As Endereco1()
            Get
                Return Me.enderecosField
            End Get
            Set
                Me.enderecosField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns the stored array itself, like Enderecos.
        ''' </summary>
        Public Property Telefones() As Telefone()
            Get
                Return Me.telefonesField
            End Get
            Set
                Me.telefonesField = value
            End Set
        End Property
        
        Public Property DataInscricaoSuframa() As Date
            Get
                Return Me.dataInscricaoSuframaField
            End Get
            Set
                Me.dataInscricaoSuframaField = value
            End Set
        End Property
        
        Public Property SituacaoSuframa() As String
            Get
                Return Me.situacaoSuframaField
            End Get
            Set
                Me.situacaoSuframaField = value
            End Set
        End Property
        
        Public Property TipoIncentivo() As String
            Get
                Return Me.tipoIncentivoField
            End Get
            Set
                Me.tipoIncentivoField = value
            End Set
        End Property
        
        Public Property TSA() As Boolean
            Get
                Return Me.tSAField
            End Get
            Set
                Me.tSAField = value
            End Set
        End Property
        
        Public Property DataConsulta() As Date
            Get
                Return Me.dataConsultaField
            End Get
            Set
                Me.dataConsultaField = value
            End Set
        End Property
        
        Public Property Raw() As String
            Get
                Return Me.rawField
            End Get
            Set
                Me.rawField = value
            End Set
        End Property
        
        Public Property Ativo() As Boolean
            Get
                Return Me.ativoField
            End Get
            Set
                Me.ativoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Mensagem and Status appear in every reply type shown, as a message string and a Boolean
        ''' flag set by the service.
        ''' </summary>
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
    End Class
    
    ''' <summary>
    ''' Base for PessoaFisicaNFe, written as type Serialization in urn:PessoaFisicaNFe. Its
    ''' XmlInclude lets XmlSerializer resolve the derived reply.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaFisicaNFe)),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Serialization", [Namespace]:="urn:PessoaFisicaNFe")>  _
    Public Class Serialization3
    End Class
    
    ''' <summary>
    ''' Reply of PessoaFisicaNFe. Documento, Nome, the three RFB properties and DigitoVerificador
    ''' are stored as received; nothing here validates or computes them.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:PessoaFisicaNFe")>  _
    Public Class PessoaFisicaNFe
        Inherits Serialization3
        
        Private documentoField As String
        
        Private nomeField As String
        
        Private situacaoRFBField As String
        
        ''' <summary>
        ''' Date.MinValue when the reply has no such element.
        ''' </summary>
        Private dataConsultaRFBField As Date
        
        Private protocoloRFBField As String
        
        Private digitoVerificadorField As String
        
        Private mensagemField As String

        Private statusField As Boolean
        
        Public Property Documento() As String
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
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
        
        Public Property SituacaoRFB() As String
            Get
                Return Me.situacaoRFBField
            End Get
            Set
                Me.situacaoRFBField = value
            End Set
        End Property
        
        Public Property DataConsultaRFB() As Date
            Get
                Return Me.dataConsultaRFBField
            End Get
            Set
                Me.dataConsultaRFBField = value
            End Set
        End Property
        
        Public Property ProtocoloRFB() As String
            Get
                Return Me.protocoloRFBField
            End Get
            Set
                Me.protocoloRFBField = value
            End Set
        End Property
        
        Public Property DigitoVerificador() As String
            Get
                Return Me.digitoVerificadorField
            End Get
            Set
                Me.digitoVerificadorField = value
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
        
        ''' <summary>
        ''' False both when the service sends false and when the element is missing.
        ''' </summary>
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
    End Class
    
End Namespace
