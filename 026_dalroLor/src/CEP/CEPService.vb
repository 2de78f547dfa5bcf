' Wraps a remote SOAP-RPC address lookup service as a client proxy. Each remote operation is
' exposed as a blocking call plus a pair of Async overloads: the version query, the street lookup
' by CEP, the CEP search by street, locality and UF, and their variants that also send usuario and
' senha. Blocking calls go through the base Invoke, which serializes the argument array and
' returns the response values, of which element 0 is the result. Async overloads hand a lazily
' created callback to InvokeAsync, and that callback raises the matching Completed event. The Url
' and UseDefaultCredentials properties share a flag that decides whether default credentials
' turned on for a local endpoint survive a later URL change.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace CEP
    
    ''' <summary>
    ''' The binding name and namespace on this attribute, and the action and namespaces on each
    ''' method, must match what the service expects, or requests are rejected or responses fail to
    ''' deserialize.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="CEPServiceBinding", [Namespace]:="urn:CEPService")>  _
    Public Class CEPService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One cached completion callback per operation, created on the first Async call of that
        ''' operation and reused afterwards, so repeated calls do not allocate a new delegate.
        ''' </summary>
        Private obterVersaoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obterLogradouroOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obterLogradouroAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obterCEPOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obterCEPAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has assigned UseDefaultCredentials, or when the constructor's URL is
        ''' not local. While it is false, the Url setter may turn default credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings and is assigned through the shadowed
            ' Url setter, not the base one.
            Me.Url = My.MySettings.Default.dalroLor_CEP_CEPService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Assigning UseDefaultCredentials just above set the flag to true through the
                ' shadowed setter. Resetting it marks the value as automatic, so moving to a
                ' non-local URL later clears it.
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
                    ' Writes the base property directly so the explicit-set flag stays false.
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
                ' Any assignment by a caller, including false, counts as explicit and stops the
                ' Url setter from overriding it later.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each event is raised only for calls started through the matching Async method. Handlers
        ''' read the result or error from the event's argument object.
        ''' </summary>
        Public Event obterVersaoCompleted As obterVersaoCompletedEventHandler
        
        Public Event obterLogradouroCompleted As obterLogradouroCompletedEventHandler
        
        Public Event obterLogradouroAuthCompleted As obterLogradouroAuthCompletedEventHandler
        
        Public Event obterCEPCompleted As obterCEPCompletedEventHandler
        
        Public Event obterCEPAuthCompleted As obterCEPAuthCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:CEPServiceAction", RequestNamespace:="urn:http://www.byjg.com.br", ResponseNamespace:="urn:http://www.byjg.com.br")>  _
        Public Function obterVersao() As <System.Xml.Serialization.SoapElementAttribute("obterVersaoResponse")> String
            ' Invoke finds the method's SOAP metadata by this name, so the string must match the
            ' method name exactly. An empty argument array means the request carries no
            ' parameters.
            Dim results() As Object = Me.Invoke("obterVersao", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obterVersaoAsync()
            Me.obterVersaoAsync(Nothing)
        End Sub
        
        Public Overloads Sub obterVersaoAsync(ByVal userState As Object)
            ' The callback is created only on the first call, and every later call of this
            ' operation reuses it.
            If (Me.obterVersaoOperationCompleted Is Nothing) Then
                Me.obterVersaoOperationCompleted = AddressOf Me.OnobterVersaoOperationCompleted
            End If
            ' Returns at once. The userState passed here is the key that CancelAsync uses to find
            ' this pending call.
            Me.InvokeAsync("obterVersao", New Object(-1) {}, Me.obterVersaoOperationCompleted, userState)
        End Sub
        
        Private Sub OnobterVersaoOperationCompleted(ByVal arg As Object)
            ' The check reads VB's hidden backing field for the event. When no handler is
            ' attached, the result is dropped without building event arguments.
            If (Not (Me.obterVersaoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged. Any
                ' service or transport failure arrives in Error rather than being thrown here.
                RaiseEvent obterVersaoCompleted(Me, New obterVersaoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:CEPServiceAction", RequestNamespace:="urn:http://www.byjg.com.br", ResponseNamespace:="urn:http://www.byjg.com.br")>  _
        Public Function obterLogradouro(ByVal cep As String) As <System.Xml.Serialization.SoapElementAttribute("obterLogradouroResponse")> String
            ' The element order of this array must follow the method's parameter order, because
            ' the values are serialized positionally against this signature.
            Dim results() As Object = Me.Invoke("obterLogradouro", New Object() {cep})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obterLogradouroAsync(ByVal cep As String)
            Me.obterLogradouroAsync(cep, Nothing)
        End Sub
        
        Public Overloads Sub obterLogradouroAsync(ByVal cep As String, ByVal userState As Object)
            If (Me.obterLogradouroOperationCompleted Is Nothing) Then
                Me.obterLogradouroOperationCompleted = AddressOf Me.OnobterLogradouroOperationCompleted
            End If
            Me.InvokeAsync("obterLogradouro", New Object() {cep}, Me.obterLogradouroOperationCompleted, userState)
        End Sub
        
        Private Sub OnobterLogradouroOperationCompleted(ByVal arg As Object)
            If (Not (Me.obterLogradouroCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obterLogradouroCompleted(Me, New obterLogradouroCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:CEPServiceAction", RequestNamespace:="urn:http://www.byjg.com.br", ResponseNamespace:="urn:http://www.byjg.com.br")>  _
        Public Function obterLogradouroAuth(ByVal cep As String, ByVal usuario As String, ByVal senha As String) As <System.Xml.Serialization.SoapElementAttribute("obterLogradouroAuthResponse")> String
            ' The credentials travel as ordinary SOAP parameters next to the CEP, in the order
            ' cep, usuario, senha.
            Dim results() As Object = Me.Invoke("obterLogradouroAuth", New Object() {cep, usuario, senha})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obterLogradouroAuthAsync(ByVal cep As String, ByVal usuario As String, ByVal senha As String)
            Me.obterLogradouroAuthAsync(cep, usuario, senha, Nothing)
        End Sub
        
        Public Overloads Sub obterLogradouroAuthAsync(ByVal cep As String, ByVal usuario As String, ByVal senha As String, ByVal userState As Object)
            If (Me.obterLogradouroAuthOperationCompleted Is Nothing) Then
                Me.obterLogradouroAuthOperationCompleted = AddressOf Me.OnobterLogradouroAuthOperationCompleted
            End If
            Me.InvokeAsync("obterLogradouroAuth", New Object() {cep, usuario, senha}, Me.obterLogradouroAuthOperationCompleted, userState)
        End Sub
        
        Private Sub OnobterLogradouroAuthOperationCompleted(ByVal arg As Object)
            If (Not (Me.obterLogradouroAuthCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obterLogradouroAuthCompleted(Me, New obterLogradouroAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:CEPServiceAction", RequestNamespace:="urn:http://www.byjg.com.br", ResponseNamespace:="urn:http://www.byjg.com.br")>  _
        Public Function obterCEP(ByVal logradouro As String, ByVal localidade As String, ByVal UF As String) As <System.Xml.Serialization.SoapElementAttribute("obterCEPResponse")> String()
            Dim results() As Object = Me.Invoke("obterCEP", New Object() {logradouro, localidade, UF})
            ' This operation returns an array of strings, one element per match, so the result is
            ' cast to String() rather than String.
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub obterCEPAsync(ByVal logradouro As String, ByVal localidade As String, ByVal UF As String)
            Me.obterCEPAsync(logradouro, localidade, UF, Nothing)
        End Sub
        
        Public Overloads Sub obterCEPAsync(ByVal logradouro As String, ByVal localidade As String, ByVal UF As String, ByVal userState As Object)
            If (Me.obterCEPOperationCompleted Is Nothing) Then
                Me.obterCEPOperationCompleted = AddressOf Me.OnobterCEPOperationCompleted
            End If
            Me.InvokeAsync("obterCEP", New Object() {logradouro, localidade, UF}, Me.obterCEPOperationCompleted, userState)
        End Sub
        
        Private Sub OnobterCEPOperationCompleted(ByVal arg As Object)
            If (Not (Me.obterCEPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obterCEPCompleted(Me, New obterCEPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:CEPServiceAction", RequestNamespace:="urn:http://www.byjg.com.br", ResponseNamespace:="urn:http://www.byjg.com.br")>  _
        Public Function obterCEPAuth(ByVal logradouro As String, ByVal localidade As String, ByVal UF As String, ByVal usuario As String, ByVal senha As String) As <System.Xml.Serialization.SoapElementAttribute("obterCEPAuthResponse")> String()
            ' Five positional parameters; the order must match the signature, with usuario and
            ' senha last.
            Dim results() As Object = Me.Invoke("obterCEPAuth", New Object() {logradouro, localidade, UF, usuario, senha})
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub obterCEPAuthAsync(ByVal logradouro As String, ByVal localidade As String, ByVal UF As String, ByVal usuario As String, ByVal senha As String)
            Me.obterCEPAuthAsync(logradouro, localidade, UF, usuario, senha, Nothing)
        End Sub
        
        Public Overloads Sub obterCEPAuthAsync(ByVal logradouro As String, ByVal localidade As String, ByVal UF As String, ByVal usuario As String, ByVal senha As String, ByVal userState As Object)
            If (Me.obterCEPAuthOperationCompleted Is Nothing) Then
                Me.obterCEPAuthOperationCompleted = AddressOf Me.OnobterCEPAuthOperationCompleted
            End If
            Me.InvokeAsync("obterCEPAuth", New Object() {logradouro, localidade, UF, usuario, senha}, Me.obterCEPAuthOperationCompleted, userState)
        End Sub
        
        Private Sub OnobterCEPAuthOperationCompleted(ByVal arg As Object)
            If (Not (Me.obterCEPAuthCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obterCEPAuthCompleted(Me, New obterCEPAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class. Pass the same userState that was given to the Async call,
        ''' and the completion event then reports Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats only localhost on an unprivileged port as a local endpoint. Null or empty input
        ''' returns false before any parsing happens.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw, which reaches the
            ' constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
End Namespace
