' Declares a SOAP client for one remote operation named "Pefin", plus the property classes that
' the XmlSerializer fills from that operation's replies, all bound to the "SOAWebServices" XML
' namespace. A call passes credentials, a document string and an array of additional items through
' the client's `Invoke` or `InvokeAsync`, and the response element is mapped onto these classes by
' matching element names to property names. Nested classes are reached only through properties of
' their parents, so an absent child element leaves the property as Nothing. The client's `Url` and
' `UseDefaultCredentials` properties share one private flag, which decides whether moving the
' endpoint away from a localhost address turns default credentials off.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace CDC_Serasa
    
    ''' <summary>
    ''' Every class below uses the XML namespace "SOAWebServices"; if that value changes, the
    ''' serializer no longer matches the incoming elements and silently leaves the properties at
    ''' their defaults instead of failing. This class derives from `Serialization`, the same base
    ''' type that the client class registers with `XmlInclude`.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class PessoaJuridicaSimplesNacional
        Inherits Serialization
        
        Private documentoField As String
        
        Private sIMEIField As String
        
        Private sINACField As String
        
        ''' <summary>
        ''' The opt-in dates are kept as the raw text from the response, and nothing here parses
        ''' them. Callers must do their own parsing and must handle Nothing when the element is
        ''' missing.
        ''' </summary>
        Private dataOpcaoSIMEIField As String
        
        Private dataOpcaoSINACField As String
        
        ''' <summary>
        ''' These arrays stay Nothing when the response has no matching elements; the serializer
        ''' does not create empty arrays for them, so callers must check for Nothing before looping.
        ''' </summary>
        Private periodosSIMEIField() As PeriodoSIMEI
        
        Private periodosSINACField() As PeriodoSINAC
        
        Private eventosFuturosField() As EventoFuturos
        
        Private agendamentosField() As Agendamento
        
        ''' <summary>
        ''' Because Boolean is a value type, a missing `Status` element deserializes as False, so
        ''' False cannot tell an explicit false from an absent value.
        ''' </summary>
        Private statusField As Boolean
        
        Public Property Documento() As String
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
            End Set
        End Property
        
        Public Property SIMEI() As String
            Get
                Return Me.sIMEIField
            End Get
            Set
                Me.sIMEIField = value
            End Set
        End Property
        
        Public Property SINAC() As String
            Get
                Return Me.sINACField
            End Get
            Set
                Me.sINACField = value
            End Set
        End Property
        
        Public Property DataOpcaoSIMEI() As String
            Get
                Return Me.dataOpcaoSIMEIField
            End Get
            Set
                Me.dataOpcaoSIMEIField = value
            End Set
        End Property
        
        Public Property DataOpcaoSINAC() As String
            Get
                Return Me.dataOpcaoSINACField
            End Get
            Set
                Me.dataOpcaoSINACField = value
            End Set
        End Property
        
        ''' <summary>
        ''' `XmlElement` on an array makes each item a sibling `&lt;PeriodosSIMEI&gt;` element
        ''' directly inside the parent, with no wrapper. For example, two such elements give an
        ''' array of length 2, and zero elements give Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("PeriodosSIMEI")>  _
        Public Property PeriodosSIMEI() As PeriodoSIMEI()
            Get
                Return Me.periodosSIMEIField
            End Get
            Set
                Me.periodosSIMEIField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same flat mapping as `PeriodosSIMEI`: repeated `&lt;PeriodosSINAC&gt;` siblings become
        ''' one array, and renaming the attribute value breaks the match with the response.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("PeriodosSINAC")>  _
        Public Property PeriodosSINAC() As PeriodoSINAC()
            Get
                Return Me.periodosSINACField
            End Get
            Set
                Me.periodosSINACField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Repeated `&lt;EventosFuturos&gt;` elements fill this array with no wrapper element; the
        ''' element name is plural even though each element holds one item.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("EventosFuturos")>  _
        Public Property EventosFuturos() As EventoFuturos()
            Get
                Return Me.eventosFuturosField
            End Get
            Set
                Me.eventosFuturosField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each `&lt;Agendamentos&gt;` sibling element becomes one `Agendamento` item. Leaving out
        ''' the attribute would make the serializer expect a wrapper element instead.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Agendamentos")>  _
        Public Property Agendamentos() As Agendamento()
            Get
                Return Me.agendamentosField
            End Get
            Set
                Me.agendamentosField = value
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
    ''' `DebuggerStepThrough()` is the same attribute as `DebuggerStepThroughAttribute()`, because
    ''' VB lets the suffix be dropped. This class nests `PessoaJuridicaSimplesNacional` and several
    ''' arrays, and it also derives from `Serialization`.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class PessoaJuridicaEstendida
        Inherits Serialization
        
        Private documentoField As String
        
        Private razaoSocialField As String
        
        Private nomeFantasiaField As String
        
        Private dataFundacaoField As String
        
        ''' <summary>
        ''' `Capital` is a string, so any text in the response survives deserialization unchanged.
        ''' This differs from `FaturamentoPresumido`, which must parse as a number.
        ''' </summary>
        Private capitalField As String
        
        Private matrizFilialField As String
        
        Private codigoAtividadeEconomicaField As String
        
        Private codigoAtividadeEconomicaDescricaoField As String
        
        Private codigoNaturezaJuridicaField As String
        
        Private codigoNaturezaJuridicaDescricaoField As String
        
        ''' <summary>
        ''' The employee and branch counts are Integer value types, so a missing element reads as 0,
        ''' and non-integer text makes deserialization fail.
        ''' </summary>
        Private quantidadeFuncionariosField As Integer
        
        Private quantidadeFiliaisField As Integer
        
        Private sintegraField As InformacoesSintegra
        
        ''' <summary>
        ''' The nested Simples Nacional block is read as a child element whose content follows the
        ''' mapping of `PessoaJuridicaSimplesNacional`; if the element is absent, this field stays
        ''' Nothing.
        ''' </summary>
        Private simplesNacionalField As PessoaJuridicaSimplesNacional
        
        Private inscricaoEstadualField As String
        
        ''' <summary>
        ''' `Porte` is an integer code; the meaning of its values is not defined in this code.
        ''' </summary>
        Private porteField As Integer
        
        Private situacaoRFBField As String
        
        Private dataConsultaRFBField As String
        
        Private nireField As String
        
        Private siteField As String
        
        ''' <summary>
        ''' Unlike the attributed arrays in `PessoaJuridicaSimplesNacional`, these arrays have no
        ''' `XmlElement` attribute. The serializer therefore expects a wrapper element named after
        ''' the property, such as `&lt;QuadroSocial&gt;`, with one child per item named after the
        ''' item type.
        ''' </summary>
        Private quadroSocialField() As Socio
        
        Private cNAESField() As CNAE
        
        Private enderecosField() As Endereco
        
        Private telefonesField() As Telefone
        
        Private emailsField() As Email
        
        ''' <summary>
        ''' Decimal is parsed from the element text with invariant XML number rules, such as
        ''' "1234.50". A comma decimal separator or any other non-numeric text makes the whole
        ''' deserialization fail, and a missing element gives 0.
        ''' </summary>
        Private faturamentoPresumidoField As Decimal
        
        Private rawField As String
        
        ''' <summary>
        ''' `Ativo` and `Status` are two independent Booleans read from separate elements. Both
        ''' default to False when absent, so neither can be inferred from the other.
        ''' </summary>
        Private ativoField As Boolean
        
        Private mensagemField As String
        
        Private statusField As Boolean
        
        Private transacaoField As Transacao
        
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
        
        Public Property NomeFantasia() As String
            Get
                Return Me.nomeFantasiaField
            End Get
            Set
                Me.nomeFantasiaField = value
            End Set
        End Property
        
        Public Property DataFundacao() As String
            Get
                Return Me.dataFundacaoField
            End Get
            Set
                Me.dataFundacaoField = value
            End Set
        End Property
        
        Public Property Capital() As String
            Get
                Return Me.capitalField
            End Get
            Set
                Me.capitalField = value
            End Set
        End Property
        
        Public Property MatrizFilial() As String
            Get
                Return Me.matrizFilialField
            End Get
            Set
                Me.matrizFilialField = value
            End Set
        End Property
        
        Public Property CodigoAtividadeEconomica() As String
            Get
                Return Me.codigoAtividadeEconomicaField
            End Get
            Set
                Me.codigoAtividadeEconomicaField = value
            End Set
        End Property
        
        Public Property CodigoAtividadeEconomicaDescricao() As String
            Get
                Return Me.codigoAtividadeEconomicaDescricaoField
            End Get
            Set
                Me.codigoAtividadeEconomicaDescricaoField = value
            End Set
        End Property
        
        Public Property CodigoNaturezaJuridica() As String
            Get
                Return Me.codigoNaturezaJuridicaField
            End Get
            Set
                Me.codigoNaturezaJuridicaField = value
            End Set
        End Property
        
        Public Property CodigoNaturezaJuridicaDescricao() As String
            Get
                Return Me.codigoNaturezaJuridicaDescricaoField
            End Get
            Set
                Me.codigoNaturezaJuridicaDescricaoField = value
            End Set
        End Property
        
        Public Property QuantidadeFuncionarios() As Integer
            Get
                Return Me.quantidadeFuncionariosField
            End Get
            Set
                Me.quantidadeFuncionariosField = value
            End Set
        End Property
        
        Public Property QuantidadeFiliais() As Integer
            Get
                Return Me.quantidadeFiliaisField
            End Get
            Set
                Me.quantidadeFiliaisField = value
            End Set
        End Property
        
        Public Property Sintegra() As InformacoesSintegra
            Get
                Return Me.sintegraField
            End Get
            Set
                Me.sintegraField = value
            End Set
        End Property
        
        Public Property SimplesNacional() As PessoaJuridicaSimplesNacional
            Get
                Return Me.simplesNacionalField
            End Get
            Set
                Me.simplesNacionalField = value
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
        
        Public Property Porte() As Integer
            Get
                Return Me.porteField
            End Get
            Set
                Me.porteField = value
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
        
        Public Property DataConsultaRFB() As String
            Get
                Return Me.dataConsultaRFBField
            End Get
            Set
                Me.dataConsultaRFBField = value
            End Set
        End Property
        
        Public Property Nire() As String
            Get
                Return Me.nireField
            End Get
            Set
                Me.nireField = value
            End Set
        End Property
        
        Public Property Site() As String
            Get
                Return Me.siteField
            End Get
            Set
                Me.siteField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example:
        ''' `&lt;QuadroSocial&gt;&lt;Socio&gt;...&lt;/Socio&gt;&lt;Socio&gt;...&lt;/Socio&gt;&lt;/QuadroSocial&gt;`
        ''' yields a two-item array; an empty wrapper yields an empty array, while no wrapper at all
        ''' leaves Nothing.
        ''' </summary>
        Public Property QuadroSocial() As Socio()
            Get
                Return Me.quadroSocialField
            End Get
            Set
                Me.quadroSocialField = value
            End Set
        End Property
        
        Public Property CNAES() As CNAE()
            Get
                Return Me.cNAESField
            End Get
            Set
                Me.cNAESField = value
            End Set
        End Property
        
        Public Property Enderecos() As Endereco()
            Get
                Return Me.enderecosField
            End Get
            Set
                Me.enderecosField = value
            End Set
        End Property
        
        Public Property Telefones() As Telefone()
            Get
                Return Me.telefonesField
            End Get
            Set
                Me.telefonesField = value
            End Set
        End Property
        
        Public Property Emails() As Email()
            Get
                Return Me.emailsField
            End Get
            Set
                Me.emailsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds the parsed numeric value of the `FaturamentoPresumido` element; see the Decimal
        ''' note on its field for format and missing-element behaviour.
        ''' </summary>
        Public Property FaturamentoPresumido() As Decimal
            Get
                Return Me.faturamentoPresumidoField
            End Get
            Set
                Me.faturamentoPresumidoField = value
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
    
End Namespace

Namespace ConsultaPEFIN_SERASA
    
    ''' <summary>
    ''' `XmlInclude(GetType(Serialization))` registers that base type with the serializer the client
    ''' builds, so the types derived from it can be read and written through this client's messages.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SERASASoap", [Namespace]:="SOAWebServices"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Serialization))>  _
    Public Class SERASA
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' This one delegate is created on the first async call and then reused for every later
        ''' call, so each completion is routed through `OnPefinOperationCompleted`.
        ''' </summary>
        Private PefinOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True means the caller (or the constructor, for a non-local starting URL) has decided the
        ''' credential setting. When this flag is True, later `Url` changes leave
        ''' `UseDefaultCredentials` alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings, and the assignment goes through the
            ' shadowed `Url` setter below rather than straight to the base property.
            Me.Url = Global.dalroLor.My.MySettings.Default.dalroLor_ConsultaPEFIN_SERASA_SERASA
            ' For a localhost endpoint, default credentials are switched on through the shadowed
            ' setter, which sets the flag to True. The next line must then reset the flag to
            ' False; if the order were swapped, the flag would stay True and moving to a remote
            ' URL would keep sending default credentials.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local starting URL the flag is set to True, so the condition in the
                ' `Url` setter can never pass for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' `Shadows` hides the base property only when the object is used through this class's
        ''' type. Code that sets `Url` through a `SoapHttpClientProtocol` reference goes around the
        ''' credential reset below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' The base property is written directly here so that the flag stays False,
                    ' which leaves automatic handling in place for later URL changes.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment through this property, even False, marks the credential choice as
        ''' explicit. From then on, `Url` changes never alter it.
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
        ''' Raised once per async `Pefin` call, on the thread chosen by the base class's
        ''' asynchronous machinery through the `SendOrPostCallback`, not on the thread that started
        ''' the call.
        ''' </summary>
        Public Event PefinCompleted As PefinCompletedEventHandler
        
        ''' <summary>
        ''' With literal use and wrapped parameters, the request body is one `&lt;Pefin&gt;` element
        ''' in "SOAWebServices" whose children are `Credenciais`, `Documento` and `Adicionais`, in
        ''' the parameter order. The SOAP action header is "SOAWebServices/Pefin".
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/Pefin", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Pefin(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal Adicionais() As ItemAdicional) As Pefin
            ' `Invoke` blocks until the reply arrives and returns the deserialized out values. The
            ' object array must list the arguments in the same order as the method's parameters,
            ' because the serializer maps them by position.
            Dim results() As Object = Me.Invoke("Pefin", New Object() {Credenciais, Documento, Adicionais})
            ' Element 0 is the operation's return value; `CType` fails at run time if the reply
            ' maps to a type other than `Pefin`.
            Return CType(results(0),Pefin)
        End Function
        
        ''' <summary>
        ''' Convenience overload that starts the call with a Nothing user state.
        ''' </summary>
        Public Overloads Sub PefinAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal Adicionais() As ItemAdicional)
            Me.PefinAsync(Credenciais, Documento, Adicionais, Nothing)
        End Sub
        
        ''' <summary>
        ''' `userState` is handed back unchanged in the completion event and is the key that
        ''' `CancelAsync` uses to find the pending call.
        ''' </summary>
        Public Overloads Sub PefinAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal Adicionais() As ItemAdicional, ByVal userState As Object)
            ' The delegate is created lazily, the first time this overload runs, instead of in the
            ' constructor.
            If (Me.PefinOperationCompleted Is Nothing) Then
                Me.PefinOperationCompleted = AddressOf Me.OnPefinOperationCompleted
            End If
            Me.InvokeAsync("Pefin", New Object() {Credenciais, Documento, Adicionais}, Me.PefinOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's completion data as a plain Object and turns it into the typed
        ''' event.
        ''' </summary>
        Private Sub OnPefinOperationCompleted(ByVal arg As Object)
            ' `PefinCompletedEvent` is the hidden backing field that VB creates for the event.
            ' With no subscriber, the result or error of the call is dropped without notice.
            If (Not (Me.PefinCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors and cancellation are not thrown here; they travel in the event args
                ' through `Error` and `Cancelled`, so handlers must check them before reading
                ' results.
                RaiseEvent PefinCompleted(Me, New PefinCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending async call that was started with the same `userState` object; calls
        ''' started with other state objects keep running.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL points at a local development server. The result drives the
        ''' credential defaults in the constructor and the `Url` setter.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing or empty URL counts as not local, so the `Uri` constructor below is never
            ' given those values.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The `Uri` constructor throws `UriFormatException` for relative or malformed strings,
            ' so a bad URL in settings makes the client constructor throw.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Sent as the first argument of every `Pefin` call. Its two strings are written as `Email` and
    ''' `Senha` child elements, and their values are not checked before sending.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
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
    ''' Groups a Boolean outcome with a status code and its description, all read from child
    ''' elements of the same names.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Transacao
        
        ''' <summary>
        ''' A missing `Status` element reads as False, the same as an explicit false.
        ''' </summary>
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
    ''' Here `Valor` is Decimal, while the `Valor` in `PessoaFisicaLimiteCredito` is a string.
    ''' Non-numeric text in this element therefore fails deserialization, whereas the other class
    ''' keeps the text as it was sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class PessoaJuridicaLimiteCredito
        
        Private valorField As Decimal
        
        Private observacoesField() As String
        
        Public Property Valor() As Decimal
            Get
                Return Me.valorField
            End Get
            Set
                Me.valorField = value
            End Set
        End Property
        
        ''' <summary>
        ''' `XmlArrayItem("Item")` expects
        ''' `&lt;Observacoes&gt;&lt;Item&gt;a&lt;/Item&gt;&lt;Item&gt;b&lt;/Item&gt;&lt;/Observacoes&gt;`,
        ''' which yields a two-string array. Items with another element name are ignored.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("Item")>  _
        Public Property Observacoes() As String()
            Get
                Return Me.observacoesField
            End Get
            Set
                Me.observacoesField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' `Valor` stays as unparsed text here, so callers must convert it and handle Nothing or
    ''' non-numeric values themselves.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class PessoaFisicaLimiteCredito
        
        Private valorField As String
        
        Private observacoesField() As String
        
        Public Property Valor() As String
            Get
                Return Me.valorField
            End Get
            Set
                Me.valorField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same wrapped layout as the observations of `PessoaJuridicaLimiteCredito`: a
        ''' `&lt;Observacoes&gt;` wrapper holding `&lt;Item&gt;` children.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("Item")>  _
        Public Property Observacoes() As String()
            Get
                Return Me.observacoesField
            End Get
            Set
                Me.observacoesField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds one slot for each kind of limit result. Each slot is filled only when its child
    ''' element appears in the response and otherwise stays Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class LimiteCredito
        
        Private pessoaFisicaField As PessoaFisicaLimiteCredito
        
        Private pessoaJuridicaField As PessoaJuridicaLimiteCredito
        
        Public Property PessoaFisica() As PessoaFisicaLimiteCredito
            Get
                Return Me.pessoaFisicaField
            End Get
            Set
                Me.pessoaFisicaField = value
            End Set
        End Property
        
        Public Property PessoaJuridica() As PessoaJuridicaLimiteCredito
            Get
                Return Me.pessoaJuridicaField
            End Get
            Set
                Me.pessoaJuridicaField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' All four values are kept as text, so `Pontuacao` must be converted by the caller before any
    ''' numeric comparison.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class PessoaJuridicaScore
        
        Private modeloField As String
        
        Private pontuacaoField As String
        
        Private riscoInadimplenciaField As String
        
        Private descricaoField As String
        
        Public Property Modelo() As String
            Get
                Return Me.modeloField
            End Get
            Set
                Me.modeloField = value
            End Set
        End Property
        
        Public Property Pontuacao() As String
            Get
                Return Me.pontuacaoField
            End Get
            Set
                Me.pontuacaoField = value
            End Set
        End Property
        
        Public Property RiscoInadimplencia() As String
            Get
                Return Me.riscoInadimplenciaField
            End Get
            Set
                Me.riscoInadimplenciaField = value
            End Set
        End Property
        
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' `PercentualInadimplentes` is the only Integer here. It reads as 0 when the element is
    ''' missing, and non-integer text fails deserialization, while the other fields keep their text
    ''' unchanged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class PessoaFisicaScore
        
        Private modeloField As String
        
        Private calculadoField As String
        
        Private pontuacaoField As String
        
        Private classeField As String
        
        Private percentualInadimplentesField As Integer
        
        Private descricaoField As String
        
        Public Property Modelo() As String
            Get
                Return Me.modeloField
            End Get
            Set
                Me.modeloField = value
            End Set
        End Property
        
        Public Property Calculado() As String
            Get
                Return Me.calculadoField
            End Get
            Set
                Me.calculadoField = value
            End Set
        End Property
        
        Public Property Pontuacao() As String
            Get
                Return Me.pontuacaoField
            End Get
            Set
                Me.pontuacaoField = value
            End Set
        End Property
        
        Public Property Classe() As String
            Get
                Return Me.classeField
            End Get
            Set
                Me.classeField = value
            End Set
        End Property
        
        Public Property PercentualInadimplentes() As Integer
            Get
                Return Me.percentualInadimplentesField
            End Get
            Set
                Me.percentualInadimplentesField = value
            End Set
        End Property
        
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same two-slot shape as `LimiteCredito`; each score object is Nothing unless its element is
    ''' present in the response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class RiskScore
        
        Private pessoaFisicaField As PessoaFisicaScore
        
        Private pessoaJuridicaField As PessoaJuridicaScore
        
        Public Property PessoaFisica() As PessoaFisicaScore
            Get
                Return Me.pessoaFisicaField
            End Get
            Set
                Me.pessoaFisicaField = value
            End Set
        End Property
        
        Public Property PessoaJuridica() As PessoaJuridicaScore
            Get
                Return Me.pessoaJuridicaField
            End Get
            Set
                Me.pessoaJuridicaField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' `Percentual` and both dates are kept as raw strings with no parsing, so the values reach
    ''' callers in exactly the format the service sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Participado
        
        Private pessoaField As TipoParticipado
        
        Private documentoEmpresaField As String
        
        Private empresaField As String
        
        Private percentualField As String
        
        Private estadoField As String
        
        Private dataInicioParticipacaoField As String
        
        Private dataUltimaAtualizacaoField As String
        
        Public Property Pessoa() As TipoParticipado
            Get
                Return Me.pessoaField
            End Get
            Set
                Me.pessoaField = value
            End Set
        End Property
        
        Public Property DocumentoEmpresa() As String
            Get
                Return Me.documentoEmpresaField
            End Get
            Set
                Me.documentoEmpresaField = value
            End Set
        End Property
        
        Public Property Empresa() As String
            Get
                Return Me.empresaField
            End Get
            Set
                Me.empresaField = value
            End Set
        End Property
        
        Public Property Percentual() As String
            Get
                Return Me.percentualField
            End Get
            Set
                Me.percentualField = value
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
        
        Public Property DataInicioParticipacao() As String
            Get
                Return Me.dataInicioParticipacaoField
            End Get
            Set
                Me.dataInicioParticipacaoField = value
            End Set
        End Property
        
        Public Property DataUltimaAtualizacao() As String
            Get
                Return Me.dataUltimaAtualizacaoField
            End Get
            Set
                Me.dataUltimaAtualizacaoField = value
            End Set
        End Property
    End Class
    
End Namespace
