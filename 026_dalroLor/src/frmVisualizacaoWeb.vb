Imports System.Net
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' Shows a web page or a document in a browser window: the SINTEGRA page, an NFS-e document of the
''' city's site, the assistant's chat. VisualizacaoWebServico fills the properties and shows it.
''' </summary>
Public Class frmVisualizacaoWeb

    ''' <summary>The window's caption; the form keeps its own when empty.</summary>
    Public Property Titulo As String = ""

    ''' <summary>The page to open.</summary>
    Public Property Url As String = ""

    ''' <summary>A local file to show when there is no Url, or where a page read with the certificate is saved.</summary>
    Public Property CaminhoAnexo As String = ""

    ''' <summary>The company's certificate, when the site asks for one to hand over the document.</summary>
    Public Property CertificadoDigital As X509Certificate2

    ''' <summary>Value of the Authorization header sent with the page's request ("Bearer ...").</summary>
    Public Property AuthorizationHeader As String = ""

    Private Sub frmVisualizacaoWeb_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            If Not String.IsNullOrEmpty(Titulo) Then Me.Text = Titulo

            If Not String.IsNullOrEmpty(Url) AndAlso CertificadoDigital IsNot Nothing AndAlso Not String.IsNullOrEmpty(CaminhoAnexo) Then
                ' The browser control cannot present a client certificate: the document is read
                ' with it, saved at CaminhoAnexo and shown from there.
                SalvarComCertificado()
                wb_Navegador.Navigate(CaminhoAnexo)
            ElseIf Not String.IsNullOrEmpty(Url) Then
                Dim Cabecalhos As String = Nothing
                If Not String.IsNullOrEmpty(AuthorizationHeader) Then Cabecalhos = "Authorization: " & AuthorizationHeader & vbCrLf
                wb_Navegador.Navigate(Url, Nothing, Nothing, Cabecalhos)
            ElseIf Not String.IsNullOrEmpty(CaminhoAnexo) AndAlso IO.File.Exists(CaminhoAnexo) Then
                wb_Navegador.Navigate(CaminhoAnexo)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub SalvarComCertificado()
        Dim Requisicao = CType(WebRequest.Create(Url), HttpWebRequest)
        Requisicao.ClientCertificates.Add(CertificadoDigital)

        Dim Diretorio As String = IO.Path.GetDirectoryName(CaminhoAnexo)
        If Not String.IsNullOrEmpty(Diretorio) AndAlso Not IO.Directory.Exists(Diretorio) Then IO.Directory.CreateDirectory(Diretorio)

        Using Resposta = Requisicao.GetResponse(), Origem = Resposta.GetResponseStream(), Destino = IO.File.Create(CaminhoAnexo)
            Origem.CopyTo(Destino)
        End Using
    End Sub

    Private Sub frmVisualizacaoWeb_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

End Class
