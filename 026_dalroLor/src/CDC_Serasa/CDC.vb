' Wraps a SOAP web service in the SoapHttpClientProtocol client model, so callers can run each
' remote operation either blocking or in the event-based asynchronous style. Every operation
' follows the same path: its arguments are packed into an object array in parameter order and
' handed to Invoke or InvokeAsync under the method's name. The first element of the returned array
' is then cast to the declared return type. On the asynchronous side, each operation has one
' cached SendOrPostCallback that turns the library's InvokeCompletedEventArgs into that
' operation's typed Completed event. A private flag ties the Url and UseDefaultCredentials
' properties together, so default credentials switched on for a local endpoint are not carried
' over to a remote one.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace CDC_Serasa
    
    ''' <summary>
    ''' The binding attribute gives the SOAP binding name and the namespace that each request
    ''' element uses. Each XmlInclude names a type the XmlSerializer must know in advance, so
    ''' instances of it can be written or read where a more general type is declared; without the
    ''' entry, the serializer rejects such a value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="CDCSoap", [Namespace]:="SOAWebServices"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Serialization5)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Serialization4)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Serialization3)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Serialization2)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Serialization1)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Serialization))>  _
    Public Class CDC
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate for asynchronous PessoaJuridicaEstendida calls. It stays Nothing
        ''' until the first PessoaJuridicaEstendidaAsync call, and that call and every later one on
        ''' this instance reuse the same delegate instead of allocating a new one. The fields below
        ''' follow the same rule for their own operations.
        ''' </summary>
        Private PessoaJuridicaEstendidaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PessoaJuridicaNFeEstendidaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PessoaJuridicaSimplificadaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PessoaJuridicaNFeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PessoaJuridicaSimplesNacionalOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PessoaFisicaLocalizadorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PessoaFisicaEstendidaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PessoaFisicaSimplificadaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PessoaFisicaNFeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SinteseCadastralOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PessoaFisicaNFeSemDataNascimentoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Becomes True when a caller sets UseDefaultCredentials through this class, or when the
        ''' constructor's starting address is not local. The Url setter only turns default
        ''' credentials off while this is False, so an explicit choice made through this class is
        ''' not overridden afterwards.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below while the flag is still
            ' False. That setter only touches credentials when the previous base address is local,
            ' and an empty or missing address is not, so the value from the application settings
            ' is simply stored.
            Me.Url = My.MySettings.Default.dalroLor_CDC_Serasa_CDC
            ' Example: a configured address on localhost port 8080 counts as local, so requests
            ' carry the process's default credentials. An address on localhost with no port
            ' (defaulting to 80), or on any other host, does not.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This must come after the assignment above. Setting Me.UseDefaultCredentials goes
                ' through the shadowed setter, which marks the flag True. Resetting it here
                ' records that the choice was automatic, so a later move to a remote Url can undo
                ' it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting address leaves UseDefaultCredentials at the base class
                ' value. Marking the flag True means the Url setter will never turn it off later.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Declared Shadows rather than Overrides, so the credential logic only runs when the
        ''' object is used through a CDC reference. Code that holds it as the base protocol type
        ''' sets the base Url directly and skips the logic.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when all three conditions hold: the old
                ' address is local, nobody set credentials explicitly, and the new address is not
                ' local. Example: moving from localhost:8080 to any host other than localhost
                ' turns them off. Moving to another localhost port at or above 1024 keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writing through MyBase leaves the flag False, so this automatic change is
                    ' not mistaken for a caller's explicit choice.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored only after the check, because the check reads the old
                ' address from MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that every write through this class also records that the
        ''' caller chose the value, which the Url setter then respects.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' From this point on, changing Url never alters UseDefaultCredentials for this
                ' instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event PessoaJuridicaEstendidaCompleted As PessoaJuridicaEstendidaCompletedEventHandler
        
        '''<remarks/>
        Public Event PessoaJuridicaNFeEstendidaCompleted As PessoaJuridicaNFeEstendidaCompletedEventHandler
        
        '''<remarks/>
        Public Event PessoaJuridicaSimplificadaCompleted As PessoaJuridicaSimplificadaCompletedEventHandler
        
        '''<remarks/>
        Public Event PessoaJuridicaNFeCompleted As PessoaJuridicaNFeCompletedEventHandler
        
        '''<remarks/>
        Public Event PessoaJuridicaSimplesNacionalCompleted As PessoaJuridicaSimplesNacionalCompletedEventHandler
        
        '''<remarks/>
        Public Event PessoaFisicaLocalizadorCompleted As PessoaFisicaLocalizadorCompletedEventHandler
        
        '''<remarks/>
        Public Event PessoaFisicaEstendidaCompleted As PessoaFisicaEstendidaCompletedEventHandler
        
        '''<remarks/>
        Public Event PessoaFisicaSimplificadaCompleted As PessoaFisicaSimplificadaCompletedEventHandler
        
        '''<remarks/>
        Public Event PessoaFisicaNFeCompleted As PessoaFisicaNFeCompletedEventHandler
        
        '''<remarks/>
        Public Event SinteseCadastralCompleted As SinteseCadastralCompletedEventHandler
        
        '''<remarks/>
        Public Event PessoaFisicaNFeSemDataNascimentoCompleted As PessoaFisicaNFeSemDataNascimentoCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/PessoaJuridicaEstendida", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaJuridicaEstendida(ByVal Credenciais As Credenciais, ByVal Documento As String) As PessoaJuridicaEstendida
            ' Invoke serializes the two arguments, in this array order, as children of a
            ' PessoaJuridicaEstendida request element in the SOAWebServices namespace, sends the
            ' request, and deserializes the reply. A SOAP fault or transport error surfaces here
            ' as an exception, not as a return value.
            Dim results() As Object = Me.Invoke("PessoaJuridicaEstendida", New Object() {Credenciais, Documento})
            ' The reply has a single return part, so it sits at index 0. CType only narrows the
            ' Object that the serializer already built as PessoaJuridicaEstendida.
            Return CType(results(0),PessoaJuridicaEstendida)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PessoaJuridicaEstendidaAsync(ByVal Credenciais As Credenciais, ByVal Documento As String)
            ' This overload passes Nothing as userState, so calls started through it cannot be
            ' told apart in the completion event or by CancelAsync.
            Me.PessoaJuridicaEstendidaAsync(Credenciais, Documento, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PessoaJuridicaEstendidaAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal userState As Object)
            ' The callback is created on first use and stored in the field, and every later
            ' asynchronous call on this instance reuses it.
            If (Me.PessoaJuridicaEstendidaOperationCompleted Is Nothing) Then
                Me.PessoaJuridicaEstendidaOperationCompleted = AddressOf Me.OnPessoaJuridicaEstendidaOperationCompleted
            End If
            ' InvokeAsync returns at once. When the reply or an error arrives, the library posts
            ' the cached callback through the synchronization context that was current when the
            ' call began, such as a UI thread.
            Me.InvokeAsync("PessoaJuridicaEstendida", New Object() {Credenciais, Documento}, Me.PessoaJuridicaEstendidaOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaJuridicaEstendidaOperationCompleted(ByVal arg As Object)
            ' PessoaJuridicaEstendidaCompletedEvent is the hidden delegate field behind the event.
            ' With no handler attached, the result, error or cancellation is silently dropped, so
            ' subscribe before starting the call.
            If (Not (Me.PessoaJuridicaEstendidaCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its completion data to this callback as
                ' InvokeCompletedEventArgs, which is why the direct cast is used.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into this operation's own
                ' event arguments. The raw Results array is passed along, and extracting the typed
                ' value from it is left to that class.
                RaiseEvent PessoaJuridicaEstendidaCompleted(Me, New PessoaJuridicaEstendidaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/PessoaJuridicaNFeEstendida", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaJuridicaNFeEstendida(ByVal Credenciais As Credenciais, ByVal Documento As String) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:PessoaJuridicaNFeEstendida", IsNullable:=true)> PessoaJuridicaNFeEstendida
            ' The first argument to Invoke is the name of this proxy method, not the SOAP action.
            ' It must stay equal to the method's own name, because the library uses it to look up
            ' that method's attributes and parameters.
            Dim results() As Object = Me.Invoke("PessoaJuridicaNFeEstendida", New Object() {Credenciais, Documento})
            ' The return element is declared in the urn:PessoaJuridicaNFeEstendida namespace
            ' rather than SOAWebServices and is nullable, so a nil reply arrives here as Nothing
            ' and callers must check for it.
            Return CType(results(0),PessoaJuridicaNFeEstendida)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PessoaJuridicaNFeEstendidaAsync(ByVal Credenciais As Credenciais, ByVal Documento As String)
            Me.PessoaJuridicaNFeEstendidaAsync(Credenciais, Documento, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PessoaJuridicaNFeEstendidaAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal userState As Object)
            If (Me.PessoaJuridicaNFeEstendidaOperationCompleted Is Nothing) Then
                Me.PessoaJuridicaNFeEstendidaOperationCompleted = AddressOf Me.OnPessoaJuridicaNFeEstendidaOperationCompleted
            End If
            ' The array must list the same arguments, in the same order, as the blocking method.
            ' userState travels separately and is never part of the request.
            Me.InvokeAsync("PessoaJuridicaNFeEstendida", New Object() {Credenciais, Documento}, Me.PessoaJuridicaNFeEstendidaOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaJuridicaNFeEstendidaOperationCompleted(ByVal arg As Object)
            If (Not (Me.PessoaJuridicaNFeEstendidaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Any exception stored in Error is handed to the handler inside the event
                ' arguments instead of being thrown on this thread.
                RaiseEvent PessoaJuridicaNFeEstendidaCompleted(Me, New PessoaJuridicaNFeEstendidaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/PessoaJuridicaSimplificada", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaJuridicaSimplificada(ByVal Credenciais As Credenciais, ByVal Documento As String) As PessoaJuridicaSimplificada
            ' The request has the same shape as the other document lookups, Credenciais followed
            ' by Documento. The serializer maps the array elements to parameters by position, so
            ' reordering them would send values under the wrong element names.
            Dim results() As Object = Me.Invoke("PessoaJuridicaSimplificada", New Object() {Credenciais, Documento})
            Return CType(results(0),PessoaJuridicaSimplificada)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PessoaJuridicaSimplificadaAsync(ByVal Credenciais As Credenciais, ByVal Documento As String)
            Me.PessoaJuridicaSimplificadaAsync(Credenciais, Documento, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PessoaJuridicaSimplificadaAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal userState As Object)
            If (Me.PessoaJuridicaSimplificadaOperationCompleted Is Nothing) Then
                Me.PessoaJuridicaSimplificadaOperationCompleted = AddressOf Me.OnPessoaJuridicaSimplificadaOperationCompleted
            End If
            ' A second call can start before the first one finishes. Both share the cached
            ' callback, and only their userState values distinguish them.
            Me.InvokeAsync("PessoaJuridicaSimplificada", New Object() {Credenciais, Documento}, Me.PessoaJuridicaSimplificadaOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaJuridicaSimplificadaOperationCompleted(ByVal arg As Object)
            If (Not (Me.PessoaJuridicaSimplificadaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised on the context captured when PessoaJuridicaSimplificadaAsync
                ' was called, so handlers can update objects owned by that context.
                RaiseEvent PessoaJuridicaSimplificadaCompleted(Me, New PessoaJuridicaSimplificadaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/PessoaJuridicaNFe", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaJuridicaNFe(ByVal Credenciais As Credenciais, ByVal Documento As String) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:PessoaJuridicaNFe", IsNullable:=true)> PessoaJuridicaNFe
            ' Renaming this method without changing the string passed here breaks the lookup
            ' Invoke performs on the method name.
            Dim results() As Object = Me.Invoke("PessoaJuridicaNFe", New Object() {Credenciais, Documento})
            ' Like the other urn-qualified results, a nil reply element becomes Nothing rather
            ' than an empty PessoaJuridicaNFe.
            Return CType(results(0),PessoaJuridicaNFe)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PessoaJuridicaNFeAsync(ByVal Credenciais As Credenciais, ByVal Documento As String)
            Me.PessoaJuridicaNFeAsync(Credenciais, Documento, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PessoaJuridicaNFeAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal userState As Object)
            If (Me.PessoaJuridicaNFeOperationCompleted Is Nothing) Then
                Me.PessoaJuridicaNFeOperationCompleted = AddressOf Me.OnPessoaJuridicaNFeOperationCompleted
            End If
            Me.InvokeAsync("PessoaJuridicaNFe", New Object() {Credenciais, Documento}, Me.PessoaJuridicaNFeOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaJuridicaNFeOperationCompleted(ByVal arg As Object)
            If (Not (Me.PessoaJuridicaNFeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PessoaJuridicaNFeCompleted(Me, New PessoaJuridicaNFeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/PessoaJuridicaSimplesNacional", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaJuridicaSimplesNacional(ByVal Credenciais As Credenciais, ByVal Documento As String) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:PessoaJuridicaSimplesNacional", IsNullable:=true)> PessoaJuridicaSimplesNacional1
            Dim results() As Object = Me.Invoke("PessoaJuridicaSimplesNacional", New Object() {Credenciais, Documento})
            ' The declared result type is PessoaJuridicaSimplesNacional1, not a type named after
            ' the operation. The reply element lives in urn:PessoaJuridicaSimplesNacional and may
            ' be nil.
            Return CType(results(0),PessoaJuridicaSimplesNacional1)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PessoaJuridicaSimplesNacionalAsync(ByVal Credenciais As Credenciais, ByVal Documento As String)
            Me.PessoaJuridicaSimplesNacionalAsync(Credenciais, Documento, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PessoaJuridicaSimplesNacionalAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal userState As Object)
            If (Me.PessoaJuridicaSimplesNacionalOperationCompleted Is Nothing) Then
                Me.PessoaJuridicaSimplesNacionalOperationCompleted = AddressOf Me.OnPessoaJuridicaSimplesNacionalOperationCompleted
            End If
            Me.InvokeAsync("PessoaJuridicaSimplesNacional", New Object() {Credenciais, Documento}, Me.PessoaJuridicaSimplesNacionalOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaJuridicaSimplesNacionalOperationCompleted(ByVal arg As Object)
            If (Not (Me.PessoaJuridicaSimplesNacionalCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PessoaJuridicaSimplesNacionalCompleted(Me, New PessoaJuridicaSimplesNacionalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/PessoaFisicaLocalizador", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaFisicaLocalizador(ByVal Credenciais As Credenciais, ByVal Nome As String, ByVal CEP As String, ByVal Estado As String, ByVal Cidade As String, ByVal Exata As TipoPesquisa) As PessoasFisicaEstendidaLocalizador
            ' Unlike the document lookups, this operation sends six values: Credenciais, then
            ' Nome, CEP, Estado, Cidade and Exata, in exactly the order of the method's
            ' parameters.
            Dim results() As Object = Me.Invoke("PessoaFisicaLocalizador", New Object() {Credenciais, Nome, CEP, Estado, Cidade, Exata})
            Return CType(results(0),PessoasFisicaEstendidaLocalizador)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PessoaFisicaLocalizadorAsync(ByVal Credenciais As Credenciais, ByVal Nome As String, ByVal CEP As String, ByVal Estado As String, ByVal Cidade As String, ByVal Exata As TipoPesquisa)
            ' Forwards all six search values with a Nothing userState, so the request itself is
            ' the same as in the overload below.
            Me.PessoaFisicaLocalizadorAsync(Credenciais, Nome, CEP, Estado, Cidade, Exata, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PessoaFisicaLocalizadorAsync(ByVal Credenciais As Credenciais, ByVal Nome As String, ByVal CEP As String, ByVal Estado As String, ByVal Cidade As String, ByVal Exata As TipoPesquisa, ByVal userState As Object)
            If (Me.PessoaFisicaLocalizadorOperationCompleted Is Nothing) Then
                Me.PessoaFisicaLocalizadorOperationCompleted = AddressOf Me.OnPessoaFisicaLocalizadorOperationCompleted
            End If
            ' The asynchronous array must repeat the same six values in the same order as the
            ' blocking call, or the service receives the fields shifted.
            Me.InvokeAsync("PessoaFisicaLocalizador", New Object() {Credenciais, Nome, CEP, Estado, Cidade, Exata}, Me.PessoaFisicaLocalizadorOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaFisicaLocalizadorOperationCompleted(ByVal arg As Object)
            If (Not (Me.PessoaFisicaLocalizadorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is True when CancelAsync was called with this call's userState before
                ' the reply arrived.
                RaiseEvent PessoaFisicaLocalizadorCompleted(Me, New PessoaFisicaLocalizadorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/PessoaFisicaEstendida", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaFisicaEstendida(ByVal Credenciais As Credenciais, ByVal Documento As String) As PessoaFisicaEstendida
            ' Sends only Credenciais and Documento. The result type, PessoaFisicaEstendida, is
            ' read from an element in the SOAWebServices namespace.
            Dim results() As Object = Me.Invoke("PessoaFisicaEstendida", New Object() {Credenciais, Documento})
            Return CType(results(0),PessoaFisicaEstendida)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PessoaFisicaEstendidaAsync(ByVal Credenciais As Credenciais, ByVal Documento As String)
            Me.PessoaFisicaEstendidaAsync(Credenciais, Documento, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PessoaFisicaEstendidaAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal userState As Object)
            If (Me.PessoaFisicaEstendidaOperationCompleted Is Nothing) Then
                Me.PessoaFisicaEstendidaOperationCompleted = AddressOf Me.OnPessoaFisicaEstendidaOperationCompleted
            End If
            Me.InvokeAsync("PessoaFisicaEstendida", New Object() {Credenciais, Documento}, Me.PessoaFisicaEstendidaOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaFisicaEstendidaOperationCompleted(ByVal arg As Object)
            If (Not (Me.PessoaFisicaEstendidaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PessoaFisicaEstendidaCompleted(Me, New PessoaFisicaEstendidaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/PessoaFisicaSimplificada", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaFisicaSimplificada(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal DataNascimento As String) As PessoaFisicaSimplificada
            ' DataNascimento is sent as the string given. This method does no date parsing or
            ' formatting, so the text must already be in the form the service expects.
            Dim results() As Object = Me.Invoke("PessoaFisicaSimplificada", New Object() {Credenciais, Documento, DataNascimento})
            Return CType(results(0),PessoaFisicaSimplificada)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PessoaFisicaSimplificadaAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal DataNascimento As String)
            Me.PessoaFisicaSimplificadaAsync(Credenciais, Documento, DataNascimento, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PessoaFisicaSimplificadaAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal DataNascimento As String, ByVal userState As Object)
            If (Me.PessoaFisicaSimplificadaOperationCompleted Is Nothing) Then
                Me.PessoaFisicaSimplificadaOperationCompleted = AddressOf Me.OnPessoaFisicaSimplificadaOperationCompleted
            End If
            ' The asynchronous request carries the same three values, with DataNascimento last, as
            ' the blocking call.
            Me.InvokeAsync("PessoaFisicaSimplificada", New Object() {Credenciais, Documento, DataNascimento}, Me.PessoaFisicaSimplificadaOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaFisicaSimplificadaOperationCompleted(ByVal arg As Object)
            If (Not (Me.PessoaFisicaSimplificadaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PessoaFisicaSimplificadaCompleted(Me, New PessoaFisicaSimplificadaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/PessoaFisicaNFe", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaFisicaNFe(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal DataNascimento As String) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:PessoaFisicaNFe", IsNullable:=true)> PessoaFisicaNFe
            ' The request is the same as PessoaFisicaSimplificada's, but the reply is read from a
            ' nullable element in urn:PessoaFisicaNFe.
            Dim results() As Object = Me.Invoke("PessoaFisicaNFe", New Object() {Credenciais, Documento, DataNascimento})
            Return CType(results(0),PessoaFisicaNFe)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PessoaFisicaNFeAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal DataNascimento As String)
            Me.PessoaFisicaNFeAsync(Credenciais, Documento, DataNascimento, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PessoaFisicaNFeAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal DataNascimento As String, ByVal userState As Object)
            If (Me.PessoaFisicaNFeOperationCompleted Is Nothing) Then
                Me.PessoaFisicaNFeOperationCompleted = AddressOf Me.OnPessoaFisicaNFeOperationCompleted
            End If
            ' All three request values are captured in this array when the call starts, so
            ' changing the caller's variables afterwards has no effect on what is sent.
            Me.InvokeAsync("PessoaFisicaNFe", New Object() {Credenciais, Documento, DataNascimento}, Me.PessoaFisicaNFeOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaFisicaNFeOperationCompleted(ByVal arg As Object)
            If (Not (Me.PessoaFisicaNFeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PessoaFisicaNFeCompleted(Me, New PessoaFisicaNFeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/SinteseCadastral", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SinteseCadastral(ByVal Credenciais As Credenciais, ByVal Documento As String) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:SinteseCadastral", IsNullable:=true)> SinteseCadastral
            ' The reply is decoded from a nullable element in urn:SinteseCadastral, so Nothing is
            ' a possible result even when no exception occurs.
            Dim results() As Object = Me.Invoke("SinteseCadastral", New Object() {Credenciais, Documento})
            Return CType(results(0),SinteseCadastral)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SinteseCadastralAsync(ByVal Credenciais As Credenciais, ByVal Documento As String)
            Me.SinteseCadastralAsync(Credenciais, Documento, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SinteseCadastralAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal userState As Object)
            If (Me.SinteseCadastralOperationCompleted Is Nothing) Then
                Me.SinteseCadastralOperationCompleted = AddressOf Me.OnSinteseCadastralOperationCompleted
            End If
            ' Uses the cached SinteseCadastralOperationCompleted delegate, which is created just
            ' above on the first call.
            Me.InvokeAsync("SinteseCadastral", New Object() {Credenciais, Documento}, Me.SinteseCadastralOperationCompleted, userState)
        End Sub
        
        Private Sub OnSinteseCadastralOperationCompleted(ByVal arg As Object)
            If (Not (Me.SinteseCadastralCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SinteseCadastralCompleted(Me, New SinteseCadastralCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SOAWebServices/PessoaFisicaNFeSemDataNascimento", RequestNamespace:="SOAWebServices", ResponseNamespace:="SOAWebServices", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PessoaFisicaNFeSemDataNascimento(ByVal Credenciais As Credenciais, ByVal Documento As String) As <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:PessoaFisicaNFe", IsNullable:=true)> PessoaFisicaNFe
            ' Calls a separate remote operation that takes only Credenciais and Documento. Its
            ' reply is decoded into the same PessoaFisicaNFe type and urn:PessoaFisicaNFe element
            ' as PessoaFisicaNFe, so both results can be handled by one code path.
            Dim results() As Object = Me.Invoke("PessoaFisicaNFeSemDataNascimento", New Object() {Credenciais, Documento})
            Return CType(results(0),PessoaFisicaNFe)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PessoaFisicaNFeSemDataNascimentoAsync(ByVal Credenciais As Credenciais, ByVal Documento As String)
            Me.PessoaFisicaNFeSemDataNascimentoAsync(Credenciais, Documento, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PessoaFisicaNFeSemDataNascimentoAsync(ByVal Credenciais As Credenciais, ByVal Documento As String, ByVal userState As Object)
            If (Me.PessoaFisicaNFeSemDataNascimentoOperationCompleted Is Nothing) Then
                Me.PessoaFisicaNFeSemDataNascimentoOperationCompleted = AddressOf Me.OnPessoaFisicaNFeSemDataNascimentoOperationCompleted
            End If
            ' The operation name sent is PessoaFisicaNFeSemDataNascimento, even though the result
            ' type is shared with PessoaFisicaNFe.
            Me.InvokeAsync("PessoaFisicaNFeSemDataNascimento", New Object() {Credenciais, Documento}, Me.PessoaFisicaNFeSemDataNascimentoOperationCompleted, userState)
        End Sub
        
        Private Sub OnPessoaFisicaNFeSemDataNascimentoOperationCompleted(ByVal arg As Object)
            If (Not (Me.PessoaFisicaNFeSemDataNascimentoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' This call raises its own event with its own argument type, so
                ' PessoaFisicaNFeCompleted handlers are not notified for it.
                RaiseEvent PessoaFisicaNFeSemDataNascimentoCompleted(Me, New PessoaFisicaNFeSemDataNascimentoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base class, which cancels only the pending call started with this
            ' same userState. Pass the object that was given to the matching Async overload.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an address counts as a local endpoint for the credential rules in the
        ''' constructor and the Url setter.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing or empty address is reported as not local, so an unset address never
            ' causes a credential change.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws UriFormatException for a relative or malformed address. When the
            ' setter's earlier conditions pass, a bad value therefore fails here, before the Url
            ' setter stores it.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
