' Holds an asynchronous call's completion data; Result checks the base class's error and
' cancellation state before returning the first stored result as an XmlNode.
Namespace nfeDownloadNFDistribuicao
    
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class nfeDistDFeInteresseCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    ''' <summary>
    ''' Friend limits construction to code in this assembly, and the results array is kept as given.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Xml.XmlNode
        Get
            Me.RaiseExceptionIfNecessary
            ' An empty array or a first element that is not an XmlNode throws here; a Nothing
            ' element is returned as Nothing.
            Return CType(Me.results(0),System.Xml.XmlNode)
        End Get
    End Property
End Class

End Namespace
