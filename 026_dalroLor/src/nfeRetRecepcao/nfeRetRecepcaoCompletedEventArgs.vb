' Carries an asynchronous web service call's outcome to completion handlers. The base class keeps
' the error, cancellation flag and caller state, and Result returns the first reply value as a
' string.
Imports System
Imports System.ComponentModel

Namespace nfeRetRecepcao

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.81.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class nfeRetRecepcaoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)

            MyBase.New(exception, cancelled, userState)
            Me.results = results

        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws instead of returning when the call failed or was cancelled, so results is
                ' only read after success.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property

    End Class

End Namespace
