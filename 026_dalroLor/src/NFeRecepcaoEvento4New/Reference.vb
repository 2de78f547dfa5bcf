' Two event-argument classes, one per namespace, hand an asynchronous call's outcome to its
' completion handler. The constructor passes error, cancellation and user state to the base class
' and keeps the raw result array, and Result reads the first element back as an XmlNode.
Namespace NFeRecepcaoEvento4New
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class nfeRecepcaoEventoNFCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                ' Throws before any result is read: InvalidOperationException when the call was
                ' cancelled, or TargetInvocationException wrapping Error when it failed.
                Me.RaiseExceptionIfNecessary
                ' Element 0 must be an XmlNode or Nothing; an empty array raises
                ' IndexOutOfRangeException and any other type raises InvalidCastException.
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class

End Namespace

Namespace NfeRecepcaoEvento4
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class nfeRecepcaoEventoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                ' The error and cancellation check runs first, so a failed or cancelled call never
                ' reaches the cast below.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class

End Namespace
