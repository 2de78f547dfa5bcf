' Sends the NFS-e (electronic service invoice) for the billing launch shown on the form. It first
' checks cancellation, service value, NF-e use, the license and the customer's credit, then takes
' the next lot number for the launch's series. It then transmits by one of three routes: a
' configured API service, the integracaoPE document library, or the jalneMex.nfse component driven
' by the module name in Ds_Software_NFSE. All routes share the form's fields and the open ADO
' connection CnBanco, and reload the record through Localizar after writing to it. Afterwards it
' updates the receivables. In normal mode it prints the RPS when a protocol is present; in
' complementary mode it writes the protocol and number into the launch's notes and reports
' success.
Imports System.Data.OleDb
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.IntegracaoNF3e
Imports Mivorio.Empresarial.IntegracaoNfseConam
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.IntegracaoNfseGeisaGen
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades
Imports Mivorio.Empresarial.IntegracaoNfseWebISS
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Negocios.Integracoes.SalesForce
Imports Mivorio.Empresarial.Negocios.Integracoes.OneSaude
Imports System.Xml
Imports System.Security.Cryptography.X509Certificates
Imports Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed.Entrada
Imports Mivorio.Empresarial.Negocios._Faturamento
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.NFSE._NFSE.Resources
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.NFSE._NFSE.Resources.Class
Imports Mivorio.Empresarial.Negocios.Integracoes.TalsaRo.Entradas

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only in complementary mode (X_Option_NFSE_NF_Complementar), either when the
    ''' service value is zero or when the reloaded launch ends with CD_STATUS_NFSE = 4. Every Exit
    ''' Function, and reaching the end in normal mode, returns the default False. The flag also
    ''' takes the lot number from the series in Cod_Serie_Enviar_Dados_NFSE, skips the NF-e and
    ''' credit checks, and numbers the document through Documento_NotaFiscal_Numero_Enviar_NFSE.
    ''' Finally calls Loading_Fim on every exit, including errors.
    ''' </summary>
    Private Async Function btn_Re_Enviar_Click(Optional X_Option_NFSE_NF_Complementar As Boolean = False) As Task(Of Boolean)

        Dim tb1 As Recordset
        Dim Ds_Where As String

        Try

            ' The search runs over the label's ToString form, which for a Label includes its Text,
            ' so any status text containing "NFS-e CANCELADA" blocks the whole process.
            If lbl_RPS.ToString.IndexOf("NFS-e CANCELADA") >= 0 Then

                MsgBox("Não é Possível Faturar uma NFS-e Cancelada!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Function

            ElseIf CDbl(ed_VlServicos.Text) <= 0 Then
                If Not X_Option_NFSE_NF_Complementar Then
                    MsgBox("O Valor de Serviços Igual a 0 (Zero). Processo NFS-e não pode ser Realizado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Function
                Else
                    Return True
                End If
            ElseIf IsNumeric(lbl_Cod.Text) Then

                If Not X_Option_NFSE_NF_Complementar Then

                    ' A launch that already holds an NF-e number cannot also get a service invoice
                    ' here; complementary mode skips this guard.
                    If Trim(ed_NFE.Text) <> "" Then

                        MsgBox("Lançamento Atual foi Gerado na Modalidade de NF-e!" & vbNewLine &
                               "Não é Possível Gerar a NFS-e.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                        Exit Function

                    End If

                End If

                ' The license flag is compared with the text "True", so any other value, empty
                ' included, disables the module.
                If Variaveis.X_Nfse_Licenca <> "True" Then

                    MsgBox("Módulo [ NFS-e ] não Habilitado na Licença da Aplicação!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Function

                End If

                ' A lot already processed with success is never re-sent from here: the user may
                ' only reprint through Relatorio_RPS, and the method ends whichever answer is
                ' given.
                If lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM SUCESSO") >= 0 Then

                    If MsgBox("NFS-e já encontra-se com Protocolo de Transmissão." & vbCr & "Deseja Imprimir a RPS?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Function
                    End If

                    Relatorio_RPS()

                    Exit Function

                End If

                If Not X_Option_NFSE_NF_Complementar Then
                    ' The pending-balance check runs only when X_Exibir_Pendecia_Financeira is
                    ' set, and it looks for the customer's receivables with VL_SALDO > 0. When any
                    ' exist, the user may open frm_Autoriza_Credito; Variaveis.frm_Chamou is set
                    ' to this form's name first. X_Autorizou_Credito is read once that form
                    ' returns to decide whether to go on, and answering No stops the send.
                    If X_Exibir_Pendecia_Financeira Then
                        Dim Possui_Pendencia = Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, "")
                        If Possui_Pendencia Then
                            If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                                Variaveis.frm_Chamou = Name
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If Not X_Autorizou_Credito Then
                                    Exit Function
                                End If
                            Else
                                Exit Function
                            End If
                        End If
                    End If

                    ' The credit-limit check defaults to on, then each import source overrides it
                    ' in turn, so the last numeric code wins. A launch with both CD_PEDIDO and
                    ' CD_ORDEM_SERVICO uses X_Validar_Credito_Ordem_Servico_Importado, and
                    ' CD_ORCAMENTO sits between the two.
                    X_Validar_Limite_Credito = True

                    If IsNumeric(TbNotaFaturamento.Fields("CD_PEDIDO").Value) Then
                        X_Validar_Limite_Credito = X_Validar_Credito_Pedido_Importado
                    End If

                    If IsNumeric(TbNotaFaturamento.Fields("CD_ORCAMENTO").Value) Then
                        X_Validar_Limite_Credito = X_Validar_Credito_Orcamento_Importado
                    End If

                    If IsNumeric(TbNotaFaturamento.Fields("CD_ORDEM_SERVICO").Value) Then
                        X_Validar_Limite_Credito = X_Validar_Credito_Ordem_Servico_Importado
                    End If

                    ' Verifica_Limite_Credito gets the NF total and the launch code. When it
                    ' returns False, the same authorization question and form as the
                    ' pending-balance check decide whether to continue.
                    If X_Validar_Limite_Credito AndAlso Not Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text, "TBL_NOTAS_FATURAMENTO", Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Faturamento, lbl_Cod.Text, "") Then
                        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                            Variaveis.frm_Chamou = Name
                            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If Not X_Autorizou_Credito Then
                                Exit Function
                            End If
                        Else
                            Exit Function
                        End If
                    End If
                End If

                ' Codigo_Pesquisado is set to the launch code before Localizar so the record
                ' reloaded into TbNotaFaturamento is this launch; the same pair of steps repeats
                ' wherever this method needs fresh values.
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text

                Localizar()

                tb1 = New Recordset

                Ds_Where = ""

                frm_Principal.st_Status.Text = "Aguarde... Buscando Número do Lote NFS-e."
                ' DoEvents lets the status bar repaint before the blocking database calls that
                ' follow.
                System.Windows.Forms.Application.DoEvents()

                With tb1
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Both queries read the last lot number for the company, branch and series;
                    ' only the series differs. It comes from txt_SerieNF normally and from
                    ' Cod_Serie_Enviar_Dados_NFSE in complementary mode. ISNULL turns a series
                    ' that never sent a lot into 0.
                    If Not X_Option_NFSE_NF_Complementar Then

                        Ds_Where = "SELECT ISNULL(NR_LOTE_NFSE,0) AS NR_LOTE_NFSE" & " " &
                               "FROM" & " " &
                               "DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS" & " " &
                               "WHERE" & " " &
                               "(CD_SERIE = " & txt_SerieNF.Text & ")" & " " &
                               "AND" & " " &
                               "(CD_EMPRESA = " & Codigo_Empresa & ")" & " " &
                               "AND" & " " &
                               "(CD_FILIAL = " & ed_Filial.Text & ")"

                    Else

                        Ds_Where = "SELECT ISNULL(NR_LOTE_NFSE,0) AS NR_LOTE_NFSE" & " " &
                               "FROM" & " " &
                               "DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS" & " " &
                               "WHERE" & " " &
                               "(CD_SERIE = " & Cod_Serie_Enviar_Dados_NFSE & ")" & " " &
                               "AND" & " " &
                               "(CD_EMPRESA = " & Codigo_Empresa & ")" & " " &
                               "AND" & " " &
                               "(CD_FILIAL = " & ed_Filial.Text & ")"

                    End If

                    ' The query runs on CnBanco with a client-side cursor. If no series row
                    ' matches, reading NR_LOTE_NFSE from the empty recordset raises an error that
                    ' ends in the general Catch.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, tb1, Ds_Where)

                    Ds_Where = ""

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Número do Lote NFS-e."
                    System.Windows.Forms.Application.DoEvents()

                    ' The + binds before &, so the read number is incremented before it is joined
                    ' into the SQL text: a stored 41 becomes 42, and a NULL read as 0 becomes 1.
                    ' The launch row gets the new number first and the series row next, so both
                    ' hold the same lot.
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_LOTE_NFSE = " & .Fields("NR_LOTE_NFSE").Value + 1 & " WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Última Lote NFS-e."
                    System.Windows.Forms.Application.DoEvents()

                    ' The series row is updated with the same series choice as the read, which
                    ' keeps that series' counter in step with the launch just numbered.
                    If Not X_Option_NFSE_NF_Complementar Then

                        CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_LOTE_NFSE = " & .Fields("NR_LOTE_NFSE").Value + 1 &
                                    " WHERE (CD_SERIE = " & txt_SerieNF.Text &
                                    ") AND (CD_EMPRESA = " & Codigo_Empresa &
                                    ") AND (CD_FILIAL = " & ed_Filial.Text & ")")

                    Else

                        CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_LOTE_NFSE = " & .Fields("NR_LOTE_NFSE").Value + 1 &
                                    " WHERE (CD_SERIE = " & Cod_Serie_Enviar_Dados_NFSE &
                                    ") AND (CD_EMPRESA = " & Codigo_Empresa &
                                    ") AND (CD_FILIAL = " & ed_Filial.Text & ")")

                    End If

                    ' Close runs only after both updates have used the recordset's single field.
                    .Close()
                End With

                ' The document is numbered only after the lot update. Normal mode calls
                ' Documento_NotaFiscal with False, True, False; complementary mode calls
                ' Documento_NotaFiscal_Numero_Enviar_NFSE instead.
                If Not X_Option_NFSE_NF_Complementar Then
                    Call Documento_NotaFiscal(False, True, False)
                Else
                    Documento_NotaFiscal_Numero_Enviar_NFSE()
                End If

                ' Or does not short-circuit, so both tests run: the document field must hold a
                ' number and _statusLancamento must be EStatusLancamento.Faturamento. Otherwise
                ' nothing is transmitted, even though the lot counter has already moved on.
                If Not IsNumeric(ed_Documento.Text) Or _statusLancamento <> EStatusLancamento.Faturamento Then

                    MsgBox("Lançamento Atual ainda não foi Faturado. Processo não pode ser Realizado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                    Exit Function

                End If

                ' PASSAR CODIGO DE PESQUISA

                Variaveis.Codigo_Pesquisado = lbl_Cod.Text

                ' UtilizaApi is used as a Boolean in the test, so any non-zero ETipoApiNfse value
                ' selects the API route, and the Select then picks the service. Each service gets
                ' the code in txt_Codigo and the current company and branch.
                If Not IsNothing(_configuracaoNfse) AndAlso _configuracaoNfse.UtilizaApi Then

                    frm_Principal.st_Status.Text = "Aguarde... Transmitindo Nf."

                    ' Order matters inside the cases. NotaFacil registers the note before emitting
                    ' it, and the TecnoSpeed case registers the customer from txt_Cliente as taker
                    ' before emitting. Only the DocFiscais call is awaited.
                    Select Case _configuracaoNfse.UtilizaApi
                        Case ETipoApiNfse.Mivorio, ETipoApiNfse.Nacional
                            ' The Mivorio and Nacional types share one service that emits and
                            ' queries in a single call, signed with the certificate from
                            ' ObterCertificado.
                            Dim servico = New Mivorio.Empresarial.Negocios.Faturamento.NfseIntegracaoServico(RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, ObterCertificado())
                            servico.EmitirComConsulta(txt_Codigo.Text)
                        Case ETipoApiNfse.NotaFacil
                            Dim servico = New Mivorio.Empresarial.Negocios.Integracoes.NotaFacil.NotaFiscalEmissaoServico(RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, _configuracaoNfse)
                            servico.CadastrarNotaFiscal(txt_Codigo.Text)
                            servico.EmitirNotaFiscal(txt_Codigo.Text)
                        Case ETipoApiNfse.TecnoSpeed
                            Dim servico = New Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed.TecnoSpeedServico(RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, IoC.Kernel.Get(Of BancoContexto)())
                            servico.CriarTecnoSpeedTomadorRequisicoes().CadastrarTomador(CInt(txt_Cliente.Text))
                            servico.CriarTecnoSpeedNfseRequisicoes().EmitirNotaFiscal(txt_Codigo.Text, False)
                        Case ETipoApiNfse.DocFiscais
                            Dim servico = New Mivorio.Empresarial.Negocios.Integracoes.TalsaRo.TalsaRoServico(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
                            Await servico.EmitirNotaServico(txt_Codigo.Text, False)
                    End Select

                ElseIf integracaoPE Then

                    ' The library route gets the certificate before the loading indicator appears.
                    ' It then builds the NFSE object for the municipality code derived from
                    ' cdRaisMunicipio, with the transmission configuration for the module in
                    ' Ds_Software_NFSE.
                    Dim certificado As X509Certificate2 = ObterCertificado()
                    Dim boolGerarXml As Boolean = False
                    Dim transSd As Boolean = False

                    ' The indicator started here is closed after the files are written below, and
                    ' Finally closes it again on any exit.
                    Call Loading_Inicia(False)

                    Dim municipio As Integer = ObterCodigoMunicipio(cdRaisMunicipio)

                    Dim Xml As New Mivorio.PequenasEmpresas.DocumentosEletronicos.NFSE(municipio, certificado, ambiente, ObterNotaConfiguracao(cdRaisMunicipio, TipoServicoNfseEnum.Transmissao, Ds_Software_NFSE), False)

                    Dim nota = ObterNotaTransmitir(lbl_Cod.Text, Ds_Software_NFSE, municipio)

                    ' A Nothing note ends with False before anything is sent; Finally still closes
                    ' the indicator.
                    If nota Is Nothing Then Return False

                    ' municipio is an Integer compared with a string, which VB converts for the
                    ' test. For this one code, transSd forces the query route below even when the
                    ' response already carries a note number.
                    If municipio = "2910800" Then transSd = True
                    Dim retorno = Xml.Transmitir(nota)

                    ' Any message in the response is treated as a rejection. For one municipality
                    ' the response is first checked for a RecepcionarLoteRpsResposta with a
                    ' Protocolo, and that protocol is stored. A first message containing "Lote não
                    ' processado" lets the user re-query once with ConsultarNFSe.
                    If retorno.Mensagens.Count > 0 Then

                        If municipio = "2307304" Then

                            If retorno.Xml.Contains("<RecepcionarLoteRpsResposta>") And retorno.Xml.Contains("<Protocolo>") Then

                                GravarProtocoloNfse(ObterConteudoTagXml(retorno.Xml, "<RecepcionarLoteRpsResposta>"), lbl_Cod.Text, 2)

                            End If

                            If retorno.Mensagens.FirstOrDefault().Value.Contains("Lote não processado") Then

                                If MsgBox("Lote em processamento, deseja consultar novamente?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then

                                    ConsultarNFSe(lbl_Cod.Text, cdRaisMunicipio, ambiente, Ds_Software_NFSE, Nothing, 1)

                                    ' gerarMensagemNfse is a form field. Setting it to False hides
                                    ' the rejection box below once the user has chosen to
                                    ' re-query, and nothing in this method sets it back to True.
                                    gerarMensagemNfse = False

                                End If

                            End If

                        End If

                        If gerarMensagemNfse Then
                            ' The rejection box lists each message as key and value on its own
                            ' line; a message with key 12 and value X shows as "12 - X".
                            MsgBox(String.Format("NFS-e não autorizada!{0}{1}", Environment.NewLine, String.Join(Environment.NewLine, retorno.Mensagens.Select(Function(d) String.Format("{0} - {1}", d.Key, d.Value)))), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        End If

                        ' The protocol, if any, and all messages are stored for the launch even
                        ' when the note was rejected. The call passes the integer municipality
                        ' code, with 0 as ToLong's second argument for the launch code.
                        GravarProtocoloNfse(municipio, ToLong(lbl_Cod.Text, 0), retorno.Protocolo, retorno.Mensagens)
                    Else
                        ' For the codes in municipiosIban and for cdRaisMunicipio 2800308, the
                        ' note number and verification code come from XmlConsulta instead of the
                        ' send XML. For 4114807 the lot number is the note's own NumeroLote rather
                        ' than one parsed from the response.
                        Dim municipiosIban = New String() {"4115200"}
                        Dim nrNota As String = ObterNumeroRetornoNfse(If(municipiosIban.Contains(municipio) OrElse cdRaisMunicipio = "2800308", retorno.XmlConsulta, retorno.Xml))
                        Dim nrLote As String = If(municipio = "4114807", nota.NumeroLote, ObterNumeroLote(retorno.Xml))
                        Dim codigoVerificacao As String = ObterCodigoVerificacao(If(municipiosIban.Contains(municipio) OrElse cdRaisMunicipio = "2800308", retorno.XmlConsulta, retorno.Xml))
                        Dim dtEmissao As String = ObterDataRps(retorno.Xml)
                        Dim linkNota As String = ObterLinkNfse(retorno.Xml)
                        boolGerarXml = True

                        ' When the response has no note number, or transSd is set, the protocol is
                        ' copied onto the note and ConsultarNFSe is called with 10 where the
                        ' re-query above passes 1. Its result alone decides whether the success
                        ' box appears.
                        If String.IsNullOrWhiteSpace(nrNota) OrElse transSd Then
                            nota.Protocolo = retorno.Protocolo
                            boolGerarXml = ConsultarNFSe(lbl_Cod.Text, cdRaisMunicipio, ambiente, Ds_Software_NFSE, nota, 10)
                        Else
                            ' With a number present, the launch is updated directly to status 4.
                            ' The ? markers are bound by position, so the Append calls must stay
                            ' in marker order. Both dates are formatted into the text: the RPS
                            ' date, or the current time when that date is blank.
                            Dim cmdNota As New ADODB.Command
                            cmdNota.ActiveConnection = CnBanco
                            cmdNota.CommandText = String.Format("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET
                            NR_LOTE_NFSE = ?,
                            NR_NUMERO_NFSE = ?,
                            NR_PROTOCOLO_NFSE = ?,
                            DT_PROTOCOLO_NFSE = {0},
                            DT_EMISSAO_NFSE = {1},
                            CD_STATUS_NFSE = 4,
                            DS_VERIFICACAO_NFSE = ?,
                            DS_LINK_IMPRESSAO_RPS_NFSE = ?
                            WHERE CD_LANCAMENTO = ?", If(dtEmissao.Trim = "", FormatStandardDateTime(DateTime.Now), FormatStandardDateTime(dtEmissao)), If(dtEmissao.Trim = "", FormatStandardDateTime(DateTime.Now), FormatStandardDateTime(dtEmissao)))
                            ' An empty lot and a blank link are passed as Nothing so
                            ' CriarParametroTexto stores DBNull, while a missing protocol or
                            ' verification code is stored as an empty string.
                            cmdNota.Parameters.Append(CriarParametroTexto(cmdNota, "NR_LOTE_NFSE", If(String.IsNullOrEmpty(nrLote), Nothing, nrLote)))
                            cmdNota.Parameters.Append(CriarParametroTexto(cmdNota, "NR_NUMERO_NFSE", nrNota))
                            cmdNota.Parameters.Append(CriarParametroTexto(cmdNota, "NR_PROTOCOLO_NFSE", If(retorno.Protocolo, "")))
                            cmdNota.Parameters.Append(CriarParametroTexto(cmdNota, "DS_VERIFICACAO_NFSE", If(codigoVerificacao, "")))
                            cmdNota.Parameters.Append(CriarParametroTexto(cmdNota, "DS_LINK_IMPRESSAO_RPS_NFSE", If(String.IsNullOrWhiteSpace(linkNota), Nothing, linkNota)))
                            cmdNota.Parameters.Append(CriarParametroTexto(cmdNota, "CD_LANCAMENTO", lbl_Cod.Text))
                            cmdNota.Execute()
                        End If

                        If boolGerarXml Then MsgBox("NFS-e Gerada com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)
                    End If

                    ' The raw response goes to GravarXML whether the note was accepted or
                    ' rejected.
                    GravarXML(lbl_Cod.Text, retorno.Xml)

                    ' A copy is also written under NFSe\Lotes beside the executable, and the
                    ' folder is created on first use. The name uses the provider's CPF/CNPJ and
                    ' the note number, as in rps_11222333000144_57_.xml, and StreamWriter
                    ' overwrites an earlier file of the same name.
                    If Not String.IsNullOrWhiteSpace(retorno.Xml) Then

                        If Not IO.Directory.Exists(IO.Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes")) Then
                            IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes"))
                        End If

                        Using sw As New System.IO.StreamWriter(IO.Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes", String.Format("rps_{0}_{1}_.xml", nota.Prestador.CPFCNPJ, nota.Numero)))
                            sw.Write(retorno.Xml)
                        End Using

                    End If

                    Call Loading_Fim(False)

                Else

                    ' The legacy component receives the main form's session state through a
                    ' Conexao object. This covers user, period, UF, status bar, both database
                    ' connections, company, branch, user code, UI resources and proxy, plus the
                    ' flag that adds payment installments to the NFS-e XML.
                    Dim conexao As New jalneMex.Conexao With {
                        .Ds_Usuario = frm_Principal.st_Usuario.Text,
                        .Ds_Periodo = frm_Principal.st_Periodo.Text,
                        .Ds_UF = frm_Principal.st_UF.Text,
                        .st_Status_Principal = frm_Principal.st_Status,
                        .Tag_Exportacao = "",
                        .frm_Pai_Principal = frm_Principal,
                        .CnBanco_Principal = CnBanco,
                        .CnBanco_Log_Principal = CnBanco_Log,
                        .X_Database_Log_Principal = X_Database_Log,
                        .Codigo_Empresa_Principal = Codigo_Empresa,
                        .Codigo_Filial_Principal = Codigo_Filial,
                        .Codigo_Usuario_Principal = Codigo_Usuario,
                        .ErrorProvider_Principal = frm_Principal.ErrorProvider,
                        .img_Menus_Principal = frm_Principal.img_Menus,
                        .sta_Menu_Principal = frm_Principal.sta_Menu,
                        .Proxy_Principal = Get_Proxy(),
                        .X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE_Principal = X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE
                    }

                    Dim nfse As New jalneMex.nfse(conexao)

                    ' The component works from the document number and launch code set here; its
                    ' Cod_Rais_Municipio is read below to choose municipal rules.
                    nfse.Nr_Documento = ed_Documento.Text
                    nfse.Cod_Lancamento = lbl_Cod.Text

                    ' Modules in the first list, and five municipal codes under PRÓPRIO DO
                    ' MUNICÍPIO, can only be sent through the RPS export menu, so the method
                    ' stops. Under PRÓPRIO DO MUNICÍPIO only the second list of codes may go on;
                    ' any other code stops with a not-available message. Other modules pass
                    ' unchecked.
                    Select Case Ds_Software_NFSE

                        Case "CONAM",
                         "GEFISCO",
                         "IPM",
                         "MODERNA",
                         "NOTABLU"

                            MsgBox("NFS-e deve ser Gerada Através do [ Menu Arquivos / Exportar RPS NFS-e ] de Acordo com o Módulo NFS-e Configurado no Cadastro da Filial.!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                            Exit Function

                        Case "PRÓPRIO DO MUNICÍPIO"

                            Select Case nfse.Cod_Rais_Municipio

                                Case "4300406", "4304705", "4205407", "4209102", "3136702"

                                    MsgBox("NFS-e deve ser Gerada Através do [ Menu Arquivos / Exportar RPS NFS-e ] de Acordo com o Módulo NFS-e Configurado no Cadastro da Filial.!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                    Exit Function

                                Case "3506508",
                                 "4307005",
                                 "4108304",
                                 "5208707",
                                 "4115200",
                                 "2408102",
                                 "3534401",
                                 "3534708",
                                 "2611606",
                                 "2927408",
                                 "1600600",
                                 "4318705",
                                 "3205002",
                                 "3550308"

                                    ' LIBERADA GERAÇÃO DE NFS-e PARA ESTES Municípios.

                                Case Else

                                    MsgBox("NFS-e não Disponível para o Município Atual.!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                    Exit Function

                            End Select

                    End Select

                    ' A lot already sent but not processed, or processed with errors, is not
                    ' re-sent while the user wants a check. Answering Yes queries it with
                    ' Consulta_Situacao_Lote_NFSE_WS and offers a reprint on success, then always
                    ' ends; answering No goes on to a fresh send.
                    If lbl_RPS.ToString.IndexOf("LOTE NFS-e NÃO PROCESSADO.") >= 0 Or lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM ERRO.") >= 0 Then
                        If MsgBox("A nota já possui um protocolo associado." & vbCr & "Recomenda-se consultar a situação da nota" & vbCr & "antes de tentar transmiti-la novamente." & vbCr & "Deseja consultar a situação da nota?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes Then
                            If Consulta_Situacao_Lote_NFSE_WS() Then
                                If lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM SUCESSO") >= 0 Then

                                    If MsgBox("NFS-e já encontra-se com Protocolo de Transmissão." & vbCr & "Deseja Imprimir a RPS?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                                        Exit Function
                                    End If

                                    Relatorio_RPS()
                                End If
                            End If
                            Exit Function
                        End If
                    End If

                    ' Three modules work without a certificate name. For the rest, the name is
                    ' kept in Ds_Nome_Certificado, so Busca_Nome_X509 is called only when it is
                    ' blank. A blank result stops silently, without a message.
                    If Not Funcoes.Contains(Ds_Software_NFSE, {"SIGISS", "SIMPLISS", "AGILI BLUE - CORE"}) Then
                        If Trim(Ds_Nome_Certificado) = "" Then

                            Ds_Nome_Certificado = nfse.Busca_Nome_X509()

                            If Trim(Ds_Nome_Certificado) = "" Then

                                Exit Function

                            End If

                        End If

                        nfse.Ds_Nome_Certificado = Ds_Nome_Certificado

                    End If

                    ' Ambiente_NFSE is called on the component before any web service lookup.
                    nfse.Ambiente_NFSE()

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Schema NFS-e."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Ds_SchemaVersao As String = ""
                    Dim Ds_Schema As String = ""
                    Dim Ds_Schema_Local As String = ""

                    ' WebService looks up the send operation RecepcionarLoteRps, and Ds_Schema is
                    ' checked right after the call. A False result ends the method through the
                    ' Else below without a message.
                    If nfse.WebService("RecepcionarLoteRps", Ds_Schema, Ds_SchemaVersao, True) Then

                        If Trim(Ds_Schema) = "" Then

                            MsgBox("Arquivo de Schema XSD não Configurado para Envio de NFS-e.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                            Exit Function

                        End If

                        ' Ds_Schema_Local names the folder under NFSe\Schemas that holds the XSD
                        ' files. Modules in the first list use their own name; others map to fixed
                        ' names, and PRÓPRIO DO MUNICÍPIO maps each allowed code to its folder. An
                        ' unmapped module or code keeps "", giving a path such as
                        ' NFSe\Schemas\\name.xsd.
                        Select Case Ds_Software_NFSE

                            Case "ABACO", "ABASE", "AGILI", "AGILI BLUE", "AGILI BLUE - CORE", "DBSELLER", "DSFNET", "DUETO", "EQUIPLANO", "E-TRANSPARENCIA",
                             "GOVBR", "INFISC", "ISISS", "MODERNA", "PUBLICA", "SIMPLISS", "SIGISS", "THEMA", "ELOTECH", "FISS-LEX", "GOV-DIGITAL"

                                Ds_Schema_Local = Ds_Software_NFSE

                            Case "BOA-NOTA"

                                Ds_Schema_Local = "BoaNota"

                            Case "FINTELISS"

                                Ds_Schema_Local = "FIntelISS"

                            Case "FLY-NOTA"

                                Ds_Schema_Local = "FlyNota"

                            Case "GINFES",
                             "GINFES-FORTALEZA"

                                Ds_Schema_Local = "Ginfes"

                            Case "ISSINTEL"

                                Ds_Schema_Local = "IssIntel"

                            Case "ISSNET"

                                Ds_Schema_Local = "IssNet"

                            Case "NOTACONTROL"

                                Ds_Schema_Local = "NotaControl"

                            Case "NOTA LEGAL",
                             "BHSISS"

                                Ds_Schema_Local = "NotaLegal"

                            Case "WEBISS"

                                Ds_Schema_Local = "WebIss"

                            Case "PRÓPRIO DO MUNICÍPIO"

                                Select Case nfse.Cod_Rais_Municipio

                                    Case "3506508"
                                        Ds_Schema_Local = "Birigui_SP"
                                    Case "4307005"
                                        Ds_Schema_Local = "Erechim_RS"
                                    Case "4108304"
                                        Ds_Schema_Local = "Foz_Iguacu_PR"
                                    Case "5208707"
                                        Ds_Schema_Local = "Goiania_GO"
                                    Case "3136702"
                                        Ds_Schema_Local = "Juiz_Fora_MG"
                                    Case "4115200"
                                        Ds_Schema_Local = "Maringa_PR"
                                    Case "2408102"
                                        Ds_Schema_Local = "Natal_RN"
                                    Case "3534401"
                                        Ds_Schema_Local = "Osasco_SP"
                                    Case "3534708"
                                        Ds_Schema_Local = "Ourinhos_SP"
                                    Case "2611606"
                                        Ds_Schema_Local = "Recife_PE"
                                    Case "2927408"
                                        Ds_Schema_Local = "Salvador_BA"
                                    Case "1600600"
                                        Ds_Schema_Local = "Santana_AP"
                                    Case "4318705"
                                        Ds_Schema_Local = "Sao_Leopoldo_RS"
                                    Case "3205002"
                                        Ds_Schema_Local = "Serra_ES"
                                    Case "3550308"
                                        Ds_Schema_Local = "Sao_Paulo_SP"

                                End Select

                        End Select

                    Else

                        Exit Function

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Empresa."
                    System.Windows.Forms.Application.DoEvents()

                    ' The company CNPJ for the current branch is stripped of dots, slash and dash,
                    ' so 11.222.333/0001-44 becomes 11222333000144; this digits-only form is part
                    ' of every RPS file name below.
                    Dim Ds_CNPJ_Empresa As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial, "", "")
                    Ds_CNPJ_Empresa = Replace(Ds_CNPJ_Empresa, ".", "")
                    Ds_CNPJ_Empresa = Replace(Ds_CNPJ_Empresa, "/", "")
                    Ds_CNPJ_Empresa = Replace(Ds_CNPJ_Empresa, "-", "")

                    ' For FLY-NOTA and DSFNET, a protocol already on the form means the lot was
                    ' sent before. If the user agrees, the situation and then the lot are queried,
                    ' each with its own WebService lookup, schema check and XML validation. The
                    ' record is then reloaded and the method ends; declining falls through to a
                    ' new send.
                    If ed_NrProtocoloNFE.Text <> "" Then

                        Select Case Ds_Software_NFSE

                            Case "FLY-NOTA", "DSFNET"

                                If MsgBox("A nota já possui um protocolo associado." & vbCr & "Recomenda-se consultar a situação da nota antes de tentar transmiti-la novamente." & vbCr & "Deseja consultar a situação da nota?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then

                                    Dim Ds_Schema_Consulta As String
                                    Dim Ds_SchemaVersao_Consulta As String

                                    If Not nfse.WebService("ConsultarSituacaoLoteRps", Ds_Schema_Consulta, Ds_SchemaVersao_Consulta, True) Then
                                        MessageBox.Show("Não foi possível consultar a situação da nota.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Exit Function
                                    End If

                                    If String.IsNullOrWhiteSpace(Ds_Schema_Consulta) Then
                                        MessageBox.Show("Arquivo de Schema XSD para consulta NFS-e não configurado.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Exit Function
                                    End If

                                    nfse.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                    ' Both queries validate the same request file,
                                    ' consSitNFSe.xml, against the schema just looked up, so each
                                    ' query's XML is built immediately before it is checked.
                                    If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                          My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema_Consulta & ".xsd",
                                                          Ds_Software_NFSE, 0) Then
                                        Exit Function
                                    End If

                                    ' The situation query must run before the lot lookup, because
                                    ' that lookup overwrites the schema variables the situation
                                    ' query used.
                                    nfse.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Ds_SchemaVersao_Consulta, 0)

                                    If Not nfse.WebService("ConsultarLoteRps", Ds_Schema_Consulta, Ds_SchemaVersao_Consulta, True) Then
                                        MessageBox.Show("Não foi possível consultar o lote da nota.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Exit Function
                                    End If

                                    If String.IsNullOrWhiteSpace(Ds_Schema_Consulta) Then
                                        MessageBox.Show("Arquivo de Schema XSD para consulta NFS-e não configurado.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Exit Function
                                    End If

                                    nfse.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                    If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                          My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema_Consulta & ".xsd",
                                                          Ds_Software_NFSE, 0) Then
                                        Exit Function
                                    End If

                                    nfse.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Ds_SchemaVersao_Consulta, 0)

                                    Variaveis.Codigo_Pesquisado = lbl_Cod.Text

                                    Localizar()

                                    Exit Function

                                End If

                        End Select

                    End If

                    ' The schema file must exist on disk before sending, except for the six
                    ' modules listed first.
                    Select Case Ds_Software_NFSE

                        Case "CONSIST e.ISS", "E-TRANSPARENCIA", "IPM WS", "ISS ONLINE", "GOVERNA", "MGM"

                        Case Else

                            If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema & ".xsd") Then

                                MsgBox("Arquivo de Schema XSD não Existe para Envio de NFS-e.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                Exit Function

                            End If

                    End Select

                    ' An unset module, whether "NÃO CONFIGURADO" or empty, stops with the same
                    ' message.
                    Select Case Ds_Software_NFSE

                        Case "NÃO CONFIGURADO"

                            MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                            Exit Function

                        Case ""

                            MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                            Exit Function

                    End Select

                    ' CONSIST e.ISS sends a validation request with RPS number "1" before the real
                    ' send, and a False result from WS_Enviar_Validacao_NFE stops the process.
                    Select Case Ds_Software_NFSE

                        Case "CONSIST e.ISS"

                            nfse.XML_VALIDA_RPS_NFE(lbl_Cod.Text, "1", Ds_Software_NFSE, Ds_CNPJ_Empresa)

                            If Not nfse.WS_Enviar_Validacao_NFE(Ds_Nome_Certificado, Ds_Software_NFSE, "1", Ds_SchemaVersao, Ds_CNPJ_Empresa, 0) Then

                                Exit Function

                            End If

                    End Select

                    If Not IsNumeric(ed_Documento.Text) Or _statusLancamento <> EStatusLancamento.Faturamento Then

                        nfse.XML_RPS(lbl_Cod.Text, "1", Ds_Software_NFSE, Ds_CNPJ_Empresa, Ds_Nome_Certificado, nfse.Cod_Rais_Municipio)

                        Select Case Ds_Software_NFSE

                            Case "ABACO", "CONSIST e.ISS", "E-TRANSPARENCIA", "IPM WS", "ISS ONLINE", "GOVERNA", "GOV-DIGITAL"

                                nfse.Grava_XML_DataBase(lbl_Cod.Text, ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & Ds_CNPJ_Empresa & "_" & ed_Documento.Text & "_.xml")

                            Case "ABASE"

                                If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_CNPJ_Empresa & "_1_.xml",
                                                      My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema & ".xsd",
                                                      Ds_Software_NFSE, 0) Then

                                    nfse.Grava_XML_DataBase(lbl_Cod.Text, ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_CNPJ_Empresa & "_" & ed_Documento.Text & "_.xml")

                                    Exit Function

                                End If

                            Case "SIMPLISS"

                                If Not nfse.ValidaXml(System.String.Format("{0}\NFSe\Geradas\rps_{1}_{2}_.xml", My.Application.Info.DirectoryPath, Ds_CNPJ_Empresa, ed_Documento.Text),
                                                      System.String.Format("{0}\NFSe\Schemas\{1}\{2}.xsd",
                                                                    My.Application.Info.DirectoryPath,
                                                                    Ds_Schema_Local,
                                                                    Ds_Schema),
                                                      Ds_Software_NFSE, 0) Then

                                    Exit Function

                                End If

                            Case Else

                                If nfse.Assinar_XML("1", My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & Ds_CNPJ_Empresa & "_1_.xml", Ds_Nome_Certificado, "Validacao", "Id", 0, Ds_CNPJ_Empresa) <> "" Then

                                    Select Case Ds_Software_NFSE

                                        Case "AGILI", "AGILI BLUE", "AGILI BLUE - CORE", "BOA-NOTA", "DBSELLER", "DSFNET", "DUETO", "EQUIPLANO", "FINTELISS", "FLY-NOTA",
                                         "GINFES", "INFISC", "ISISS", "ISSINTEL", "ISSNET", "MODERNA", "NOTACONTROL-ABRASF", "NOTA LEGAL", "PUBLICA", "SIMPLISS", "WEBISS",
                                         "ELOTECH", "FISS-LEX", "GOV-DIGITAL", "BHSISS", "GINFES-FORTALEZA"

                                            If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_CNPJ_Empresa & "_1_.xml",
                                                                  My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema & ".xsd",
                                                                  Ds_Software_NFSE, 0) Then

                                                nfse.Grava_XML_DataBase(lbl_Cod.Text, ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_CNPJ_Empresa & "_" & ed_Documento.Text & "_.xml")

                                                Exit Function

                                            End If

                                        Case "PRÓPRIO DO MUNICÍPIO"

                                            Select Case nfse.Cod_Rais_Municipio

                                                Case "3506508",
                                                 "3534708",
                                                 "3205002"

                                                Case Else

                                                    If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_CNPJ_Empresa & "_1_.xml",
                                                                          My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema & ".xsd",
                                                                          Ds_Software_NFSE, 0) Then

                                                        nfse.Grava_XML_DataBase(lbl_Cod.Text, ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_CNPJ_Empresa & "_" & ed_Documento.Text & "_.xml")

                                                        Exit Function

                                                    End If

                                            End Select

                                        Case "NOTACONTROL"

                                            nfse.Grava_XML_DataBase(lbl_Cod.Text, ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_CNPJ_Empresa & "_" & ed_Documento.Text & "_.xml")

                                    End Select

                                End If

                        End Select

                    End If

                    ' Trim also catches a name made only of spaces, which the empty-string case
                    ' above does not.
                    If Trim(Ds_Software_NFSE) = "" Then

                        MsgBox("Software Validador da NFS-e não Configurado!" & vbNewLine &
                           "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                        Exit Function

                    End If

                    ' The real RPS is built with the document number and then handled per module.
                    ' Some store the generated file as it is, SIMPLISS is only validated, and MGM
                    ' needs no step. All others are signed, validated from NFSe\Assinadas and
                    ' stored.
                    nfse.XML_RPS(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE, Ds_CNPJ_Empresa, Ds_Nome_Certificado, nfse.Cod_Rais_Municipio)

                    Select Case Ds_Software_NFSE

                        Case "CONSIST e.ISS", "E-TRANSPARENCIA", "IPM WS", "ISS ONLINE", "GOVERNA"

                            ' These modules store the unsigned file from NFSe\Geradas with
                            ' Grava_XML_DataBase.
                            nfse.Grava_XML_DataBase(lbl_Cod.Text, ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & Ds_CNPJ_Empresa & "_" & ed_Documento.Text & "_.xml")

                        Case "SIMPLISS"

                            If Not nfse.ValidaXml(System.String.Format("{0}\NFSe\Geradas\rps_{1}_{2}_.xml", My.Application.Info.DirectoryPath, Ds_CNPJ_Empresa, ed_Documento.Text),
                                          System.String.Format("{0}\NFSe\Schemas\{1}\{2}.xsd",
                                                        My.Application.Info.DirectoryPath,
                                                        Ds_Schema_Local,
                                                        Ds_Schema),
                                          Ds_Software_NFSE, 0) Then

                                Exit Function

                            End If

                        Case "MGM"

                        Case Else

                            ' The signed copy is then read from NFSe\Assinadas. Only a non-empty
                            ' return from Assinar_XML leads to validation and storage; an empty
                            ' one skips both while the send below still runs.
                            If nfse.Assinar_XML(ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & Ds_CNPJ_Empresa & "_" & ed_Documento.Text & "_.xml", Ds_Nome_Certificado, "Assinadas", "Id", 0, Ds_CNPJ_Empresa) <> "" Then

                                Select Case Ds_Software_NFSE

                                    Case "ABACO", "ABASE", "AGILI", "AGILI BLUE", "AGILI BLUE - CORE", "BOA-NOTA", "DBSELLER", "DSFNET", "DUETO", "EQUIPLANO", "FINTELISS", "FLY-NOTA",
                                         "GINFES", "INFISC", "ISISS", "ISSINTEL", "ISSNET", "MODERNA", "NOTACONTROL-ABRASF", "NOTA LEGAL", "PUBLICA", "SIMPLISS", "WEBISS",
                                         "FISS-LEX", "GOV-DIGITAL", "BHSISS", "GINFES-FORTALEZA"

                                        If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & Ds_CNPJ_Empresa & "_" & ed_Documento.Text & "_.xml",
                                                              My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema & ".xsd",
                                                              Ds_Software_NFSE, 0) Then

                                            Exit Function

                                        End If

                                        nfse.Grava_XML_DataBase(lbl_Cod.Text, ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & Ds_CNPJ_Empresa & "_" & ed_Documento.Text & "_.xml")

                                    Case "PRÓPRIO DO MUNICÍPIO"

                                        Select Case nfse.Cod_Rais_Municipio

                                            ' These three municipal codes skip both the schema
                                            ' check and the database copy of the signed file.
                                            Case "3506508",
                                             "3534708",
                                             "3205002"

                                            Case Else

                                                If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & Ds_CNPJ_Empresa & "_" & ed_Documento.Text & "_.xml",
                                                                  My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema & ".xsd",
                                                                  Ds_Software_NFSE, 0) Then

                                                    Exit Function

                                                End If

                                                nfse.Grava_XML_DataBase(lbl_Cod.Text, ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & Ds_CNPJ_Empresa & "_" & ed_Documento.Text & "_.xml")

                                        End Select

                                    Case "NOTACONTROL"

                                        nfse.Grava_XML_DataBase(lbl_Cod.Text, ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & Ds_CNPJ_Empresa & "_" & ed_Documento.Text & "_.xml")

                                End Select

                            End If

                    End Select

                    Call Loading_Inicia(False)

                    ' WS_Enviar transmits the lot, and the record is reloaded before the checks
                    ' below read NR_PROTOCOLO_NFSE.
                    nfse.WS_Enviar(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Ds_SchemaVersao, Ds_CNPJ_Empresa, 0)

                    ' PASSAR CODIGO DE PESQUISA

                    Variaveis.Codigo_Pesquisado = lbl_Cod.Text

                    Localizar()

                    ' Most modules are followed by status queries. ISS ONLINE and GOVERNA skip the
                    ' first one, and E-TRANSPARENCIA queries the lot only when the protocol box
                    ' has text. All others fetch the query schema, check it, reload, and stop if
                    ' no protocol was stored.
                    Select Case Ds_Software_NFSE

                        Case "ABACO", "ABASE", "AGILI", "AGILI BLUE", "AGILI BLUE - CORE", "BOA-NOTA", "CONSIST e.ISS", "DBSELLER", "DSFNET", "DUETO", "EQUIPLANO", "E-TRANSPARENCIA", "ELOTECH",
                             "FINTELISS", "FISS-LEX", "FLY-NOTA", "GINFES", "GOV-DIGITAL", "GOVBR", "GOVERNA", "INFISC", "ISISS", "ISSINTEL", "ISSNET", "ISS ONLINE", "MODERNA", "NOTA LEGAL",
                             "PUBLICA", "PRÓPRIO DO MUNICÍPIO", "SIMPLISS", "WEBISS", "SIGISS", "THEMA", "BHSISS", "GINFES-FORTALEZA"

                            Select Case Ds_Software_NFSE

                                Case "ISS ONLINE", "GOVERNA"

                                Case "E-TRANSPARENCIA"

                                    If Not Trim(ed_NrProtocoloNFE.Text) = "" Then

                                        nfse.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)
                                        nfse.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Ds_SchemaVersao, 0)

                                    End If

                                Case Else

                                    ' GOVBR looks up ConsultarLoteRps and the others
                                    ' ConsultarSituacaoLoteRps. The result replaces Ds_Schema, so
                                    ' every later check uses the query schema, not the send one.
                                    ' IIf returns an Object that is converted to String here.
                                    Dim wsTexto As String = IIf(Ds_Software_NFSE = "GOVBR", "ConsultarLoteRps", "ConsultarSituacaoLoteRps")

                                    If Not nfse.WebService(wsTexto, Ds_Schema, Ds_SchemaVersao, True) Then
                                        Exit Function
                                    End If

                                    Select Case Ds_Software_NFSE

                                        Case "CONSIST e.ISS"

                                        Case Else

                                            If Trim(Ds_Schema) = "" Then

                                                MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                                Exit Function

                                            End If

                                            If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema & ".xsd") Then

                                                MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Existe.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                                Exit Function

                                            End If

                                    End Select

                                    ' PASSAR CODIGO DE PESQUISA

                                    Variaveis.Codigo_Pesquisado = lbl_Cod.Text

                                    Localizar()

                                    ' A NULL NR_PROTOCOLO_NFSE after the send means no protocol
                                    ' was recorded. The method ends here, skipping the receivables
                                    ' update and printing at the end.
                                    If IsDBNull(TbNotaFaturamento.Fields("NR_PROTOCOLO_NFSE").Value) Then

                                        Exit Function

                                    End If

                            End Select

                            ' Gravar_XML decides whether the delayed status query runs;
                            ' E-TRANSPARENCIA and seven municipal codes skip it.
                            Dim Gravar_XML As Boolean = True

                            Select Case Ds_Software_NFSE

                                Case "E-TRANSPARENCIA"

                                    Gravar_XML = False

                                Case "PRÓPRIO DO MUNICÍPIO"

                                    Select Case nfse.Cod_Rais_Municipio

                                        Case "3506508",
                                             "3534708",
                                             "4307005",
                                             "3136702",
                                             "1600600",
                                             "3534401",
                                             "3205002"

                                            Gravar_XML = False

                                    End Select

                            End Select

                            If Gravar_XML Then

                                Call Loading_Inicia(False)

                                ' The pause comes before the status query and is given in
                                ' milliseconds: 30000 is 30 s, 40000 is 40 s, 50000 is 50 s, 5000
                                ' is 5 s and 25000 is 25 s. NOTA LEGAL, GOV-DIGITAL, BHSISS and
                                ' THEMA do not wait. Thread.Sleep holds the calling thread, so the
                                ' window does not respond meanwhile.
                                Select Case Ds_Software_NFSE

                                    Case "CONSIST e.ISS", "DSFNET", "GOVBR", "MODERNA", "PRÓPRIO DO MUNICÍPIO", "SIMPLISS"

                                        Threading.Thread.Sleep(30000)

                                    Case "NOTA LEGAL", "GOV-DIGITAL", "BHSISS", "THEMA"

                                    Case "GINFES", "WEBISS", "GINFES-FORTALEZA"

                                        Threading.Thread.Sleep(40000)

                                    Case "ISSNET"

                                        Threading.Thread.Sleep(50000)

                                    Case "ABACO"

                                        Threading.Thread.Sleep(5000)

                                    Case "BOA-NOTA"

                                        Threading.Thread.Sleep(25000)

                                    Case Else

                                        Threading.Thread.Sleep(30000)

                                End Select

                                ' GOVERNA and CONSIST e.ISS make no query here, and ISS ONLINE
                                ' queries the lot directly. INFISC queries the situation, then
                                ' looks up and checks the lot schema, reloads, and stops if no
                                ' protocol is stored.
                                Select Case Ds_Software_NFSE

                                    Case "GOVERNA", "CONSIST e.ISS"

                                    Case "ISS ONLINE"

                                        nfse.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)
                                        nfse.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Ds_SchemaVersao, 0)

                                    Case "INFISC"

                                        nfse.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)
                                        nfse.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Ds_SchemaVersao, 0)

                                        If Not nfse.WebService("ConsultarLoteRps", Ds_Schema, Ds_SchemaVersao, True) Then

                                            Call Loading_Fim(False)

                                            Exit Function

                                        End If

                                        If Trim(Ds_Schema) = "" Then

                                            MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Configurado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                            Call Loading_Fim(False)

                                            Exit Function

                                        End If

                                        If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema & ".xsd") Then

                                            MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Existe.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                            Call Loading_Fim(False)

                                            Exit Function

                                        End If

                                        ' PASSAR CODIGO DE PESQUISA

                                        Variaveis.Codigo_Pesquisado = lbl_Cod.Text

                                        Localizar()

                                        If IsDBNull(TbNotaFaturamento.Fields("NR_PROTOCOLO_NFSE").Value) Then
                                            Exit Function
                                        End If

                                    ' Other modules query the situation, validated against the
                                    ' schema except for GOVBR. They then switch Ds_Schema to the
                                    ' lot-query schema, check it, reload and stop without a
                                    ' protocol.
                                    Case Else

                                        nfse.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                        If Not Ds_Software_NFSE = "GOVBR" Then
                                            If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                          My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema & ".xsd",
                                                          Ds_Software_NFSE, 0) Then

                                                Call Loading_Fim(False)

                                                Exit Function

                                            End If
                                        End If

                                        nfse.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Ds_SchemaVersao, 0)

                                        If Not nfse.WebService("ConsultarLoteRps", Ds_Schema, Ds_SchemaVersao, True) Then

                                            Call Loading_Fim(False)

                                            Exit Function

                                        End If

                                        If Trim(Ds_Schema) = "" Then

                                            MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Configurado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                            Call Loading_Fim(False)

                                            Exit Function

                                        End If

                                        If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema & ".xsd") Then

                                            MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Existe.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                            Call Loading_Fim(False)

                                            Exit Function

                                        End If

                                        Variaveis.Codigo_Pesquisado = lbl_Cod.Text

                                        Localizar()

                                        If IsDBNull(TbNotaFaturamento.Fields("NR_PROTOCOLO_NFSE").Value) Then
                                            Exit Function
                                        End If

                                        Select Case Ds_Software_NFSE

                                            Case "WEBISS"

                                                ' This second WEBISS wait falls between the
                                                ' situation and lot queries, so a WEBISS send waits
                                                ' 40 s plus 40 s, 80 s in all.
                                                System.Threading.Thread.Sleep(40000)

                                        End Select

                                        ' PRÓPRIO DO MUNICÍPIO codes 5208707 and 4115200 stop
                                        ' after the situation query. Other municipal codes and all
                                        ' other modules build, validate (except GOVBR) and send
                                        ' the lot query.
                                        Select Case Ds_Software_NFSE
                                            Case "PRÓPRIO DO MUNICÍPIO"
                                                Select Case nfse.Cod_Rais_Municipio
                                                    Case "5208707",
                                                     "4115200"

                                                    Case Else

                                                        nfse.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                                        If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                                      My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema & ".xsd",
                                                                      Ds_Software_NFSE, 0) Then

                                                            ' A failed validation ends the method before
                                                            ' AtualizarFinanceiroNFSe, so the receivables update
                                                            ' and printing follow only a completed query chain.
                                                            Exit Function

                                                        End If

                                                        nfse.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Ds_SchemaVersao, 0)
                                                End Select

                                            Case Else

                                                nfse.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                                If Not Ds_Software_NFSE = "GOVBR" Then
                                                    If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                                  My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Schema_Local & "\" & Ds_Schema & ".xsd",
                                                                  Ds_Software_NFSE, 0) Then

                                                        Exit Function

                                                    End If
                                                End If

                                                nfse.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Ds_SchemaVersao, 0)

                                        End Select

                                End Select

                            End If

                        ' MGM, which had no schema check or signing step, is followed only by a
                        ' situation query.
                        Case "MGM"

                            Call Loading_Inicia(False)

                            nfse.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Ds_SchemaVersao, 0)

                            Call Loading_Fim(False)

                    End Select

                End If

            Else

                ' A non-numeric launch code means no record is loaded, so the method returns False
                ' without a message.
                Exit Function

            End If

            ' Every route that gets this far, API and library included, updates the receivables
            ' for the NFS-e, reloads the launch, and then calls dadosBoletoAutomaticoNuemeroNfse
            ' with the fresh record.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Série NF."
            System.Windows.Forms.Application.DoEvents()

            Call AtualizarFinanceiroNFSe(lbl_Cod.Text)
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
            dadosBoletoAutomaticoNuemeroNfse()

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Loading_Fim is called here and again in Finally, and the route above may already
            ' have called it.
            Call Loading_Fim(False)

            ' For FLY-NOTA and DSFNET, a status other than 4 turns on the complementary flag, so
            ' the branch below returns False instead of printing. A status of 2, for example,
            ' skips Relatorio_RPS even in normal mode.
            Select Case Ds_Software_NFSE
                Case "FLY-NOTA", "DSFNET"

                    If TbNotaFaturamento.Fields("CD_STATUS_NFSE").Value <> 4 Then
                        X_Option_NFSE_NF_Complementar = True
                    End If

            End Select

            ' In normal mode the RPS is printed when the protocol box has text. SIMPLISS and
            ' COPLAN also need text in lbl_RPS, so SIMPLISS with an empty label prints nothing.
            If X_Option_NFSE_NF_Complementar = False Then
                If Not ed_NrProtocoloNFE.Text.Trim.Equals("") Then
                    If Not Funcoes.Contains(Ds_Software_NFSE, {"SIMPLISS", "COPLAN"}) OrElse Not lbl_RPS.Text.Trim.Equals("") Then
                        Relatorio_RPS()
                    End If
                End If
            Else
                ' In complementary mode success means CD_STATUS_NFSE = 4, and then the protocol
                ' and NFS-e number are appended to DS_OBS. A NULL note becomes 'Protocolo NFSe:
                ' 123 Numero NFSe: 45', and 'Obs' becomes 'Obs Protocolo NFSe: 123 Numero NFSe:
                ' 45'.
                If TbNotaFaturamento.Fields("CD_STATUS_NFSE").Value = 4 Then
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observação Dados NFS-e."
                    System.Windows.Forms.Application.DoEvents()

                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = CASE WHEN DS_OBS IS NULL THEN 'Protocolo NFSe: ' + CAST(NR_PROTOCOLO_NFSE AS VARCHAR) + ' Numero NFSe: ' + CAST(NR_NUMERO_NFSE AS VARCHAR) ELSE DS_OBS + ' Protocolo NFSe: ' + CAST(NR_PROTOCOLO_NFSE AS VARCHAR) + ' Numero NFSe: ' + CAST(NR_NUMERO_NFSE AS VARCHAR) END WHERE CD_LANCAMENTO = " & lbl_Cod.Text)

                    Return True
                Else
                    Return False
                End If
            End If

        Catch ex As Mivorio.Empresarial.Negocios.Integracoes.NotaFacil.ApiNotaFacilExcecao
            ' Errors from the NotaFacil API show their message with each run of four &nbsp; turned
            ' into a line break. The launch's NFS-e status is then set to 1 through
            ' NfseRepositorio and the record reloaded.
            MsgBox(ex.Message.Replace("&nbsp;&nbsp;&nbsp;&nbsp;", String.Format("{0}", vbNewLine)), MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Dim repositorioFaturamento = New NfseRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            repositorioFaturamento.AtualizarStatusNota(lbl_Cod.Text, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, 1)
            Localizar()
        Catch ex As Exception
            ' Any other error goes to Trata_Erros after TratarErroRetornoCertificadoDigital
            ' rewrites its message, with the method name appended. The record is reloaded so the
            ' form matches the database after a partial run.
            Call Trata_Erros(TratarErroRetornoCertificadoDigital(ex.Message) & vbNewLine &
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Localizar()
        Finally
            Call Loading_Fim(False)
        End Try

    End Function

    ''' <summary>
    ''' Builds an input adVarWChar parameter for the positional ? markers. Nothing becomes DBNull
    ''' with size 1. Other text uses its length as size, at least 1, so an empty string still gets a
    ''' positive size: "" gives 1 and "ABC" gives 3.
    ''' </summary>
    Private Shared Function CriarParametroTexto(cmd As ADODB.Command, nome As String, valor As String) As ADODB.Parameter
        If valor Is Nothing Then
            Return cmd.CreateParameter(nome, DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 1, DBNull.Value)
        End If
        Return cmd.CreateParameter(nome, DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, valor.Length), valor)
    End Function

End Class
