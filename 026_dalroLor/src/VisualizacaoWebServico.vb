' Opens the embedded web viewer form in two ways. For a service invoice it shows either a PDF
' already stored for that invoice or the document URL together with the company's digital
' certificate. For the assistant it shows a panel docked to the right edge of the main MDI window,
' authorized with a bearer token. Both paths go through MostrarForm, which keeps the last shown
' viewer in _formVisualizador until that same form closes. After showing an invoice, the method
' may open the client's boleto image and offer to open the e-mail form.
Imports Mivorio.Empresarial.Negocios.Interfaces
Imports Mivorio.Empresarial.Negocios.Certificado
Imports System.Threading.Tasks

Public Class VisualizacaoWebServico
    Dim _formVisualizador As frmVisualizacaoWeb

    ''' <summary>
    ''' Async because the certificate lookup is awaited. Callers should await it so that the boleto
    ''' and e-mail steps run after the viewer is shown.
    ''' </summary>
    Public Async Function VisualizarNFSeDocFiscais(contexto As Mivorio.Empresarial.BD.BancoContexto, codigoLancamento As String, codigoCliente As String, url As String, solicitarEnvioEmail As Boolean) As Task

        ' An empty URL stops everything, even when a stored PDF exists for the invoice.
        If String.IsNullOrEmpty(url) Then
            MsgBox("URL do documento não informada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Function
        End If

        ' The file name is keyed by session, so each invoice viewed in a session overwrites the
        ' previous PDF at this same path.
        Dim caminhoAnexo As String = My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Variaveis.Sessao_ID & ".pdf"

        Dim pdf = contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.NotaFiscal)(Function(x) x.Codigo = codigoLancamento).FirstOrDefault?.PdfNfse

        ' The stored bytes are used only when present and recognised as PDF. Otherwise the viewer
        ' loads the URL with the certificate, and CaminhoAnexo is still set.
        If Not IsNothing(pdf) AndAlso Mivorio.Empresarial.Utilitarios.UtilitarioPdf.EhPdf(pdf) Then
            SalvarAnexo(caminhoAnexo, pdf)

            MostrarForm(New frmVisualizacaoWeb() With {
                    .CaminhoAnexo = caminhoAnexo
                })
        Else
            Dim certificado = Await New CertificadoServico(contexto, Variaveis.Codigo_Usuario, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial).ObterCertificado()

            MostrarForm(New frmVisualizacaoWeb() With {
                    .Url = url,
                    .CaminhoAnexo = caminhoAnexo,
                    .CertificadoDigital = certificado
                })

        End If

        ' The boleto image opens only for clients whose BoolEnviarBoletoPdf flag is set.
        If CBool(contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)(Function(x) x.Codigo = codigoCliente).FirstOrDefault?.BoolEnviarBoletoPdf) Then

            Procedures.Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & codigoLancamento, codigoLancamento)

        End If

        If solicitarEnvioEmail Then
            If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                Centra_Pesquisa_Sem_Maximizar(frm_Email)
            End If
        End If

    End Function

    ''' <summary>
    ''' Sizes the panel 400 px wide and as tall as the MDI client area, placed in screen coordinates
    ''' against its right edge. For example, a client area at screen (100, 50) that is 1200 wide
    ''' gives Location (900, 50). The token is requested for the current user code.
    ''' </summary>
    Public Sub VisualizarAssistenteIA(mivorioTokenServico As IIAMivorioTokenServico)
        Dim area As MdiClient = frm_Principal.Controls.OfType(Of MdiClient).FirstOrDefault()
        Dim posicao As Point = area.PointToScreen(Point.Empty)

        Dim form As New frmVisualizacaoWeb() With {
            .Owner = frm_Principal,
            .StartPosition = FormStartPosition.Manual,
            .WindowState = FormWindowState.Normal,
            .Width = 400,
            .Height = area.ClientRectangle.Height,
            .Location = New Point(posicao.X + area.Width - 400, posicao.Y),
            .Tag = "Assistente_IA",
            .Titulo = "IA Mivorio",
            .Url = "https://ia-assistente.example/chat/Default?Scope=%7B_AAssistantKey=%22AssistantEmpresarial%22,_ALoadInitialMessages=true%7D",
            .AuthorizationHeader = $"Bearer {mivorioTokenServico.GetToken(CStr(Variaveis.Codigo_Usuario))}"
        }

        MostrarForm(form)
    End Sub

    Public Sub MostrarForm(form As frmVisualizacaoWeb)
        _formVisualizador = form

        ' Remove a referência do form ao ser fechado
        AddHandler _formVisualizador.FormClosed, Sub()
                                                     ' The identity check keeps the reference to a newer
                                                     ' viewer when an older window closes later.
                                                     If _formVisualizador Is form Then _formVisualizador = Nothing
                                                 End Sub

        ' Mostrar o form
        _formVisualizador.Show()
    End Sub

    Private Sub SalvarAnexo(caminhoAnexo As String, anexoBytes As Byte())
        Dim diretorio As String = IO.Path.GetDirectoryName(caminhoAnexo)

        If Not IO.Directory.Exists(diretorio) Then
            IO.Directory.CreateDirectory(diretorio)
        End If

        ' The folder is created first if needed, and WriteAllBytes replaces any existing file at
        ' the path.
        IO.File.WriteAllBytes(caminhoAnexo, anexoBytes)
    End Sub

End Class
