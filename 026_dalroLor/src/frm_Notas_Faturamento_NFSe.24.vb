' Form code for the service-invoice (NFS-e) screen: field lookups, e-Doc document submission,
' financial generation and export of the stored NFS-e send payload. The lookup handlers follow one
' pattern. A button or the search key opens a search form after setting the shared frm_Nome (and
' for the intermediary also frm_Chamou), and Validating looks the typed code up in the database to
' fill the matching description label or raise an ErrorProvider message. Most handlers route
' exceptions to Trata_Erros with the failing method's name appended. Several routines rebuild SQL
' from text box contents, so they expect those boxes to hold numeric codes.
Imports System.IO
Imports System.Text
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities.Configuracoes
Imports Mivorio.Empresarial.Entities.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Financeiro.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.Empresarial.Utilitarios
Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    Private Sub btn_TabelaContabil_Click(sender As System.Object, e As System.EventArgs) Handles btn_TabelaContabil.Click
        Try
            ' Each lookup in this form sets its own suffix in the shared frm_Nome before calling
            ' Centra_Pesquisa, so the two lookups write distinct values.
            frm_Nome = Me.Name & "_Tabela_Contabil"
            Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Notas_Faturamento_NFSe", False, False)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TabelaContabil_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_TabelaContabil.GotFocus
        ' ComFocus receives the caption shown for the field while it has focus.
        Call ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)
    End Sub

    Private Sub txt_TabelaContabil_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_TabelaContabil.LostFocus
        Call SemFocus(Me, txt_TabelaContabil, 1)
    End Sub

    Private Sub txt_TabelaContabil_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_TabelaContabil.KeyDown
        Try
            ' The search key opens the lookup and leaves the handler immediately, so nothing below
            ' runs for that key.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_TabelaContabil_Click(sender, e) : Exit Sub
            If e.KeyCode = Keys.Enter Then
                ' The Enter keystroke is suppressed so it is not passed on as a character or beep
                ' once the save prompts begin.
                e.SuppressKeyPress = True
                ' An unsaved record (no numeric code yet) is saved at once; if the code is still
                ' not numeric afterwards, the save did not produce a record and the service prompt
                ' is skipped.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Call Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If
                Else
                    ' An existing record is offered for saving only when the user holds the
                    ' X_ALTERAR permission and btn_Editar is disabled; the default button is No.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If Me.btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If
                ' The offer to open the service detail appears only once btn_Salvar is disabled,
                ' after either save path above.
                If Me.btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar os Serviços?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Call btn_Detalhamento_Servicos_Click(Me, e)
                    End If
                End If
            ElseIf e.KeyCode = Cd_Campo_Pesq Then
                frm_Nome = Me.Name & "_Tabela_Contabil"
                Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Notas_Faturamento_NFSe", False, False)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TabelaContabil_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_TabelaContabil.Validating
        Try
            ' A box whose text equals txt_DescCampo is left alone, with no lookup and no error
            ' change.
            If txt_TabelaContabil.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_TabelaContabil.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                ' DoEvents lets the status bar text repaint before the blocking query runs.
                System.Windows.Forms.Application.DoEvents()
                Dim Tb1 As New ADODB.Recordset
                Dim Sql As String
                With Tb1
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The typed text goes straight into the SQL, which is why the lookup runs only
                    ' after the IsNumeric check above.
                    Sql = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, Sql)
                    Sql = ""
                    ' An unknown code keeps focus in the box through e.Cancel; a found code fills
                    ' the label and clears the error icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Tb1 = Nothing
            Else
                ' Blank or non-numeric text is accepted: the label and the error icon are both
                ' cleared and focus may leave.
                lbl_TabelaContabil.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_DMED_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DMED.Click
        ' The DMED detail opens only for a record that already has a numeric code in lbl_Cod.
        If IsNumeric(Me.lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Notas_Faturamento_DMED, 0)
        End If
    End Sub

    Private Sub btn_IntermediarioServico_Click(sender As System.Object, e As System.EventArgs) Handles btn_IntermediarioServico.Click
        Try
            frm_Nome = Me.Name & "_IntermediarioServico"
            ' frm_Chamou is set as well as frm_Nome; the search itself runs against
            ' frm_PesqEntidades with the "frm_Clientes" key.
            frm_Chamou = Me.Name & "_IntermediarioServico"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_IntermediarioServico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_IntermediarioServico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_IntermediarioServico_Click(sender, e)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_IntermediarioServico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_IntermediarioServico.KeyPress
        ' Each typed character is passed through Letras, which returns the character that is
        ' actually kept.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_IntermediarioServico_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_IntermediarioServico.Validating
        Try
            If txt_IntermediarioServico.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_IntermediarioServico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Intermediario do Serviço."
                System.Windows.Forms.Application.DoEvents()
                ' Unlike the contábil lookup, this one goes through Funcoes.retornarValorConsulta
                ' and treats an empty string as "not found".
                Dim cliente As String = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {txt_IntermediarioServico.Text}", Nothing, False)
                If Not cliente = "" Then
                    lbl_IntermediarioServico.Text = cliente
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_IntermediarioServico, "", ErrorIconAlignment.MiddleLeft)
                Else
                    ' A missing intermediary shows the error but does not set e.Cancel, so focus
                    ' can still leave the box.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_IntermediarioServico, "Código do Intermediario do Serviço não Existe.", ErrorIconAlignment.MiddleLeft)
                    lbl_IntermediarioServico.Text = ""
                End If
            Else
                lbl_IntermediarioServico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_IntermediarioServico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the NR_TRIBUTACAO_ISSQN of the CME records linked to the materials used as services
    ''' on the given invoice. A material matches through either CD_CME_DUF or CD_CME_FUF. CInt
    ''' throws on a non-numeric code before any query runs. Several services or both CME columns can
    ''' match more than one row, and BuscarPorQuery decides what is returned then.
    ''' </summary>
    Private Function BuscarUsoTributacaoISSQNNaturezaEstoque(codigoLancamento As String) As String
        Dim rep As New RepositorioBase()
        Dim query As New StringBuilder()
        query.AppendLine("SELECT")
        query.AppendLine("NR_TRIBUTACAO_ISSQN")
        query.AppendLine("FROM")
        query.AppendLine("TBL_CME NATESTOQ")
        query.AppendLine("JOIN TBL_MATERIAIS MAT ON (NATESTOQ.CD_CME = MAT.CD_CME_DUF OR NATESTOQ.CD_CME = MAT.CD_CME_FUF)")
        query.AppendLine("JOIN TBL_NOTAS_FATURAMENTO_SERVICOS NFSERVICOS ON MAT.CD_MATERIAL = NFSERVICOS.CD_SERVICO")
        query.AppendLine($"WHERE NFSERVICOS.CD_LANCAMENTO = {CInt(codigoLancamento)}")
        Return rep.BuscarPorQuery(Of String)(query.ToString())
    End Function

    Private Sub btnEnviarEDoc_Click(sender As Object, e As EventArgs) Handles btnEnviarEDoc.Click
        EnviarEDoc()
    End Sub

    ''' <summary>
    ''' Sends the current invoice's documents to e-Doc. It first checks the integration URL and user
    ''' token. It then resolves the customer as an e-Doc entity and generates the attachments once.
    ''' After that, one PrepararArquivosEnvio call is made per recipient e-mail. Messages are
    ''' collected in mensagensExibir, and their content decides whether the invoice is marked as
    ''' integrated.
    ''' </summary>
    Private Sub EnviarEDoc()
        Try
            Dim integracaoEdoc As New IntegracaoEDoc()
            If Not integracaoEdoc.ValidarUrlIntegracao(Codigo_Filial, Codigo_Usuario) Then
                MsgBox("Informe os dados de integração e o token do usuário para efetuar a integração dos documentos.", 64, "Atenção")
                Exit Sub
            End If

            Dim mensagensExibir As New StringBuilder
            Dim processouEnvio As Boolean = False
            ' An empty return means the customer could not be registered in e-Doc; that case only
            ' records an error message, and nothing is sent.
            Dim entidadeEdoc = integracaoEdoc.ValidarClienteEdoc(txt_Cliente.Text, dadosIntegracao)

            If entidadeEdoc <> "" Then
                Dim informacoesNota = Funcoes.ObterInformacoesNota(txt_Codigo.Text)
                ' Digits are removed from the recipient name here, and below '-', ',' and '/' are
                ' also stripped for each recipient.
                informacoesNota.nome = Utilitarios.UtilitarioTexto.RemoverNumeros(informacoesNota.nome)
                Call Funcoes.GerarAnexosEnvioEdoc(CInt(txt_Codigo.Text), informacoesNota, configuracoesEmpresa, "Venda")
                ' Commas are turned into semicolons so the e-mail list may use either separator;
                ' each resulting entry becomes one recipient and one preparation call.
                For Each email In informacoesNota.email.Replace(",", ";").Split(";"c)
                    Dim usuario As New UsuarioEdoc()
                    usuario.Email = email
                    usuario.Nome = informacoesNota.nome.Replace("-", "").Replace(",", "").Replace("/", "")

                    mensagensExibir.Append(integracaoEdoc.PrepararArquivosEnvio(dadosIntegracao, entidadeEdoc, CInt(txt_Codigo.Text), Codigo_Filial, txt_Cliente.Text, usuario, txt_DtEmissao.Text, ObterDatasVencimento(txt_Codigo.Text), ed_Documento.Text, informacoesNota.valorNota))
                Next

                ' Problem messages from the preparation calls carry the invoice code, so text
                ' without that code is treated as success, and only then is X_INTEGRADO_EDOC set
                ' to 1.
                If Not mensagensExibir.ToString.Contains(txt_Codigo.Text) Then
                    CnBanco.Execute($"UPDATE TBL_NOTAS_FATURAMENTO SET X_INTEGRADO_EDOC = 1 WHERE CD_LANCAMENTO = {CInt(txt_Codigo.Text)}")
                    processouEnvio = True
                End If
            Else
                Call mensagensExibir.AppendLine($"Nota {txt_Codigo.Text} | Problema ao cadastrar o cliente, verifique a inscrição federal e token de acesso.")
            End If

            ' Any collected message shows a warning and skips the reload. With no messages, the
            ' success box appears only if the flag was set, and Localizar reloads the record.
            If Not mensagensExibir Is Nothing AndAlso mensagensExibir.Length > 0 Then
                Call MsgBox($"Ocorreram alguns problemas ao integrar a nota:{System.Environment.NewLine}{mensagensExibir.ToString()}", 64, "Atenção")
            Else
                If processouEnvio Then
                    Call MsgBox($"Documentos enviados com sucesso!", 64, "Sucesso")
                End If
                Call Localizar()
            End If
        Catch ex As Exception
            ' All exceptions end here with a generic configuration message; the exception itself
            ' is not shown or passed to Trata_Erros.
            Call MsgBox("Houve um erro ao tentar cadastrar os documentos no Edoc, verifique os dados de configuração.", 64, "Atenção")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the due dates of the invoice's receivable installments as dd/MM/yyyy strings, one per
    ''' installment in the order the service returns them. With no installments the list is empty.
    ''' The one-installment and many-installment branches both produce one entry per installment;
    ''' for three installments the list has three strings.
    ''' </summary>
    Private Function ObterDatasVencimento(codigoLancamento As String) As List(Of String)
        Dim datasVencimento As New List(Of String)
        Dim parcelas As List(Of TituloReceberParcela) = _buscaFinanceiroServico.BuscarParcelasNotaFaturamento(codigoLancamento)
        If parcelas.Count = 0 Then
            Return datasVencimento
        Else
            If parcelas.Count > 1 Then
                For Each parcela As TituloReceberParcela In parcelas
                    datasVencimento.Add(parcela.DataVencimento.Date.ToString("dd/MM/yyyy"))
                Next
            Else
                datasVencimento.Add(parcelas.First().DataVencimento.Date.ToString("dd/MM/yyyy"))
            End If

            Return datasVencimento
        End If
    End Function
    ''' <summary>
    ''' Builds the multi-line warning that the configured NFS-e emission method is no longer
    ''' supported. It names the supported options and the logged company's code and name, and points
    ''' to the NFS-e &gt; Configurações menu.
    ''' </summary>
    Private Function RetornarTextoApiDescontinuada() As String
        Dim texto As New StringBuilder
        texto.AppendLine("Atenção: Sua atual configuração de emissão de NFS-e foi descontinuada!!")
        texto.AppendLine()
        texto.AppendLine("Para garantir a conformidade fiscal e adequação às novas regras da reforma tributária,")
        texto.AppendLine("o sistema oferecerá suporte apenas para a emissão de documentos fiscais através dos seguintes métodos:")
        texto.AppendLine()
        texto.AppendLine("- API TecnoSpeed")
        texto.AppendLine("- DocsFiscais")
        texto.AppendLine()
        texto.AppendLine($"Empresa ({Codigo_Empresa} - {Ds_Empresa_Logada}) está configurada com um método não suportado.")
        texto.AppendLine()
        texto.AppendLine($"Atualize a configuração de emissão de Nota Fiscal de Serviço no caminho NFS-e > Configurações.")
        texto.AppendLine()
        texto.AppendLine($"Dúvidas, entre em contato com nosso suporte para auxílio na configuração.")

        Return texto.ToString()
    End Function

    ''' <summary>
    ''' Fills a NotaFiscal from the screen fields and wraps it for payment-method validation, always
    ''' as an inclusion with the AtendimentoPdv origin. It also replaces the form's
    ''' _lancamentoValidacoes with a validation service for the same invoice. The discount, service
    ''' value and payment-method boxes are converted directly and throw on blank or non-numeric
    ''' text. The customer and code fall back to 0 when not numeric.
    ''' </summary>
    Public Function PreencherObjetoValidarFormaPagamento() As RetornoValidacaoFormaPagamento
        Dim lancamento As New Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal
        lancamento.ValorDesconto = CDbl(txt_VlDesconto.Text)
        lancamento.CodigoEntidade = If(IsNumeric(txt_Cliente.Text), CInt(txt_Cliente.Text), 0)
        lancamento.ValorServicos = CDec(ed_VlServicos.Text)
        lancamento.CodigoEmpresa = Codigo_Empresa
        lancamento.CodigoFilial = Codigo_Filial
        lancamento.CodigoFormaPagamento = Convert.ToInt32(txt_FrPagto.Text)
        lancamento.Codigo = If(IsNumeric(txt_Codigo.Text), Convert.ToInt32(txt_Codigo.Text), 0)

        _lancamentoValidacoes = New LancamentoFormaPagamentoValidacoesServico(Repositorio, OrigemPagamento.AtendimentoPdv, lancamento)

        Dim parametrosValidacaoFromaPagamento As New RetornoValidacaoFormaPagamento With {.Lancamento = lancamento, .OrigemPagamento = OrigemPagamento.AtendimentoPdv, .CodigoUsuarioLogado = Codigo_Usuario, .Operacao = OperacaoLancamento.Inclusao}

        Return parametrosValidacaoFromaPagamento
    End Function

    ''' <summary>
    ''' Generates the financial records for the invoice in lbl_Cod. The parameter is passed on
    ''' unchanged. On error it reports through Trata_Erros and returns False instead of throwing, so
    ''' callers must check the result.
    ''' </summary>
    Private Function GerarFinanceiro(movimentaLimiteCredito As Boolean) As Boolean
        Try
            Dim financeiro As New FinanceiroNotaFiscalServico(DBO.RepositorioBaseEmpresarial.ObterInstancia, lbl_Cod.Text)
            financeiro.GerarFinanceiro(movimentaLimiteCredito)
            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Exports the saved NFS-e send payload as text files and zips them. The IM_JSON_ENVIO_NFSE
    ''' column is split into pieces. The folder NFSe\Json\&lt;code&gt; under the application
    ''' directory is emptied, each non-empty piece is written as "Json - n.txt", and the folder is
    ''' compressed. The record is read through lbl_Cod, while the folder name and the guard use
    ''' txt_Codigo.
    ''' </summary>
    Private Sub CriaArquivos()

        If IsNumeric(txt_Codigo.Text) Then
            Try

                Dim Tb As New ADODB.Recordset
                Dim strCampos As String
                Dim DirectoryPath As String
                strCampos = ""
                DirectoryPath = ""
                With Tb
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    strCampos = "SELECT IM_JSON_ENVIO_NFSE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, strCampos)
                    strCampos = ""
                    If .RecordCount > 0 Then

                        ' A null or empty column leaves DirectoryPath empty, which later yields no
                        ' files and the "Sem arquivos" message.
                        If .Fields("IM_JSON_ENVIO_NFSE").Value.ToString IsNot Nothing And
                           .Fields("IM_JSON_ENVIO_NFSE").Value.ToString <> "" Then
                            DirectoryPath = .Fields("IM_JSON_ENVIO_NFSE").Value.ToString()
                        End If
                    End If
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                End With


                Dim strDivide As String = "§§"
                Dim arrayString() As String
                arrayString = DirectoryPath.Split(strDivide)

                Dim strFileCriado As Integer = 0

                ' DirectoryPath is reused from here on as the export folder, so the success
                ' message reports that folder.
                DirectoryPath = My.Application.Info.DirectoryPath & "\NFSe\Json\" & txt_Codigo.Text
                If (Not System.IO.Directory.Exists(DirectoryPath)) Then
                    System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFSe\Json\" & txt_Codigo.Text)
                End If

                Dim arrayFiles(-1) As String
                arrayFiles = IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\NFSe\Json\" & txt_Codigo.Text)

                ' Existing files are deleted first so files from an earlier export with more
                ' pieces do not remain in the zip.
                For intFile = 0 To arrayFiles.Length - 1
                    File.Delete(arrayFiles(intFile))
                Next

                For intnextfile = 0 To arrayString.Count - 1

                    ' Empty pieces are skipped, but the file number follows the piece's position.
                    ' If the second piece is empty, the files are numbered 1 and 3.
                    If arrayString(intnextfile).ToString() <> "" Then

                        strFileCriado += 1

                        ' Abra fluxo para o arquivo
                        Using fs As IO.FileStream = File.Create(My.Application.Info.DirectoryPath & "\NFSe\Json\" & txt_Codigo.Text & "\Json - " & (intnextfile + 1) & ".txt")

                            ' Adicione o texto ao arquivo usando fluxo
                            Dim inEncoding As New System.Text.UTF8Encoding(True)
                            ' GetBytes returns only the encoded text, without the byte-order mark
                            ' that UTF8Encoding(True) would report as its preamble.
                            Dim info As Byte() = inEncoding.GetBytes(arrayString(intnextfile).ToString())
                            fs.Write(info, 0, info.Length)

                        End Using

                    End If

                Next

                ' strFileCriado counts the files written; the zip is made only when at least one
                ' file exists.
                If strFileCriado > 0 Then
                    Call UtilitarioZip.ZiparPasta(txt_Codigo.Text, txt_Codigo.Text, My.Application.Info.DirectoryPath & "\NFSe\Json\")
                    MessageBox.Show("Arquivo ZIP criado com sucesso em " & DirectoryPath, "Arquivo ZIP", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Sem arquivos para compactar.", "Arquivo ZIP", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If


            Catch ex As Exception
                ' Any failure in reading, writing or zipping is shown to the user and not passed
                ' to Trata_Erros.
                MessageBox.Show("Erro : " & ex.Message, "Erro Arquivo ZIP", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
    End Sub

    Private Sub btnJsonZip_Click(sender As Object, e As EventArgs) Handles btnJsonZip.Click
        Call CriaArquivos()
    End Sub

    Private Sub VisualizarXMLNFSeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VisualizarXMLNFSeToolStripMenuItem.Click

        ' The XML download is offered only when the NFS-e configuration uses the TecnoSpeed API
        ' and PermiteDownaloadArquivosTecnoSpeed allows it; otherwise the menu item does nothing.
        If _configuracaoNfse.UtilizaApi = Utilitarios.Enums.Faturamento.ETipoApiNfse.TecnoSpeed Then

            If PermiteDownaloadArquivosTecnoSpeed() Then

                Dim requisicao As TecnoSpeedServico = New TecnoSpeedServico(DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, _contexto)
                ' BaixarXml returns a path relative to the Arquivos folder under the application
                ' base directory; an empty result shows no message.
                Dim caminhoArquivo As String = requisicao.CriarTecnoSpeedNfseRequisicoes.BaixarXml(txt_Codigo.Text)
                If Not String.IsNullOrEmpty(caminhoArquivo) Then
                    MsgBox($"Xml baixado com Sucesso.{Environment.NewLine}Arquivo encontra-se em {AppDomain.CurrentDomain.BaseDirectory}Arquivos\{caminhoArquivo}", vbInformation + vbOKOnly, My.Application.Info.Title)
                End If
            End If

        End If
    End Sub


End Class
