' Validates a billing entry and emits its NFS-e through one of three routes, then settles
' receivables. The first route is an API service picked by _configuracaoNfse.UtilizaApi; the
' second is the NFSE class from the DocumentosEletronicos library when integracaoPE is set. The
' third is a jalneMex.nfse object that builds, signs, schema-validates, sends and then polls the
' provider named in Ds_Software_NFSE. All three routes reach the Atualizar_Financeiro label, which
' updates receivables, reloads the record through Localizar and may print the RPS. The
' geraNfseNegativo flag switches the series used for lot numbering, skips the credit checks, and
' makes the result depend on CD_STATUS_NFSE. AdicionarParametroTexto binds the positional
' parameters of the direct status update.
Imports System.IO
Imports ADODB
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports Mivorio.Fiscal.Enumerador
Imports Mivorio.Comercial.Enumerador
Imports Mivorio.Financeiro.Enumerador
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Faturamento
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Integracoes.NotaFacil
Imports Mivorio.Empresarial.Negocios.Integracoes.TalsaRo
Imports Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Integracao.Contabil
Imports System.Drawing.Design
Imports System.ComponentModel.Design
Imports Mivorio.Empresarial.Economico

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True in only two cases, both in negative mode: when the service value is zero or
    ''' less, and when the reloaded CD_STATUS_NFSE is 4 at the end. Every Exit Function returns the
    ''' Boolean default False, and so does the Catch block. A normal-mode emission therefore reports
    ''' False even when it succeeds, and callers must read the outcome from the reloaded record
    ''' instead.
    ''' </summary>
    Private Async Function Consulta_Gera_NFSE_Conam(ByVal geraNfseNegativo As Boolean) As Task(Of Boolean)

        ' Used only in the FLY-NOTA/DSFNET re-consultation branch. Both are handed to
        ' Obj_Nfes.WebService there; afterwards ws_XML_Tipo is read as the XSD file name and
        ' ws_XML_Schema is passed on to the consultation calls.
        Dim ws_XML_Tipo As String
        Dim ws_XML_Schema As String

        Try

            ' Everything is nested under this test. A non-numeric entry code skips the whole body
            ' with no message and ends with the default False.
            If IsNumeric(lbl_Cod.Text) Then

                ' Runs before any database write, so an inactive series leaves the lot counters
                ' and the entry untouched. The error icon is set on the series box as well as
                ' showing the message box.
                If Not Valida_Serie_Inativa(txt_SerieNF.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Série Inativa, selecione outra.", ErrorIconAlignment.MiddleLeft)
                    MsgBox("Não é Possível Transmitir pois a série selecionada esta inativa!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return False
                End If

                ' CDbl throws on text that is not numeric. The Catch block turns that into a
                ' Trata_Erros report and a False result rather than one of these messages.
                If CDbl(ed_VlTotalNF.Text) <= 0 Then
                    MsgBox("Lançamento Atual Igual a 0 (Zero). Processo não pode ser Realizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return False
                End If

                ' Control.ToString on a WinForms Label includes its Text, so this finds the status
                ' phrase that Localizar put on the RPS label.
                If lbl_RPS.ToString.IndexOf("NFS-e CANCELADA") >= 0 Then
                    MsgBox("Não é Possível Faturar uma NFS-e Cancelada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return False
                End If

                ' Valida Valor Serviço
                If CDbl(ed_VlServicos.Text) <= 0 Then
                    ' A zero service value is a hard stop in normal mode. In negative mode it
                    ' returns True at once, before any numbering or transmission, so the caller
                    ' sees nothing to emit as a success.
                    If Not geraNfseNegativo Then
                        MsgBox("O Valor de Serviços Igual a 0 (Zero). Processo NFS-e não pode ser Realizado.", MsgBoxStyle.Exclamation,
                               My.Application.Info.Title)
                        Return False
                    Else
                        Return True
                    End If

                End If

                ' Only normal mode refuses an entry that already carries an NF-e number. Negative
                ' mode ignores ed_NFE.
                If Not geraNfseNegativo AndAlso Trim(ed_NFE.Text) <> "" Then
                    MsgBox("Lançamento Atual foi Gerado na Modalidade de NF-e!" & vbCrLf &
                           "Não é Possível Gerar a NFS-e.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return False
                End If

                ' The licence flag is compared as the string "True". Any other text, including an
                ' empty one, ends the call with False.
                If X_Nfse_Licenca <> "True" Then
                    MsgBox("Módulo [ NFS-e ] não Habilitado na Licença da Aplicação!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Function
                End If

                ' An entry whose label already shows a processed lot is never re-sent. The user
                ' may print the RPS, but both answers leave through Exit Function with False, and
                ' the empty branch is the No answer.
                If lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM SUCESSO") >= 0 Then
                    If MsgBox("NFS-e já encontra-se com Protocolo de Transmissão." & vbCr &
                              "Deseja Imprimir a RPS?", vbQuestion + vbYesNo + vbDefaultButton1, My.Application.Info.Title) = vbNo Then

                    Else

                        Relatorio_RPS()

                    End If

                    Exit Function

                Else
                    If Not geraNfseNegativo Then
                        ' Open receivables with a positive balance for this client lead to a
                        ' credit authorisation prompt. X_Autorizou_Credito is read after the
                        ' authorisation form returns. True jumps to the label just below, which
                        ' only continues to the limit check; a refusal or a No answer returns
                        ' False.
                        If X_Exibir_Pendecia_Financeira Then
                            If Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & Val(txt_Cliente.Text) & " AND VL_SALDO > 0", True, True, "") Then
                                If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo + vbDefaultButton1, My.Application.Info.Title) = vbYes Then
                                    frm_Chamou = Me.Name
                                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    If X_Autorizou_Credito Then
                                        GoTo EXECUTA_AUTORIZA_CREDITO
                                    Else
                                        Exit Function
                                    End If
                                Else
                                    Exit Function
                                End If
EXECUTA_AUTORIZA_CREDITO:
                            End If
                        End If

                        ' A failed credit-limit check uses the same prompt and authorisation form.
                        ' Authorising jumps to EXECUTA_AUTORIZA_CREDITO_2, which is where a
                        ' passing check arrives anyway. Negative mode bypasses both credit checks
                        ' and comes straight here.
                        If Not (Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text, "TBL_NOTAS_FATURAMENTO", OrigemPagamento.Faturamento, lbl_Cod.Text, "")) Then ' Verifica Limite de Credito
                            If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo + vbDefaultButton1, My.Application.Info.Title) = vbYes Then
                                frm_Chamou = Me.Name
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If X_Autorizou_Credito Then
                                    GoTo EXECUTA_AUTORIZA_CREDITO_2
                                Else
                                    Exit Function
                                End If
                            Else
                                Exit Function
                            End If

                        End If
                    End If

EXECUTA_AUTORIZA_CREDITO_2:

                    ' Localizar reloads the entry before the observation text is built and the lot
                    ' number is assigned, so those steps work on current data.
                    Localizar()

                    Call Lei_Transparencia_Servicos(Me,
                                                    txt_OBS.Text,
                                                    txt_Codigo.Text,
                                                    1)

                    ' Recordset
                    Dim TbParam As New ADODB.Recordset

                    TbParam.ActiveConnection = CnBanco
                    TbParam.CursorLocation = CursorLocationEnum.adUseClient

                    ' Application.DoEvents lets the status bar repaint before the blocking
                    ' database calls that follow.
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Número do Lote NFS-e."
                    Application.DoEvents()

                    Dim Sql_Nfse As String

                    ' The lot counter is kept per series, company and branch. Normal mode reads it
                    ' from the series on the form; negative mode reads it from
                    ' Cod_Serie_Enviar_Dados_NFSE. ISNULL turns a counter that was never set into
                    ' 0, so the first lot of a series becomes 1.
                    If Not geraNfseNegativo Then
                        Sql_Nfse = String.Format(
                            "SELECT ISNULL(NR_LOTE_NFSE,0) AS NR_LOTE_NFSE " &
                            "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " &
                            "WHERE (CD_SERIE = {0}) AND (CD_EMPRESA = {1}) AND (CD_FILIAL = {2})",
                            Val(txt_SerieNF.Text),
                            Variaveis.Codigo_Empresa,
                            Val(ed_Filial.Text))
                    Else
                        Sql_Nfse = String.Format(
                           "SELECT ISNULL(NR_LOTE_NFSE,0) AS NR_LOTE_NFSE " &
                           "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " &
                           "WHERE (CD_SERIE = {0}) AND (CD_EMPRESA = {1}) AND (CD_FILIAL = {2})",
                           Val(Cod_Serie_Enviar_Dados_NFSE),
                           Variaveis.Codigo_Empresa,
                           Val(ed_Filial.Text))
                    End If

                    Abrir_RecordSet("Documento_NFSE", Me.Name, 0, TbParam, Sql_Nfse)

                    ' The entry and the series row both receive the value read plus one, in that
                    ' order. For example, a series holding 7 gives this entry lot 8 and leaves the
                    ' series at 8, so the next entry gets 9. The series row updated matches the
                    ' one that was read in each mode.
                    CnBanco.Execute(String.Format(
                        "UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                        "SET NR_LOTE_NFSE = {0} " &
                        "WHERE (CD_LANCAMENTO = {1})",
                        TbParam.Fields("NR_LOTE_NFSE").Value + 1,
                        lbl_Cod.Text))

                    If Not geraNfseNegativo Then
                        CnBanco.Execute(String.Format(
                            "UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " &
                            "SET NR_LOTE_NFSE = {0} " &
                            "WHERE (CD_SERIE = {1}) AND (CD_EMPRESA = {2}) AND (CD_FILIAL = {3})",
                            TbParam.Fields("NR_LOTE_NFSE").Value + 1,
                            Val(txt_SerieNF.Text),
                            Variaveis.Codigo_Empresa,
                            Val(ed_Filial.Text)))
                    Else
                        CnBanco.Execute(String.Format(
                            "UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " &
                            "SET NR_LOTE_NFSE = {0} " &
                            "WHERE (CD_SERIE = {1}) AND (CD_EMPRESA = {2}) AND (CD_FILIAL = {3})",
                            TbParam.Fields("NR_LOTE_NFSE").Value + 1,
                            Val(Cod_Serie_Enviar_Dados_NFSE),
                            Variaveis.Codigo_Empresa,
                            Val(ed_Filial.Text)))
                    End If

                    ' The recordset is closed only after both updates, because they read the
                    ' counter from its NR_LOTE_NFSE field.
                    TbParam.Close()

                    ' Documento
                    If Not geraNfseNegativo Then
                        ' Numbering differs by mode. After either call, the check below requires
                        ' ed_Documento to hold a number and ed_Status to be 2, otherwise the
                        ' process stops with False.
                        Documento_NotaFiscal(False, True)
                    Else
                        Documento_NotaFiscal_Numero_Enviar_NFSE()
                    End If

                End If

                ' The document is already numbered at this point, so this is the last gate before
                ' any transmission route is chosen. Or evaluates both operands, which means the
                ' status comparison runs even when the document text is not numeric.
                If Not IsNumeric(ed_Documento.Text) Or Not ed_Status.Text = 2 Then ' Aberto e Faturado Simplificado
                    MsgBox("Lançamento Atual ainda não foi Faturado. Processo não pode ser Realizado.", MsgBoxStyle.Exclamation,
                           My.Application.Info.Title)
                    Return False
                End If

                ' Codigo_Pesquisado holds the entry code so the record can be found again after
                ' the transmission writes to it.
                Codigo_Pesquisado = CLng(Me.lbl_Cod.Text) ' Para Pesquisar Após a Gravação

                ' With no NFS-e configuration, or with UtilizaApi set to Nao, the API services are
                ' skipped and the library or jalneMex routes are used.
                If IsNothing(_configuracaoNfse) OrElse _configuracaoNfse.UtilizaApi = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.ETipoApiNfse.Nao Then GoTo UtilizarOutroModulo

                frm_Principal.st_Status.Text = "Aguarde... Transmitindo Nfse."

                ' Values 1 and 4 share one service. Value 2 registers the invoice and then emits
                ' it. Value 3 first registers the client as service taker and then emits. Value 5
                ' is the only call made with Await. Any other value sends nothing but still goes
                ' on to Atualizar_Financeiro.
                Select Case _configuracaoNfse.UtilizaApi

                    Case 1, 4

                        Dim servico As New NfseIntegracaoServico(
                            RepositorioBaseEmpresarial.ObterInstancia,
                            Variaveis.Codigo_Empresa,
                            Variaveis.Codigo_Filial,
                            ObterCertificado())
                        servico.EmitirComConsulta(CInt(Me.txt_Codigo.Text))

                    Case 2

                        Dim notaFacil As New NotaFiscalEmissaoServico(
                            RepositorioBaseEmpresarial.ObterInstancia,
                            Variaveis.Codigo_Empresa,
                            Variaveis.Codigo_Filial,
                            _configuracaoNfse)
                        notaFacil.CadastrarNotaFiscal(CInt(Me.txt_Codigo.Text))
                        notaFacil.EmitirNotaFiscal(CInt(Me.txt_Codigo.Text))

                    Case 3

                        Dim tecnoSpeed As New TecnoSpeedServico(
                            RepositorioBaseEmpresarial.ObterInstancia,
                            Variaveis.Codigo_Empresa,
                            Variaveis.Codigo_Filial,
                            _contexto)
                        tecnoSpeed.CriarTecnoSpeedTomadorRequisicoes().CadastrarTomador(CInt(Me.txt_Cliente.Text))
                        tecnoSpeed.CriarTecnoSpeedNfseRequisicoes().EmitirNotaFiscal(CInt(Me.txt_Codigo.Text), False)

                    Case 5

                        Await New TalsaRoServico(
                            Variaveis.Codigo_Empresa,
                            Variaveis.Codigo_Filial).EmitirNotaServico(CInt(Me.txt_Codigo.Text), False)

                End Select

                ' Every API route goes straight to the financial update. The whole legacy flow of
                ' schemas, signing and polling below is skipped.
                GoTo Atualizar_Financeiro

UtilizarOutroModulo:

                ' Library route: the municipality code decides the NFSE instance, the
                ' configuration set and several special cases below. ObterNotaTransmitir builds
                ' the payload from the entry, and a Nothing result ends the call with False.
                If integracaoPE Then
                    Dim certificado = ObterCertificado()
                    Dim ufServico As Integer = ObterCodigoMunicipio(cdRaisMunicipio)
                    ' The municipality code is cast to the MunicipioNFSe enum. The configuration
                    ' is obtained for the Consulta service type with the provider in
                    ' Ds_Software_NFSE.
                    Dim nota As New NFSE(CType(ufServico, MunicipioNFSe), certificado, ambiente, ObterNotaConfiguracao(cdRaisMunicipio, TipoServicoNfseEnum.Consulta, Ds_Software_NFSE), False)
                    Dim transmitir = ObterNotaTransmitir(CInt(Me.lbl_Cod.Text), Ds_Software_NFSE, ufServico)
                    Dim notaGerada As Boolean = False, notaPassouDoLimiteDeTerca As Boolean = False

                    If transmitir Is Nothing Then
                        Return False
                    End If

                    ' For this municipality code the returned number is never trusted directly.
                    ' The success branch below always falls through to ConsultarNFSe.
                    If ufServico = 2910800 Then
                        notaPassouDoLimiteDeTerca = True
                    End If

                    ' The ISSQN taxation flag is True only when the lookup for this entry returns
                    ' the text "1"; any other value, including an empty one, gives False.
                    transmitir.UsaTributacaoISSQNNfse1 = If(BuscarUsoTributacaoISSQNNaturezaEstoque(CStr(Me.lbl_Cod.Text)) = "1", True, False)

                    Dim retorno = nota.Transmitir(transmitir)

                    ' A response with messages is handled as not authorised, with per-municipality
                    ' recovery. An empty message list is treated as success, and the number, lot
                    ' and verification code are read from the returned XML.
                    If retorno.Mensagens.Count > 0 Then

                        ' For this municipality a lot-reception response that carries a protocol
                        ' is stored with status 2. If the first message says the lot was not
                        ' processed and the user agrees, one consultation runs and the generic
                        ' failure message is suppressed. Mensagens has at least one entry here, so
                        ' FirstOrDefault is not Nothing.
                        If ufServico = 2307304 Then
                            If retorno.Xml.Contains("<RecepcionarLoteRpsResposta>") And retorno.Xml.Contains("<Protocolo>") Then
                                GravarProtocoloNfse(
                                    ObterConteudoTagXml(retorno.Xml, "<RecepcionarLoteRpsResposta>"),
                                    Me.lbl_Cod.Text, 2)
                            End If

                            If retorno.Mensagens.FirstOrDefault.Value.Contains("Lote não processado") _
                                AndAlso MsgBox(
                                    "Lote em processamento, deseja consultar novamente?",
                                    vbQuestion + vbYesNo,
                                    My.Application.Info.Title) _
                                    = vbYes Then

                                ConsultarNFSe(CInt(Me.lbl_Cod.Text), cdRaisMunicipio, ambiente, Ds_Software_NFSE, Nothing, 1)
                                gerarMensagemNfse = False
                            End If

                        End If

                        ' Blocks the calling thread for 45 seconds before reading the first
                        ' message. Only the message text "Gravando" triggers a consultation, which
                        ' passes the payload and asks for one attempt.
                        If cdRaisMunicipio = 3527108 Then 'ITU - SP
                            System.Threading.Thread.Sleep(45000)

                            If retorno.Mensagens.FirstOrDefault.Value = "Gravando" Then

                                Dim ok = ConsultarNFSe(CInt(Me.lbl_Cod.Text), cdRaisMunicipio, ambiente, Ds_Software_NFSE, transmitir, 1)
                                If ok Then
                                    MsgBox("NFS-e Gerada com Sucesso!", vbInformation, My.Application.Info.Title)
                                    gerarMensagemNfse = False
                                End If

                            End If
                        End If

                        ' ufServico is an Integer compared with a string, so the string is
                        ' converted for the comparison. Key E233 triggers a consultation and
                        ' suppresses the generic message; any other key sets gerarMensagemNfse to
                        ' True.
                        If ufServico = "1100205" Then
                            If retorno.Mensagens.Keys.Contains("E233") Then
                                gerarMensagemNfse = False
                                If ConsultarNFSe(CInt(Me.lbl_Cod.Text), cdRaisMunicipio, ambiente, Ds_Software_NFSE, Nothing, 1) Then
                                    MsgBox("NFS-e Gerada com Sucesso!", vbInformation, My.Application.Info.Title)
                                End If
                            Else
                                gerarMensagemNfse = True
                            End If
                        End If

                        ' gerarMensagemNfse is only assigned in the branches above and is not
                        ' reset in this method. For other municipalities its value comes from
                        ' earlier code. When it is shown, the message lists every returned pair as
                        ' "key - value".
                        If gerarMensagemNfse = True Then
                            MsgBox(String.Format("NFS-e não autorizada!{0}{1}", Environment.NewLine,
                                                 String.Join(Environment.NewLine,
                                                             retorno.Mensagens.Select(Function(d) String.Format("{0} - {1}", d.Key, d.Value)))), vbOKOnly + vbCritical,
                                   My.Application.Info.Title)
                        End If

                        ' The protocol and messages are recorded even on rejection. The same XML
                        ' is stored and written to disk again after this If block, so this outcome
                        ' saves it twice with identical content.
                        GravarProtocoloNfse(ufServico, ToLong(lbl_Cod.Text, 0), retorno.Protocolo, retorno.Mensagens)
                        GravarXML(ToLong(lbl_Cod.Text, 0), retorno.Xml)

                        If Not String.IsNullOrWhiteSpace(retorno.Xml) Then

                            If Not Directory.Exists(Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes")) Then
                                Directory.CreateDirectory(Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes"))
                            End If

                            ' The file name is built from the provider's CPF/CNPJ and the RPS
                            ' number. Each transmission of the same RPS overwrites the previous
                            ' lot file in NFSe\Lotes.
                            Using writer As New StreamWriter(Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes", $"rps_{transmitir.Prestador.CPFCNPJ}_{transmitir.Numero}_.xml"))
                                writer.Write(retorno.Xml)
                            End Using
                        End If

                    Else

                        ' For these municipality codes the NFS-e number and verification code are
                        ' read from the consultation XML instead of the reception XML. For
                        ' example, 4115200 is converted to "4115200", found in the list, and read
                        ' from XmlConsulta. The lot number, RPS date, document and link always
                        ' come from Xml.
                        Dim municipiosComConsulta As String() = {"4115200", "4209102", "4301602", "2927408"}
                        Dim numeroNfse As String = ObterNumeroRetornoNfse(If(Not municipiosComConsulta.Contains(CStr(ufServico)), retorno.Xml, retorno.XmlConsulta))
                        Dim numeroLote As String = ObterNumeroLote(retorno.Xml)
                        Dim codigoVerificacao As String = ObterCodigoVerificacao(If(Not municipiosComConsulta.Contains(CStr(ufServico)), retorno.Xml, retorno.XmlConsulta))
                        Dim dataRps As String = ObterDataRps(retorno.Xml)
                        Dim numeroDocumento As String = ObterNumeroDocumento(retorno.Xml, cdRaisMunicipio)
                        Dim linkNfse As String = ObterLinkNfse(retorno.Xml)

                        notaGerada = True

                        ' A detected error only counts for municipality 4115200. Elsewhere
                        ' VerificarErro has no effect on the choice below.
                        Dim possuiErro As Boolean = VerificarErro(retorno) AndAlso cdRaisMunicipio = 4115200

                        ' A missing number, the forced-consultation municipality or a counted
                        ' error sends the flow to ConsultarNFSe with the protocol and up to 10 as
                        ' the attempt argument. notaGerada then reflects that result instead of
                        ' the True set just above.
                        If String.IsNullOrWhiteSpace(numeroNfse) Or notaPassouDoLimiteDeTerca OrElse possuiErro Then
                            transmitir.Protocolo = retorno.Protocolo
                            notaGerada = ConsultarNFSe(CInt(Me.lbl_Cod.Text), cdRaisMunicipio, ambiente, Ds_Software_NFSE, transmitir, 10)
                        Else
                            ' The ? markers are bound by position: lot, number, protocol,
                            ' verification code and, when present, the link. Both dates are
                            ' written straight into the text from the RPS date, and status 4 is
                            ' fixed. With a blank link the column gets a literal NULL, only four
                            ' parameters are appended, and the count still matches.
                            Dim sql As New StringBuilder()
                            sql.AppendLine("UPDATE TBL_NOTAS_FATURAMENTO")
                            sql.AppendLine("    SET NR_LOTE_NFSE = ?,")
                            sql.AppendLine("    NR_NUMERO_NFSE = ?,")
                            sql.AppendLine("    NR_PROTOCOLO_NFSE = ?,")
                            sql.AppendLine(String.Format("    DT_PROTOCOLO_NFSE = {0},", FormatStandardDateTime(dataRps)))
                            sql.AppendLine(String.Format("    DT_EMISSAO_NFSE = {0},", FormatStandardDateTime(dataRps)))
                            sql.AppendLine("    CD_STATUS_NFSE = 4,")
                            sql.AppendLine("    DS_VERIFICACAO_NFSE = ?,")
                            sql.AppendLine(String.Format("    DS_LINK_IMPRESSAO_RPS_NFSE = {0}", IIf(String.IsNullOrWhiteSpace(linkNfse), "NULL", "?")))
                            sql.AppendLine(String.Format(" WHERE CD_LANCAMENTO = {0}", lbl_Cod.Text))

                            Dim comandoNfse As New ADODB.Command
                            comandoNfse.ActiveConnection = CnBanco
                            comandoNfse.CommandType = CommandTypeEnum.adCmdText
                            comandoNfse.CommandText = sql.ToString()

                            ' An empty lot number is stored as "0". The document number from the
                            ' XML is preferred, and the NFS-e number is used when it is blank.
                            ' AdicionarParametroTexto also turns Nothing into an empty string.
                            AdicionarParametroTexto(comandoNfse, If(numeroLote = "", "0", numeroLote))
                            AdicionarParametroTexto(comandoNfse, If(String.IsNullOrWhiteSpace(numeroDocumento), numeroNfse, numeroDocumento))
                            AdicionarParametroTexto(comandoNfse, retorno.Protocolo)
                            AdicionarParametroTexto(comandoNfse, codigoVerificacao)
                            If Not String.IsNullOrWhiteSpace(linkNfse) Then
                                AdicionarParametroTexto(comandoNfse, linkNfse)
                            End If

                            comandoNfse.Execute()
                        End If

                        If notaGerada Then
                            MsgBox("NFS-e Gerada com Sucesso!", vbInformation, My.Application.Info.Title)
                        End If

                    End If

                    ' Runs for both outcomes, so the stored XML and the lot file always hold the
                    ' last response, even an empty one for the database.
                    GravarXML(CLng(lbl_Cod.Text), retorno.Xml)

                    If Not String.IsNullOrWhiteSpace(retorno.Xml) Then

                        If Not Directory.Exists(Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes")) Then
                            Directory.CreateDirectory(Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes"))
                        End If

                        Using writer As New StreamWriter(Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes", $"rps_{transmitir.Prestador.CPFCNPJ}_{transmitir.Numero}_.xml"))
                            writer.Write(retorno.Xml)
                        End Using
                    End If

                    Loading_Fim(False)

                    ' The library route ends at the financial update, like the API route. The
                    ' jalneMex code below is reached only when neither route applied.
                    GoTo Atualizar_Financeiro
                End If

                'NFS-e - Integração com o Aplicativo Upload_Arquivos_NFSe
                Dim vWsNFSe As New jalneMex.Conexao

                ' The jalneMex connection object is given the main form's status bar, error
                ' provider, menu images and database connections, plus the company, branch and
                ' user codes and the proxy. The nfse object below is constructed with it, so
                ' everything must be set before that constructor runs.
                vWsNFSe.Ds_Usuario = frm_Principal.st_Usuario.Text
                vWsNFSe.Ds_Periodo = frm_Principal.st_Periodo.Text
                vWsNFSe.Ds_UF = frm_Principal.st_UF.Text

                vWsNFSe.st_Status_Principal = frm_Principal.st_Status

                vWsNFSe.Tag_Exportacao = ""

                vWsNFSe.frm_Pai_Principal = frm_Principal

                'Enviar CnBanco e CnBanco_Log para Conexão no Aplicativo Upload_Arquivos
                vWsNFSe.CnBanco_Principal = CnBanco
                vWsNFSe.CnBanco_Log_Principal = CnBanco_Log
                vWsNFSe.X_Database_Log_Principal = X_Database_Log

                vWsNFSe.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
                vWsNFSe.Codigo_Filial_Principal = Variaveis.Codigo_Filial
                vWsNFSe.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario

                vWsNFSe.ErrorProvider_Principal = frm_Principal.ErrorProvider

                vWsNFSe.img_Menus_Principal = frm_Principal.img_Menus
                vWsNFSe.sta_Menu_Principal = frm_Principal.sta_Menu

                vWsNFSe.Proxy_Principal = Get_Proxy()

                vWsNFSe.X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE_Principal = X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE

                Dim Obj_Nfes As New jalneMex.nfse(vWsNFSe)

                ' The document and entry codes are set before any provider call, because the XML
                ' builders and web-service calls below identify the entry through Obj_Nfes.
                Obj_Nfes.Nr_Documento = ed_Documento.Text

                Obj_Nfes.Cod_Lancamento = lbl_Cod.Text

                ' These providers are handled only through the RPS export menu, and the call
                ' returns False here. For "PRÓPRIO DO MUNICÍPIO", Cod_Rais_Municipio must be one
                ' of the second list, whose empty case continues. The first list and any other
                ' code stop with a message.
                Select Case Ds_Software_NFSE

                    Case "CONAM", "IPM", "NOTABLU", "MODERNA"

                        MsgBox("NFS-e deve ser Gerada Através do [ Menu Arquivos / Exportar RPS NFS-e ] de Acordo com o Módulo NFS-e Configurado no Cadastro da Filial.!", vbOKOnly + vbExclamation, My.Application.Info.Title)

                        Exit Function

                    Case "PRÓPRIO DO MUNICÍPIO"

                        Dim Municipios_Notas As String = Obj_Nfes.Cod_Rais_Municipio

                        Select Case Municipios_Notas

                            Case "4300406", "4304705", "4205407", "4209102", "3136702"

                                MsgBox("NFS-e deve ser Gerada Através do [ Menu Arquivos / Exportar RPS NFS-e ] de Acordo com o Módulo NFS-e Configurado no Cadastro da Filial.!", vbOKOnly + vbExclamation, My.Application.Info.Title)

                                Exit Function

                            Case "3506508", "4307005", "4108304", "5208707", "4115200", "2408102",
                                 "3534401", "3534708", "2611606", "2927408", "1600600", "4318705",
                                 "3205002", "3550308", "2504009"

                            Case Else

                                MsgBox("NFS-e não Disponível para o Município Atual.!", vbOKOnly + vbExclamation, My.Application.Info.Title)

                                Exit Function

                        End Select

                End Select

                ' A lot that was previously rejected or left unprocessed prompts a situation
                ' check. Answering Yes queries it, offers the RPS when the label now reads as
                ' processed, and always returns False. Answering No carries on and transmits
                ' again.
                If lbl_RPS.ToString.IndexOf("LOTE NFS-e NÃO PROCESSADO.") >= 0 Or
                    lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM ERRO.") >= 0 Then

                    If MsgBox("A nota já possui um protocolo associado." & vbCr &
                              "Recomenda-se consultar a situação da nota" & vbCr &
                              "antes de tentar transmiti-la novamente." & vbCr &
                              "Deseja consultar a situação da nota?", vbQuestion + vbYesNo, My.Application.Info.Title
                          ) = vbYes Then
                        If Consulta_Situacao_Lote_NFSE_WS() Then
                            If lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM SUCESSO") >= 0 Then
                                If MsgBox("NFS-e já encontra-se com Protocolo de Transmissão." & vbCr &
                                    "Deseja Imprimir a RPS?", vbQuestion + vbYesNo + vbDefaultButton1, My.Application.Info.Title) = vbNo Then
                                Else
                                    Relatorio_RPS()
                                End If
                            End If
                        End If

                        Exit Function

                    End If

                End If

                ' Every provider except these three signs with a certificate. Ds_Nome_Certificado
                ' is kept across calls, and the selection dialog in Busca_Nome_X509 only opens
                ' when it is blank. Cancelling that dialog, or any other blank result, ends the
                ' call.
                If Funcoes.Contains(Ds_Software_NFSE, New String() {"SIGISS", "SIMPLISS", "AGILI BLUE - CORE"}) = False Then

                    If Trim(Ds_Nome_Certificado) = "" Then

                        Ds_Nome_Certificado = Obj_Nfes.Busca_Nome_X509()

                        If Trim(Ds_Nome_Certificado) = "" Then Exit Function

                    End If

                    Obj_Nfes.Ds_Nome_Certificado = Ds_Nome_Certificado

                End If

                Obj_Nfes.Ambiente_NFSE()

                'Schema
                frm_Principal.st_Status.Text = "Aguarde... Buscando Schema NFS-e."
                Application.DoEvents()

                Dim ex As String = ""
                Dim id As String = ""
                Dim id2 As String = ""

                ' id is read afterwards as the reception schema file name. A failed lookup or a
                ' blank name stops before any XML is generated.
                If Not Obj_Nfes.WebService("RecepcionarLoteRps", id, ex, True) Then

                    Exit Function

                End If

                If Trim(id) = "" Then
                    MsgBox("Arquivo de Schema XSD não Configurado para Envio de NFS-e.", vbExclamation, My.Application.Info.Title)
                    Exit Function
                End If

                ' id2 names the schema subfolder. For example, "GINFES-FORTALEZA" maps to
                ' "Ginfes", so the reception schema path becomes NFSe\Schemas\Ginfes\<id>.xsd. A
                ' provider or municipality without a case leaves id2 empty and gives
                ' NFSe\Schemas\\<id>.xsd.
                Select Case Ds_Software_NFSE

                    Case "ABACO" : id2 = "ABACO"

                    Case "ABASE" : id2 = "ABASE"

                    Case "AGILI" : id2 = "AGILI"

                    Case "AGILI BLUE" : id2 = "AGILI BLUE"

                    Case "AGILI BLUE - CORE" : id2 = "AGILI BLUE - CORE"

                    Case "BOA-NOTA" : id2 = "BoaNota"

                    Case "DBSELLER" : id2 = "DBSELLER"

                    Case "DSFNET" : id2 = "DSFNET"

                    Case "DUETO" : id2 = "DUETO"

                    Case "EQUIPLANO" : id2 = "EQUIPLANO"

                    Case "E-TRANSPARENCIA" : id2 = "E-TRANSPARENCIA"

                    Case "FINTELISS" : id2 = "FIntelISS"

                    Case "FLY-NOTA" : id2 = "FlyNota"

                    Case "GINFES", "GINFES-FORTALEZA" : id2 = "Ginfes"

                    Case "GOVBR" : id2 = "GOVBR"

                    Case "INFISC" : id2 = "INFISC"

                    Case "ISISS" : id2 = "ISISS"

                    Case "ISSINTEL" : id2 = "IssIntel"

                    Case "ISSNET" : id2 = "IssNet"

                    Case "MODERNA" : id2 = "MODERNA"

                    Case "NOTACONTROL" : id2 = "NotaControl"

                    Case "NOTA LEGAL", "BHSISS" : id2 = "NotaLegal"

                    Case "PUBLICA" : id2 = "PUBLICA"

                    Case "SIMPLISS" : id2 = "SIMPLISS"

                    Case "WEBISS" : id2 = "WebIss"

                    Case "SIGISS" : id2 = "SIGISS"

                    Case "THEMA" : id2 = "THEMA"

                    Case "ELOTECH" : id2 = "ELOTECH"

                    Case "FISS-LEX" : id2 = "FISS-LEX"

                    Case "GOV-DIGITAL" : id2 = "GOV-DIGITAL"

                    Case "PRÓPRIO DO MUNICÍPIO"

                        Dim Municipios_Notas As String = Obj_Nfes.Cod_Rais_Municipio

                        Select Case Municipios_Notas

                            Case "3506508" : id2 = "Birigui_SP"

                            Case "4307005" : id2 = "Erechim_RS"

                            Case "4108304" : id2 = "Foz_Iguacu_PR"

                            Case "5208707" : id2 = "Goiania_GO"

                            Case "3136702" : id2 = "Juiz_Fora_MG"

                            Case "4115200" : id2 = "Maringa_PR"

                            Case "2408102" : id2 = "Natal_RN"

                            Case "3534401" : id2 = "Osasco_SP"

                            Case "3534708" : id2 = "Ourinhos_SP"

                            Case "2611606" : id2 = "Recife_PE"

                            Case "2927408" : id2 = "Salvador_BA"

                            Case "1600600" : id2 = "Santana_AP"

                            Case "4318705" : id2 = "Sao_Leopoldo_RS"

                            Case "3205002" : id2 = "Serra_ES"

                            Case "3550308" : id2 = "Sao_Paulo_SP"

                        End Select

                End Select

                ' CNPJ da Empresa
                frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Empresa."
                Application.DoEvents()

                ' The branch's CPF/CNPJ is stripped of dots, slashes and hyphens because it
                ' becomes part of every generated file name. For example, 11.222.333/0001-44
                ' becomes 11222333000144.
                Dim _nr_cpfcnpj As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name,
                    "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS",
                    "CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

                _nr_cpfcnpj = Replace(_nr_cpfcnpj, ".", "")
                _nr_cpfcnpj = Replace(_nr_cpfcnpj, "/", "")
                _nr_cpfcnpj = Replace(_nr_cpfcnpj, "-", "")

                'Consulta da Situação do Lote
                If ed_NrProtocoloNFE.Text <> "" Then

                    ' Consulta o Lote
                    Select Case Ds_Software_NFSE

                        ' Only these two providers re-check an existing protocol here. Yes runs a
                        ' situation query and then a lot query, each with its own schema lookup
                        ' and validation of NFSe\consSitNFSe.xml, then reloads the entry and
                        ' returns False. No falls through to a new transmission.
                        Case "FLY-NOTA", "DSFNET"

                            If _
                                MsgBox(
                                    String.Format("A nota já possui um protocolo associado.{0}Recomenda-se consultar a situação da nota antes de tentar transmiti-la novamente.{1}Deseja consultar a situação da nota?",
                                                  Environment.NewLine, Environment.NewLine),
                                    vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                                'LOTE RPS

                                If Not Obj_Nfes.WebService("ConsultarSituacaoLoteRps", ws_XML_Tipo, ws_XML_Schema, True) Then

                                    MessageBox.Show("Não foi possível consultar a situação da nota.", My.Application.Info.Title,
                                                    MessageBoxButtons.OK, MessageBoxIcon.Error)

                                    Exit Function

                                Else
                                    If String.IsNullOrWhiteSpace(ws_XML_Tipo) Then
                                        MessageBox.Show("Arquivo de Schema XSD para consulta NFS-e não configurado.", My.Application.Info.Title,
                                                   MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Exit Function
                                    End If

                                    Obj_Nfes.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                    If _
                                        Obj_Nfes.ValidaXml("" & My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                           "" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 &
                                                           "\" & ws_XML_Tipo & ".xsd", Ds_Software_NFSE, 0) = False Then

                                        Exit Function

                                    End If

                                    Obj_Nfes.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text,
                                                                 ws_XML_Schema, 0)

                                End If

                                'LOTE RPS

                                If Not Obj_Nfes.WebService("ConsultarLoteRps", ws_XML_Tipo, ws_XML_Schema, True) Then

                                    MessageBox.Show("Não foi possível consultar o lote da nota.", My.Application.Info.Title,
                                                    MessageBoxButtons.OK, MessageBoxIcon.Error)

                                    Exit Function

                                Else
                                    If String.IsNullOrWhiteSpace(ws_XML_Tipo) Then
                                        MessageBox.Show("Arquivo de Schema XSD para consulta NFS-e não configurado.", My.Application.Info.Title,
                                                       MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Exit Function
                                    End If

                                    Obj_Nfes.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                    If _
                                        Obj_Nfes.ValidaXml("" & My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                           "" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 &
                                                           "\" & ws_XML_Tipo & ".xsd", Ds_Software_NFSE, 0) = False Then
                                        Exit Function
                                    End If

                                    Obj_Nfes.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text,
                                                             ws_XML_Schema, 0)

                                End If

                                Call Localizar()

                                Exit Function

                            End If

                    End Select

                End If

                'Schema
                Select Case Ds_Software_NFSE

                    ' These providers skip the schema file existence check and jump to
                    ' Continua_Envio. For them the later steps either skip validation or validate
                    ' the unsigned file.
                    Case "CONSIST e.ISS", "IPM WS"

                        GoTo Continua_Envio

                    Case "E-TRANSPARENCIA", "ISS ONLINE", "GOVERNA"

                        GoTo Continua_Envio

                    Case "MGM", "GIAP"

                        GoTo Continua_Envio

                End Select

                ' The file checked is the reception schema, built from the folder in id2 and the
                ' name in id, as used by the validations below.
                If Not File.Exists("" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 & "\" & id & ".xsd") Then
                    MsgBox("Arquivo de Schema XSD não Existe para Envio de NFS-e.", vbExclamation, My.Application.Info.Title)
                    Exit Function
                End If

Continua_Envio:

                Select Case Ds_Software_NFSE

                    ' A blank or unconfigured provider stops here, before any XML is built or
                    ' sent.
                    Case "NÃO CONFIGURADO",
                         ""
                        MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", vbExclamation,
                               My.Application.Info.Title)
                        Exit Function

                End Select

                Select Case Ds_Software_NFSE

                    ' CONSIST e.ISS first generates and sends a validation RPS for document "1". A
                    ' False result from that send stops the flow before the real RPS is built.
                    Case "CONSIST e.ISS"

                        Obj_Nfes.XML_VALIDA_RPS_NFE(CInt(lbl_Cod.Text), "1", Ds_Software_NFSE, _nr_cpfcnpj)

                        If Obj_Nfes.WS_Enviar_Validacao_NFE(Ds_Nome_Certificado, Ds_Software_NFSE, "1", ex, _nr_cpfcnpj, 0) = _
                                False _
                        Then

                            Exit Function

                        End If

                End Select

                If Not IsNumeric(ed_Documento.Text) Or Not ed_Status.Text = 2 Then

                    Obj_Nfes.XML_RPS(CInt(lbl_Cod.Text), "1", Ds_Software_NFSE, _nr_cpfcnpj, Ds_Nome_Certificado, Obj_Nfes.Cod_Rais_Municipio)

                    Select Case Ds_Software_NFSE

                        Case "ABASE"

                            If _
                                Not _
                                Obj_Nfes.ValidaXml(
                                    "" & My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & _nr_cpfcnpj &
                                    "_1_.xml",
                                    "" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 & "\" & id &
                                    ".xsd", Ds_Software_NFSE, 0) Then

                                Obj_Nfes.Grava_XML_DataBase(lbl_Cod.Text, CStr(ed_Documento.Text),
                                                           "" & My.Application.Info.DirectoryPath &
                                                           "\NFSe\Validacao\rps_" & _nr_cpfcnpj & "_" & CStr(ed_Documento.Text) & "_.xml")

                                Exit Function

                            End If

                        Case "CONSIST e.ISS", "IPM WS"

                            Obj_Nfes.Grava_XML_DataBase(lbl_Cod.Text, CStr(ed_Documento.Text),
                                                       "" & My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & _nr_cpfcnpj & "_" & CStr(ed_Documento.Text) & "_.xml")

                        Case "E-TRANSPARENCIA", "ISS ONLINE", "GOVERNA"

                            Obj_Nfes.Grava_XML_DataBase(lbl_Cod.Text, CStr(ed_Documento.Text),
                                                       "" & My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & _nr_cpfcnpj & "_" & CStr(ed_Documento.Text) & "_.xml")

                        Case "SIMPLISS"

                            If _
                                Obj_Nfes.ValidaXml(String.Format("{0}\NFSe\Geradas\rps_{1}_{2}_.xml",
                                                                 My.Application.Info.DirectoryPath, _nr_cpfcnpj,
                                                                 ed_Documento.Text),
                                                   String.Format("{0}\NFSe\Schemas\{1}\{2}.xsd",
                                                                 My.Application.Info.DirectoryPath, id2, id),
                                                   Ds_Software_NFSE, 0) = False _
                            Then
                                Exit Function
                            End If

                        Case Else

                            If _
                                Obj_Nfes.Assinar_XML("1",
                                                    "" & My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & _nr_cpfcnpj & "_1_.xml",
                                                    Ds_Nome_Certificado,
                                                    "Validacao", "Id", 0, _nr_cpfcnpj) <> "" Then

                                Select Case Ds_Software_NFSE

                                    Case "AGILI",
                                         "AGILI BLUE",
                                         "BOA-NOTA",
                                         "DBSELLER",
                                         "DSFNET",
                                         "DUETO",
                                         "EQUIPLANO",
                                         "FINTELISS",
                                         "FLY-NOTA",
                                         "GINFES",
                                         "INFISC",
                                         "ISISS",
                                         "ISSINTEL",
                                         "ISSNET",
                                         "MODERNA",
                                         "NOTACONTROL-ABRASF",
                                         "NOTA LEGAL",
                                         "PUBLICA",
                                         "WEBISS", "SIGISS",
                                         "GOV-DIGITAL", "BHSISS",
                                         "GINFES-FORTALEZA"

                                        If _
                                            Not _
                                            Obj_Nfes.ValidaXml(
                                                "" & My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & _nr_cpfcnpj &
                                                "_1_.xml",
                                                "" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 & "\" & id &
                                                ".xsd", Ds_Software_NFSE, 0) Then

                                            Obj_Nfes.Grava_XML_DataBase(lbl_Cod.Text, CStr(ed_Documento.Text),
                                                                       "" & My.Application.Info.DirectoryPath &
                                                                       "\NFSe\Validacao\rps_" & _nr_cpfcnpj & "_" & CStr(ed_Documento.Text) & "_.xml")

                                            Exit Function

                                        End If

                                    Case "PRÓPRIO DO MUNICÍPIO"

                                        Select Case Obj_Nfes.Cod_Rais_Municipio

                                            Case "3506508", "3534708", "3205002"

                                                GoTo Verifica_Validacao

                                            Case Else

                                                If _
                                                    Not _
                                                    Obj_Nfes.ValidaXml(
                                                        "" & My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" &
                                                        _nr_cpfcnpj & "_1_.xml",
                                                        "" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 &
                                                        "\" & id & ".xsd", Ds_Software_NFSE, 0) Then

                                                    Obj_Nfes.Grava_XML_DataBase(lbl_Cod.Text, CStr(ed_Documento.Text),
                                                                               "" & My.Application.Info.DirectoryPath &
                                                                               "\NFSe\Validacao\rps_" & _nr_cpfcnpj & "_" & CStr(ed_Documento.Text) &
                                                                               "_.xml")

                                                    Exit Function

                                                End If

                                        End Select

                                    Case "NOTACONTROL"

                                        Obj_Nfes.Grava_XML_DataBase(lbl_Cod.Text, CStr(ed_Documento.Text),
                                                                   "" & My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & _nr_cpfcnpj & "_" & CStr(ed_Documento.Text) & "_.xml")

                                End Select

                            End If

Verifica_Validacao:

                    End Select

                End If

                If Trim(Ds_Software_NFSE) = "" Then
                    MsgBox("Software Validador da NFS-e não Configurado!" & vbCrLf &
                           "Verifique o Cadastro da Filial.", vbExclamation, My.Application.Info.Title)
                    Exit Function
                End If

                ' MGM generates no XML here and goes straight to Transmitir. Every other provider
                ' builds the RPS under NFSe\Geradas with the real document number; some store it
                ' unsigned and others sign it into NFSe\Assinadas, validate it and store it.
                If Ds_Software_NFSE <> "MGM" Then

                    Obj_Nfes.XML_RPS(CInt(lbl_Cod.Text), CStr(ed_Documento.Text), Ds_Software_NFSE, _nr_cpfcnpj,
                                      Ds_Nome_Certificado, Obj_Nfes.Cod_Rais_Municipio)

                    Select Case Ds_Software_NFSE

                        ' These providers store the unsigned generated file and transmit it
                        ' without schema validation or signing.
                        Case "CONSIST e.ISS", "IPM WS"

                            Obj_Nfes.Grava_XML_DataBase(lbl_Cod.Text, CStr(ed_Documento.Text),
                                                       My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" &
                                                        _nr_cpfcnpj & "_" & CStr(ed_Documento.Text) & "_.xml")

                            GoTo Transmitir

                        Case "E-TRANSPARENCIA", "ISS ONLINE", "GOVERNA", "SIGISS"

                            Obj_Nfes.Grava_XML_DataBase(lbl_Cod.Text, CStr(ed_Documento.Text),
                                                       My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" &
                                                        _nr_cpfcnpj & "_" & CStr(ed_Documento.Text) & "_.xml")

                            GoTo Transmitir

                        ' SIMPLISS validates the unsigned generated file against the reception
                        ' schema. It is stored and sent only if validation passes.
                        Case "SIMPLISS"

                            If _
                                Obj_Nfes.ValidaXml(String.Format("{0}\NFSe\Geradas\rps_{1}_{2}_.xml",
                                                                 My.Application.Info.DirectoryPath, _nr_cpfcnpj,
                                                                 ed_Documento.Text),
                                                   String.Format("{0}\NFSe\Schemas\{1}\{2}.xsd",
                                                                 My.Application.Info.DirectoryPath, id2, id), Ds_Software_NFSE, 0) = False _
                            Then
                                Exit Function

                            End If

                            Obj_Nfes.Grava_XML_DataBase(lbl_Cod.Text, CStr(ed_Documento.Text),
                                                       My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" &
                                                        _nr_cpfcnpj & "_" & CStr(ed_Documento.Text) & "_.xml")

                            GoTo Transmitir

                        Case Else

                            ' A non-empty return from Assinar_XML is treated as success. An empty
                            ' return skips validation and storage but still falls through to
                            ' Transmitir.
                            If _
                                Obj_Nfes.Assinar_XML(CStr(ed_Documento.Text),
                                                    "" & My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" &
                                                     _nr_cpfcnpj & "_" & CStr(ed_Documento.Text) & "_.xml",
                                                     Ds_Nome_Certificado, "Assinadas", "Id", 0, _nr_cpfcnpj) <> "" Then

                                Select Case Ds_Software_NFSE

                                    Case "ABACO",
                                         "ABASE",
                                         "AGILI",
                                         "AGILI BLUE",
                                         "BOA-NOTA",
                                         "DBSELLER",
                                         "DSFNET",
                                         "DUETO",
                                         "EQUIPLANO",
                                         "FINTELISS",
                                         "FLY-NOTA",
                                         "GINFES",
                                         "INFISC",
                                         "ISISS",
                                         "ISSINTEL",
                                         "ISSNET",
                                         "MODERNA",
                                         "NOTACONTROL-ABRASF",
                                         "NOTA LEGAL",
                                         "PUBLICA",
                                         "WEBISS", "THEMA",
                                         "ELOTECH", "FISS-LEX",
                                         "GOV-DIGITAL", "BHSISS",
                                         "GINFES-FORTALEZA"

                                        ' A signed file that fails its schema check ends the call
                                        ' before storage and before sending. Only a file that
                                        ' passes is stored with Grava_XML_DataBase.
                                        If _
                                            Not _
                                            Obj_Nfes.ValidaXml(
                                                "" & My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & _nr_cpfcnpj &
                                                "_" & CStr(ed_Documento.Text) & "_.xml",
                                                "" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 & "\" & id &
                                                ".xsd", Ds_Software_NFSE, 0) Then Exit Function

                                        Obj_Nfes.Grava_XML_DataBase(lbl_Cod.Text, CStr(ed_Documento.Text),
                                                                   "" & My.Application.Info.DirectoryPath &
                                                                   "\NFSe\Assinadas\rps_" & _nr_cpfcnpj & "_" &
                                                                   CStr(ed_Documento.Text) & "_.xml")

                                    Case "PRÓPRIO DO MUNICÍPIO"

                                        Select Case Obj_Nfes.Cod_Rais_Municipio

                                            ' These three municipalities are sent without
                                            ' validating or storing the signed file.
                                            Case "3506508", "3534708", "3205002"

                                                GoTo Transmitir

                                            Case Else

                                                If _
                                                    Not _
                                                    Obj_Nfes.ValidaXml(
                                                        "" & My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" &
                                                        _nr_cpfcnpj & "_" & CStr(ed_Documento.Text) & "_.xml",
                                                        "" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 &
                                                        "\" & id & ".xsd", Ds_Software_NFSE, 0) Then Exit Function

                                                Obj_Nfes.Grava_XML_DataBase(lbl_Cod.Text, CStr(ed_Documento.Text),
                                                                           "" & My.Application.Info.DirectoryPath &
                                                                           "\NFSe\Assinadas\rps_" & _nr_cpfcnpj & "_" &
                                                                           CStr(ed_Documento.Text) & "_.xml")

                                        End Select

                                    ' NOTACONTROL stores the signed file without schema
                                    ' validation. It is a separate case from "NOTACONTROL-ABRASF",
                                    ' which is validated above.
                                    Case "NOTACONTROL"

                                        Obj_Nfes.Grava_XML_DataBase(lbl_Cod.Text, CStr(ed_Documento.Text),
                                                                   "" & My.Application.Info.DirectoryPath &
                                                                   "\NFSe\Assinadas\rps_" & _nr_cpfcnpj & "_" &
                                                                   CStr(ed_Documento.Text) & "_.xml")

                                End Select

                            End If

                    End Select

                End If

Transmitir:

                'Meio de transmissão

                Loading_Inicia(False)

                'Enviar
                Obj_Nfes.WS_Enviar(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, ex, _nr_cpfcnpj, 0)

                ' The entry is reloaded after sending so the protocol checks below see what
                ' WS_Enviar recorded.
                Call Localizar()

                ' This list covers the providers that are polled after sending; MGM has its own
                ' case below. A provider in neither list gets no follow-up after WS_Enviar and
                ' goes directly to the financial update.
                Select Case Ds_Software_NFSE

                    Case "ABACO",
                         "ABASE",
                         "AGILI",
                         "AGILI BLUE",
                         "AGILI BLUE - CORE",
                         "BOA-NOTA",
                         "CONSIST e.ISS",
                         "DBSELLER",
                         "DSFNET",
                         "DUETO",
                         "EQUIPLANO",
                         "E-TRANSPARENCIA",
                         "FINTELISS",
                         "FLY-NOTA",
                         "GINFES",
                         "GOVBR",
                         "INFISC",
                         "GOVERNA",
                         "ISISS",
                         "ISSINTEL",
                         "ISSNET",
                         "ISS ONLINE",
                         "MODERNA",
                         "NOTA LEGAL",
                         "PUBLICA",
                         "PRÓPRIO DO MUNICÍPIO",
                         "SIMPLISS",
                         "WEBISS",
                         "SIGISS",
                         "THEMA",
                         "ELOTECH",
                         "FISS-LEX",
                         "GOV-DIGITAL",
                         "BHSISS",
                         "GINFES-FORTALEZA"

                        Select Case Ds_Software_NFSE

                            ' ISS ONLINE and GOVERNA do no pre-check. E-TRANSPARENCIA queries the
                            ' lot only when the protocol box is filled.
                            Case "ISS ONLINE", "GOVERNA"

                            Case "E-TRANSPARENCIA"

                                If Trim(ed_NrProtocoloNFE.Text) <> "" Then

                                    ' Consulta o Lote
                                    Obj_Nfes.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)
                                    Obj_Nfes.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, ex, 0)

                                End If

                            ' From here on id holds the consultation schema name instead of the
                            ' reception one. Every later schema path is built from this new value.
                            Case Else

                                ' LOTE RPS
                                Dim servico As String = "ConsultarSituacaoLoteRps"

                                ' AGILI BLUE is queried by RPS, so its consultation schema is
                                ' looked up under that service name.
                                If Ds_Software_NFSE = "AGILI BLUE" Then
                                    servico = "ConsultarNFSePorRps"
                                End If

                                If Not Obj_Nfes.WebService(servico, id, ex, True) Then

                                    Loading_Fim(False)
                                    Exit Function

                                Else

                                    If Ds_Software_NFSE <> "CONSIST e.ISS" Then
                                        If Trim(id) = "" Then
                                            MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", MsgBoxStyle.Exclamation,
                                                   My.Application.Info.Title)
                                            Loading_Fim(False)
                                            Exit Function
                                        End If
                                        ' Municipality 4104808 skips the file existence test,
                                        ' although a blank schema name still stops the flow.
                                        If Obj_Nfes.Cod_Rais_Municipio <> "4104808" Then
                                            If Not File.Exists("" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 & "\" & id & ".xsd") Then
                                                MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Existe.", MsgBoxStyle.Exclamation,
                                                       My.Application.Info.Title)
                                                Loading_Fim(False)
                                                Exit Function
                                            End If
                                        End If

                                    End If

                                    Call Localizar()

                                    ' A NULL protocol after reloading means the send recorded
                                    ' none. Polling stops, and the financial update is skipped as
                                    ' well.
                                    If IsDBNull(TbNotaFaturamento.Fields.Item("NR_PROTOCOLO_NFSE").Value) Then

                                        Loading_Fim(False)

                                        Exit Function

                                    End If
                                End If

                        End Select

                        ' E-TRANSPARENCIA and the listed municipalities are not polled at all
                        ' after sending. They continue to the financial update as soon as the
                        ' block above finishes.
                        Dim _bool_Verifica As Boolean = True

                        Select Case Ds_Software_NFSE

                            Case "E-TRANSPARENCIA"

                                _bool_Verifica = False

                            Case "PRÓPRIO DO MUNICÍPIO"

                                Select Case Obj_Nfes.Cod_Rais_Municipio

                                    Case "3506508", "4307005", "3136702", "3534401", "3534708", "1600600",
                                         "3205002"

                                        _bool_Verifica = False

                                End Select

                        End Select

                        If _bool_Verifica = True Then

                            Loading_Inicia(False)

                            ' These sleeps block the thread before the first poll. GINFES waits 40
                            ' seconds, ISSNET 50, ABACO and INFISC 5, BOA-NOTA 25, and the NOTA
                            ' LEGAL group none. WEBISS waits 40 here, 40 more before the situation
                            ' query and 40 before the lot query, 120 seconds in total.
                            Select Case Ds_Software_NFSE

                                Case "CONSIST e.ISS", "DSFNET", "GOVBR",
                                     "MODERNA",
                                     "PRÓPRIO DO MUNICÍPIO",
                                     "SIMPLISS"

                                    Thread.Sleep(30000)

                                Case "GINFES", "WEBISS",
                                     "GINFES-FORTALEZA"

                                    Thread.Sleep(40000)

                                Case "ISSNET"

                                    Thread.Sleep(50000)

                                Case "NOTA LEGAL", "GOV-DIGITAL", "BHSISS", "THEMA"

                                Case "ABACO", "INFISC"

                                    Thread.Sleep(5000)

                                Case "BOA-NOTA"

                                    Thread.Sleep(25000)

                                Case Else

                                    Thread.Sleep(30000)

                            End Select

                            Select Case Ds_Software_NFSE

                                ' CONSIST e.ISS and GOVERNA run no query in this step. ISS ONLINE
                                ' queries only the lot, with no situation query and no schema
                                ' validation.
                                Case "CONSIST e.ISS", "GOVERNA"

                                Case "ISS ONLINE"

                                    Obj_Nfes.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                    Obj_Nfes.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, ex, 0)

                                ' INFISC queries the situation without validating it, then looks
                                ' up and checks the lot schema and requires a stored protocol. At
                                ' Consulta_Lote_WS it only sets Codigo_Pesquisado and does not
                                ' query the lot.
                                Case "INFISC"

                                    ' Consulta Situação do Lote
                                    Obj_Nfes.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                    Obj_Nfes.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, ex, 0)

                                    'LOTE RPS

                                    If Not Obj_Nfes.WebService("ConsultarLoteRps", id, ex, True) Then

                                        Loading_Fim(False)

                                        Exit Function

                                    Else

                                        If Trim(id) = "" Then

                                            MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Configurado.",
                                                   MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                            Loading_Fim(False)

                                            Exit Function

                                        Else

                                            If Not File.Exists("" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" &
                                                               id2 & "\" & id & ".xsd") Then

                                                MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Existe.",
                                                       MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                                Loading_Fim(False)

                                                Exit Function

                                            Else

                                                Localizar()

                                                If Not IsDBNull(TbNotaFaturamento.Fields.Item("NR_PROTOCOLO_NFSE").Value) Then

                                                Else

                                                    Loading_Fim(False)
                                                    Exit Function

                                                End If

                                            End If

                                        End If

                                    End If

                                Case Else

                                    Select Case Ds_Software_NFSE

                                        Case "PRÓPRIO DO MUNICÍPIO"

                                            Select Case Obj_Nfes.Cod_Rais_Municipio

                                                ' For this municipality the situation XML is
                                                ' validated and queried, the lot schema is checked,
                                                ' and a stored protocol is required. The lot query
                                                ' itself is skipped at Consulta_Lote_WS.
                                                Case "5208707"

                                                    Obj_Nfes.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                                    If Obj_Nfes.ValidaXml("" & My.Application.Info.DirectoryPath &
                                                      "\NFSe\consSitNFSe.xml",
                                                      "" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 & "\" & id & ".xsd",
                                                      Ds_Software_NFSE, 0) = False _
                                                    Then

                                                        Loading_Fim(False)

                                                        Exit Function

                                                    End If

                                                    Obj_Nfes.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text,
                                                                             ex, 0)

                                                    If Not Obj_Nfes.WebService("ConsultarLoteRps", id, ex, True) Then

                                                        Loading_Fim(False)

                                                        Exit Function

                                                    End If

                                                    If Trim(id) = "" Then

                                                        MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Configurado.",
                                                               MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                                        Loading_Fim(False)

                                                        Exit Function

                                                    End If

                                                    If Not File.Exists("" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" &
                                                                       id2 & "\" & id & ".xsd") Then

                                                        MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Existe.",
                                                               MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                                        Loading_Fim(False)

                                                        Exit Function

                                                    Else

                                                        Localizar()

                                                        If Not IsDBNull(TbNotaFaturamento.Fields.Item("NR_PROTOCOLO_NFSE").Value) Then
                                                        Else
                                                            Loading_Fim(False)
                                                            Exit Function
                                                        End If

                                                    End If

                                                ' Other municipalities follow the same steps and
                                                ' then build and validate the lot XML before
                                                ' reaching Consulta_Lote_WS, except 4115200, which
                                                ' does no lot step. A failed lot validation here
                                                ' returns without calling Loading_Fim.
                                                Case Else

                                                    Obj_Nfes.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                                    If Obj_Nfes.ValidaXml("" & My.Application.Info.DirectoryPath &
                                                      "\NFSe\consSitNFSe.xml",
                                                      "" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 & "\" & id & ".xsd",
                                                      Ds_Software_NFSE, 0) = False _
                                                    Then

                                                        Loading_Fim(False)

                                                        Exit Function

                                                    End If

                                                    Obj_Nfes.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text,
                                                                             ex, 0)

                                                    If Not Obj_Nfes.WebService("ConsultarLoteRps", id, ex, True) Then

                                                        Loading_Fim(False)

                                                        Exit Function

                                                    End If

                                                    If Trim(id) = "" Then

                                                        MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Configurado.",
                                                               MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                                        Loading_Fim(False)

                                                        Exit Function

                                                    End If

                                                    If Not File.Exists("" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" &
                                                                       id2 & "\" & id & ".xsd") Then

                                                        MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Existe.",
                                                               MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                                        Loading_Fim(False)

                                                        Exit Function

                                                    Else

                                                        Localizar()

                                                        If Not IsDBNull(TbNotaFaturamento.Fields.Item("NR_PROTOCOLO_NFSE").Value) Then
                                                        Else
                                                            Loading_Fim(False)
                                                            Exit Function
                                                        End If

                                                    End If

                                                    Select Case Obj_Nfes.Cod_Rais_Municipio

                                                        Case "4115200"

                                                        Case Else

                                                            Obj_Nfes.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                                            If Obj_Nfes.ValidaXml("" & My.Application.Info.DirectoryPath &
                                                              "\NFSe\consSitNFSe.xml",
                                                              "" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 & "\" & id & ".xsd",
                                                              Ds_Software_NFSE, 0) = False _
                                                            Then

                                                                Exit Function

                                                            End If

                                                    End Select

                                            End Select

                                            ' Jumps past the generic path below, so the municipal
                                            ' branch never repeats the situation and lot steps.
                                            GoTo Consulta_Lote_WS

                                        Case "WEBISS"

                                            Thread.Sleep(40000)

                                    End Select

                                    ' Generic path: the situation XML is validated from the
                                    ' company and branch-specific consSitNFSe file when it exists,
                                    ' otherwise from the shared one. GOVBR skips that validation
                                    ' but is still queried.
                                    Obj_Nfes.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                    If Ds_Software_NFSE <> "GOVBR" Then

                                        If Obj_Nfes.ValidaXml(
                                            If(File.Exists(My.Application.Info.DirectoryPath & $"\NFSe\consSitNFSe_{Codigo_Empresa}_{Codigo_Filial}.xml"),
                                               My.Application.Info.DirectoryPath & $"\NFSe\consSitNFSe_{Codigo_Empresa}_{Codigo_Filial}.xml",
                                               My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml"),
                                            "" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 & "\" & id & ".xsd",
                                            Ds_Software_NFSE, 0) = False Then

                                            Loading_Fim(False)

                                            Exit Function

                                        End If

                                    End If

                                    Obj_Nfes.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, ex, 0)

                                    ' The lot schema is looked up after the situation query. It
                                    ' must be named and present, and a protocol must be stored,
                                    ' before the lot XML is built.
                                    If Not Obj_Nfes.WebService("ConsultarLoteRps", id, ex, True) Then

                                        Loading_Fim(False)

                                        Exit Function

                                    End If

                                    If Trim(id) = "" Then

                                        MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Configurado.", MsgBoxStyle.Exclamation,
                                               My.Application.Info.Title)

                                        Loading_Fim(False)

                                        Exit Function

                                    End If

                                    If Not File.Exists("" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 & "\" & id &
                                                       ".xsd") Then

                                        MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Existe.", MsgBoxStyle.Exclamation,
                                               My.Application.Info.Title)

                                        Loading_Fim(False)

                                        Exit Function

                                    Else

                                        Localizar()

                                        If Not IsDBNull(TbNotaFaturamento.Fields.Item("NR_PROTOCOLO_NFSE").Value) Then
                                        Else
                                            Loading_Fim(False)
                                            Exit Function
                                        End If

                                        Select Case Ds_Software_NFSE

                                            Case "WEBISS"

                                                Thread.Sleep(40000)

                                        End Select

                                        ' The lot XML is validated the same way as the situation
                                        ' XML. A failure here returns without calling Loading_Fim,
                                        ' unlike the other exits on this path.
                                        Obj_Nfes.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                        If Ds_Software_NFSE <> "GOVBR" Then
                                            If Obj_Nfes.ValidaXml(
                                                If(File.Exists(My.Application.Info.DirectoryPath & $"\NFSe\consSitNFSe_{Codigo_Empresa}_{Codigo_Filial}.xml"),
                                                   My.Application.Info.DirectoryPath & $"\NFSe\consSitNFSe_{Codigo_Empresa}_{Codigo_Filial}.xml",
                                                   My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml"),
                                                "" & My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & id2 & "\" & id & ".xsd",
                                                Ds_Software_NFSE, 0) = False Then

                                                Exit Function

                                            End If
                                        End If

                                    End If

                            End Select

' Lot query: the two listed municipalities, CONSIST e.ISS and INFISC send none. Every other polled
' provider and municipality calls WS_Consulta_Lote.
Consulta_Lote_WS:

                            Select Case Ds_Software_NFSE

                                Case "PRÓPRIO DO MUNICÍPIO"

                                    Select Case Obj_Nfes.Cod_Rais_Municipio

                                        Case "5208707",
                                             "4115200"

                                        Case Else

                                            Obj_Nfes.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, ex, 0)

                                    End Select

                                Case "CONSIST e.ISS"

                                Case "INFISC"

                                    Codigo_Pesquisado = CLng(Me.lbl_Cod.Text) ' Para Pesquisar Após a Gravação

                                Case Else

                                    Obj_Nfes.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, ex, 0)

                            End Select

                        End If

                    ' MGM gets only a situation query, with no wait and no lot step.
                    Case "MGM"

                        Loading_Inicia(False)

                        Obj_Nfes.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, ex, 0)

                        Loading_Fim(False)

                End Select

' All three routes meet here: the API services, the library route and the jalneMex flow after
' polling. Receivables and the automatic boleto data are updated from the NFS-e, then the entry is
' reloaded so the label and status checks below see the final state.
Atualizar_Financeiro:

                ' Financeiro
                Call AtualizarFinanceiroNFSe(Me.lbl_Cod.Text)
                dadosBoletoAutomaticoNuemeroNfse()

                Call Localizar()
                Cursor = Cursors.Default

                Call Loading_Fim(False)

                ' In normal mode Exit Function returns False here; negative mode goes on to
                ' the status check below.
                If lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM SUCESSO") >= 0 Then

                    Relatorio_RPS()

                    If Not geraNfseNegativo Then Exit Function

                End If

                ' For these providers a status other than 4 sets the local copy of
                ' geraNfseNegativo to True, because the parameter is ByVal. That skips RPS
                ' printing below and leads to the status check. For example, status 3 gives False.
                Select Case Ds_Software_NFSE

                    Case "FLY-NOTA", "DSFNET"

                        If TbNotaFaturamento.Fields("CD_STATUS_NFSE").Value <> 4 Then
                            geraNfseNegativo = True

                        End If

                End Select

                'Imprimir RPS
                If geraNfseNegativo = False AndAlso Not ed_NrProtocoloNFE.Text.Trim.Equals("") Then
                    ' The RPS prints when a protocol exists, unless the provider is SIMPLISS or
                    ' COPLAN with a blank RPS label. Municipality 2408102 never prints here.
                    If Not Funcoes.Contains(Ds_Software_NFSE, New String() {"SIMPLISS", "COPLAN"}) OrElse Not lbl_RPS.Text.Trim.Equals("") Then
                        If Me.cdRaisMunicipio <> 2408102 Then
                            Relatorio_RPS()
                        End If
                    End If
                End If

                If geraNfseNegativo Then
                    ' The protocol and NFS-e number are appended to DS_OBS. The CASE is needed
                    ' because in SQL Server NULL plus text yields NULL. For example, 'Obs X' with
                    ' protocol 123 and number 45 becomes 'Obs X Protocolo NFSe: 123 Numero NFSe:
                    ' 45'.
                    If TbNotaFaturamento.Fields("CD_STATUS_NFSE").Value = 4 Then 'Emitido
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Observação Dados NFS-e."
                        Application.DoEvents()

                        CnBanco.Execute(
                            "UPDATE DBO.TBL_NOTAS_FATURAMENTO SET " _
                            & "DS_OBS = CASE WHEN DS_OBS IS NULL THEN 'Protocolo NFSe: ' + CAST(NR_PROTOCOLO_NFSE AS VARCHAR) + ' Numero NFSe: ' + CAST(NR_NUMERO_NFSE AS VARCHAR) " _
                            & "ELSE DS_OBS + ' Protocolo NFSe: ' + CAST(NR_PROTOCOLO_NFSE AS VARCHAR) + ' Numero NFSe: ' + CAST(NR_NUMERO_NFSE AS VARCHAR) END " _
                            & "WHERE CD_LANCAMENTO = " & Me.lbl_Cod.Text
                        )
                        Return True
                    Else 'Recusado
                        Return False
                    End If
                End If
                ' Normal mode always ends with False, whether or not the NFS-e was emitted.
                Return False

            End If

        Catch ex As Exception

            ' The message is passed through TratarErroRetornoCertificadoDigital and the method
            ' name is appended. The entry is reloaded so the form matches the database after a
            ' partial run, and the function returns its default False.
            Trata_Erros(TratarErroRetornoCertificadoDigital(ex.Message) & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Localizar()

        Finally

            ' Runs on every exit, including the early returns. It removes both consultation files,
            ' so the existence test on the company and branch file cannot pick up a file left by
            ' an earlier call.
            If File.Exists($"{My.Application.Info.DirectoryPath}\NFSe\consSitNFSe_{Codigo_Empresa}_{Codigo_Filial}.xml") Then
                File.Delete($"{My.Application.Info.DirectoryPath}\NFSe\consSitNFSe_{Codigo_Empresa}_{Codigo_Filial}.xml")
            End If

            If File.Exists($"{My.Application.Info.DirectoryPath}\NFSe\consSitNFSe.xml") Then
                File.Delete($"{My.Application.Info.DirectoryPath}\NFSe\consSitNFSe.xml")
            End If

        End Try

    End Function

    ''' <summary>
    ''' Appends an unnamed input text parameter. ADODB binds such parameters to the ? markers in the
    ''' order they are appended, so calls must follow the marker order. Nothing becomes an empty
    ''' string, and the declared size is kept at least 1 so an empty value still has a positive
    ''' length.
    ''' </summary>
    Private Shared Sub AdicionarParametroTexto(comando As ADODB.Command, valor As String)
        Dim texto As String = If(valor, "")
        comando.Parameters.Append(comando.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(texto.Length, 1), texto))
    End Sub

End Class
