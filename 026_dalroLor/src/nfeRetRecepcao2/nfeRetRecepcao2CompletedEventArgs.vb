' Carries an asynchronous web service call's outcome to completion handlers. The base class keeps
' the error, cancellation flag and caller state, and Result returns the first reply value as an
' XML node.
Imports System
Imports System.ComponentModel

Namespace nfeRetRecepcao2

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class nfeRetRecepcao2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)

            MyBase.New(exception, cancelled, userState)
            Me.results = results

        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                Me.RaiseExceptionIfNecessary()
                ' Only element 0 of results is read, and the cast throws if that element is
                ' neither Nothing nor an XmlNode.
                Return CType(Me.results(0), System.Xml.XmlNode)
            End Get
        End Property

    End Class

End Namespace
