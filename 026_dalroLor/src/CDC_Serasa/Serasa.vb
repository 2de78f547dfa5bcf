' Carries the outcome of asynchronous calls back to completion handlers, with one event-args class
' per operation. Each class pairs the raw result array with the error, cancellation flag and
' caller state kept by AsyncCompletedEventArgs. The Friend constructor takes that array and
' status, and the Result property is the only way to read a value out. Result first lets the base
' class throw if the call failed or was cancelled, then casts the first array element to the
' operation's return type. All eleven classes follow this same pattern and differ only in the type
' they cast to.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Namespace CDC_Serasa
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PessoaJuridicaEstendidaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Untyped holder of the call's return values; only element 0 is ever read, so any further
        ''' elements are ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend scope limits construction to code in this assembly; a failed or cancelled call
        ''' may still pass an array, since Result throws before reading it in those cases.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Hands error, cancellation and user state to the base class, which is what
            ' RaiseExceptionIfNecessary later checks.
            MyBase.New(exception, cancelled, userState)
            ' Stores the array reference itself, so changes later made to that same array show
            ' through Result.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading this after a failed or cancelled call throws instead of returning Nothing, so
        ''' handlers should test Error or Cancelled before touching it.
        ''' </summary>
        Public ReadOnly Property Result() As PessoaJuridicaEstendida
            Get
                ' Must run before the cast: it throws TargetInvocationException wrapping Error
                ' when Error is set, or InvalidOperationException when the call was cancelled, so
                ' a bad result is never returned as if valid.
                Me.RaiseExceptionIfNecessary
                ' Option Strict On requires the explicit CType from Object; a Nothing element
                ' yields Nothing, an element of another type throws InvalidCastException, and a
                ' Nothing or empty array throws before any cast.
                Return CType(Me.results(0),PessoaJuridicaEstendida)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PessoaJuridicaNFeEstendidaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Same guard-then-cast contract as above; here element 0 must be a
        ''' PessoaJuridicaNFeEstendida.
        ''' </summary>
        Public ReadOnly Property Result() As PessoaJuridicaNFeEstendida
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),PessoaJuridicaNFeEstendida)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PessoaJuridicaSimplificadaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Each read runs the check and the cast again rather than caching the value, so repeated
        ''' reads of a failed call keep throwing.
        ''' </summary>
        Public ReadOnly Property Result() As PessoaJuridicaSimplificada
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),PessoaJuridicaSimplificada)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PessoaJuridicaNFeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As PessoaJuridicaNFe
            Get
                Me.RaiseExceptionIfNecessary
                ' A wrong element type is only detected here, when Result is read, not when the
                ' object is constructed.
                Return CType(Me.results(0),PessoaJuridicaNFe)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PessoaJuridicaSimplesNacionalCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The return type carries the 1 suffix, so element 0 must be exactly
        ''' PessoaJuridicaSimplesNacional1, not a type named without the suffix.
        ''' </summary>
        Public ReadOnly Property Result() As PessoaJuridicaSimplesNacional1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),PessoaJuridicaSimplesNacional1)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PessoaFisicaLocalizadorCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The property type is the plural PessoasFisicaEstendidaLocalizador, unlike the class
        ''' name; the cast targets exactly that type.
        ''' </summary>
        Public ReadOnly Property Result() As PessoasFisicaEstendidaLocalizador
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),PessoasFisicaEstendidaLocalizador)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PessoaFisicaEstendidaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As PessoaFisicaEstendida
            Get
                ' When both Error and Cancelled are set, the base check throws for the error
                ' first, so handlers see TargetInvocationException rather than
                ' InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),PessoaFisicaEstendida)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PessoaFisicaSimplificadaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As PessoaFisicaSimplificada
            Get
                ' Element 0 must be a PessoaFisicaSimplificada; any other object fails here with
                ' InvalidCastException.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),PessoaFisicaSimplificada)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PessoaFisicaNFeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As PessoaFisicaNFe
            Get
                Me.RaiseExceptionIfNecessary
                ' Handlers get the inner failure through the InnerException of the wrapping
                ' exception, not directly.
                Return CType(Me.results(0),PessoaFisicaNFe)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class SinteseCadastralCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A Nothing element passes the cast and comes back as Nothing, so even a successful call
        ''' can hand a handler a null SinteseCadastral.
        ''' </summary>
        Public ReadOnly Property Result() As SinteseCadastral
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),SinteseCadastral)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class PessoaFisicaNFeSemDataNascimentoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns the same PessoaFisicaNFe type as PessoaFisicaNFeCompletedEventArgs, so handlers
        ''' for both operations can share code that consumes the result.
        ''' </summary>
        Public ReadOnly Property Result() As PessoaFisicaNFe
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 is cast to PessoaFisicaNFe; any other object throws
                ' InvalidCastException here.
                Return CType(Me.results(0),PessoaFisicaNFe)
            End Get
        End Property
    End Class
End Namespace
