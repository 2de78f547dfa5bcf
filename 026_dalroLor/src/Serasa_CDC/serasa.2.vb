' Carries the outcome of asynchronous web-service calls to their event handlers. There is one
' event-args class per operation, each holding the call's raw result array along with the error,
' cancellation flag and caller state passed to the base AsyncCompletedEventArgs. A handler reads
' Result, which first rethrows a recorded failure or cancellation and only then casts the array's
' first element to that operation's response type. The five classes differ only in that response
' type, so a change to one should be mirrored in the others.
Imports System.ComponentModel

Namespace Serasa_CDC


    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class PessoaFisicaSimplificadaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Raw return values of the call; only element 0 is read, and it must hold the operation's
        ''' response object or the cast in Result fails.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the error, cancellation flag and user state that
            ' RaiseExceptionIfNecessary checks later.
            MyBase.New(exception, cancelled, userState)
            ' The array reference is stored as given, so changes the caller later makes to its
            ' elements show through Result.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As PessoaFisicaSimplificada
            Get
                ' Throws if the call failed (wrapping its error) or was cancelled, so Result never
                ' hands back a value from an unsuccessful call.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), PessoaFisicaSimplificada)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class PessoaJuridicaSimplificadaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Friend, so instances come only from code in this assembly, which passes results, error,
        ''' cancelled flag and user state in that order.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As PessoaJuridicaSimplificada
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), PessoaJuridicaSimplificada)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class PessoaJuridicaNFeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As PessoaJuridicaNFe
            Get
                Me.RaiseExceptionIfNecessary()
                ' Same guard-then-cast order as the other classes: the check must run before
                ' indexing, or a failed call would surface as a cast or index error instead.
                Return CType(Me.results(0), PessoaJuridicaNFe)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class PessoaFisicaNFeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As PessoaFisicaNFe
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), PessoaFisicaNFe)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class PessoaJuridicaSuframaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' No copy or validation happens here; an empty or wrong-typed array only fails once
            ' Result is read.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As PessoaJuridicaSuframa
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), PessoaJuridicaSuframa)
            End Get
        End Property
    End Class

End Namespace
