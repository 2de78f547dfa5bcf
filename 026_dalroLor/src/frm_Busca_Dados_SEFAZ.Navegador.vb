Partial Public Class frm_Busca_Dados_SEFAZ
    Inherits System.Windows.Forms.Form

    Private Sub frm_Busca_Dados_SEFAZ_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call Me.CarregarFormulario()
    End Sub

    ''' <summary>
    ''' The verification image is read from the state's page once the browser has it; after the
    ''' data were confirmed (Visualizado) the page that follows is left as it is.
    ''' </summary>
    Private Sub navegador_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles navegador.DocumentCompleted
        If Visualizado Then Exit Sub
        Call Me.GerarCaptcha()
    End Sub

End Class
