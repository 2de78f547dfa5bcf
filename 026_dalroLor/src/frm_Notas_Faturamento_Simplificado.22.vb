' Drives NFS-e issue for the billing entry loaded on the form. It checks the entry and the
' customer's credit, reserves the next NFS-e lot number for the series, has the entry numbered,
' then transmits and records the result. When integracaoPE is set, a DocumentosEletronicos.NFSE
' object transmits a note built by ObterNotaTransmitir, and the response XML is parsed into
' TBL_NOTAS_FATURAMENTO. Otherwise a jalneMex.nfse object, fed a Conexao copied from the main
' form, generates, signs, schema-validates, sends and then polls the RPS for the provider named in
' Ds_Software_NFSE. Both paths finish by updating financial titles and boleto data and reloading
' the entry through Codigo_Pesquisado and Localizar. X_Somente_Gerar_Dados skips the credit checks
' and printing, and at the end appends the protocol to the entry's observation.
Imports ADODB
Imports Mivorio.Empresarial.Entities.Emissores
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Issues the NFS-e for the entry whose code is in lbl_Cod. With X_Somente_Gerar_Dados set it
    ''' only produces data, taking its series from Cod_Serie_Enviar_Dados_NFSE instead of
    ''' txt_SerieNF. The result is left at the Boolean default False on every exit except two. The
    ''' first is a zero service value in data-only mode, which returns True without touching the
    ''' database. The second is the data-only end, which returns True only when CD_STATUS_NFSE is 4.
    ''' A normal interactive run therefore also returns False.
    ''' </summary>
    Private Function Documento_NFSE(ByVal X_Somente_Gerar_Dados As Boolean) As Boolean

        Try

            ' Used only by the FLY-NOTA/DSFNET re-consultation. nfse.WebService receives these
            ' variables and they are tested right after the call, so the method relies on that
            ' call to fill them.
            Dim Ds_Versao_Schema_Consulta As String
            Dim Ds_Mensagem_Consulta As String

            ' The ToString of a WinForms Label includes its Text, so this substring search matches
            ' the status text shown in lbl_RPS. A cancelled NFS-e stops everything before any
            ' number is reserved.
            If lbl_RPS.ToString.IndexOf("NFS-e CANCELADA") >= 0 Then
                MsgBox("Não é Possível Faturar uma NFS-e Cancelada!", 48, My.Application.Info.Title)
                Exit Function
            End If

            ' A zero or negative service value cannot produce an NFS-e. Interactively this is an
            ' error that returns False. In data-only mode it counts as done and returns True, so a
            ' batch caller does not treat service-free entries as failures.
            If CType(_valorServicos, Double) <= 0 Then
                If Not X_Somente_Gerar_Dados Then
                    MsgBox("O Valor de Serviços Igual a 0 (Zero). Processo NFS-e não pode ser Realizado.", 48, My.Application.Info.Title)
                    Exit Function
                Else
                    Documento_NFSE = True
                    Exit Function
                End If
            End If

            ' lbl_Cod is concatenated into every WHERE clause below, so a non-numeric code stops
            ' the run silently with False.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Function
            End If

            ' An entry already issued as NF-e (ed_NFE filled) cannot also become an NFS-e. This
            ' check, like the credit checks below, applies only to interactive runs.
            If Not X_Somente_Gerar_Dados Then
                If Trim(ed_NFE.Text) <> "" Then
                    MsgBox("Lançamento Atual foi Gerado na Modalidade de NF-e!" & vbNewLine & "Não é Possível Gerar a NFS-e.", 48, My.Application.Info.Title)
                    Exit Function
                End If
            End If

            ' The licence flag is compared as the exact string "True", so any other text,
            ' including "true", blocks the module.
            If Variaveis.X_Nfse_Licenca <> "True" Then
                MsgBox("Módulo [ NFS-e ] não Habilitado na Licença da Aplicação!", 48, My.Application.Info.Title)
                Exit Function
            End If

            ' An entry already processed successfully is never retransmitted. 36 is Question plus
            ' YesNo, and a reply of 7 (No) just exits. Any other reply prints the RPS and exits,
            ' so neither reply goes on to transmit again.
            If lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM SUCESSO") >= 0 Then
                If MsgBox("NFS-e já encontra-se com Protocolo de Transmissão." & Chr(13) & "Deseja Imprimir a RPS?", 36, My.Application.Info.Title) = 7 Then
                    Exit Function
                Else
                    Relatorio_RPS()
                    Exit Function
                End If
            End If

            If Not X_Somente_Gerar_Dados Then
                ' When pending receivables are to be shown, Get_Pendencias_Cliente looks at the
                ' customer's open titles (VL_SALDO > 0) and returns True if there are any. The
                ' user may then ask for an override. frm_Chamou is set first so the authorization
                ' form knows its caller, and X_Autorizou_Credito is read after it returns. Only an
                ' authorized override jumps past the Exit Function to the credit-limit step. A No
                ' answer or a refusal ends the run.
                If X_Exibir_Pendecia_Financeira Then
                    If Funcoes.Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, "") Then
                        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = 6 Then
                            Variaveis.frm_Chamou = Me.Name
                            Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Autoriza_Credito)
                            If Variaveis.X_Autorizou_Credito = True Then
                                GoTo Continua_Baixar_Titulos_Receber_Parte_II
                            End If
                        End If
                        Exit Function
                    End If
                End If
Continua_Baixar_Titulos_Receber_Parte_II:

                ' Credit-limit validation defaults to on, then each import origin found on the
                ' entry replaces it with that origin's own setting. The checks run in order, so
                ' the last match wins. For example, an entry carrying both CD_PEDIDO and
                ' CD_ORDEM_SERVICO uses X_Validar_Credito_Ordem_Servico_Importado.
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

                If X_Validar_Limite_Credito Then
                    ' Checks the invoice total in ed_vlTotalNf against the customer's limit for
                    ' this entry. On failure it offers the same authorization flow. An authorized
                    ' override jumps to the label after the credit block; otherwise the run ends
                    ' before any number is reserved.
                    If Not Funcoes.Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, Me.ed_vlTotalNf.Text, "TBL_NOTAS_FATURAMENTO", 1, Me.lbl_Cod.Text, "") Then
                        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = 6 Then
                            Variaveis.frm_Chamou = Me.Name
                            Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Autoriza_Credito)
                            If Variaveis.X_Autorizou_Credito = True Then
                                GoTo Continua_Baixar_Titulos_Receber_Parte_III
                            End If
                        End If
                        Exit Function
                    End If
                End If
            End If

Continua_Baixar_Titulos_Receber_Parte_III:

            ' Reloads the entry so TbNotaFaturamento reflects the database before its fields are
            ' read and numbers are written. Setting Codigo_Pesquisado first tells Localizar which
            ' entry to load.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            Dim Tb_Numero_Lote_NFSE As New ADODB.Recordset
            Dim SQL As String = ""

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Número do Lote NFS-e."
            System.Windows.Forms.Application.DoEvents()

            ' A client-side cursor (3 is adUseClient in ADO) on the shared CnBanco connection, so
            ' the lot value can be read after the fetch.
            With Tb_Numero_Lote_NFSE
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With


            'GRAVAR NUMERO DA NOTA COM BASE NO LOTE DA NFSE NA TABELA DE NOTAS DE FATURAMENTO

            If Not X_Somente_Gerar_Dados Then
                ' The lot counter lives per series, company and branch in
                ' TBL_EMPRESAS_FILIAIS_SERIE_NOTAS. ISNULL turns a missing counter into 0, so the
                ' first lot becomes 1. The series source differs by mode, and the same source must
                ' be used again in the counter UPDATE below so that it advances the row just read.
                SQL = "SELECT ISNULL(NR_LOTE_NFSE,0) AS NR_LOTE_NFSE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE (CD_SERIE = " & Val(txt_SerieNF.Text) & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Val(ed_Filial.Text) & ")"
            Else
                SQL = "SELECT ISNULL(NR_LOTE_NFSE,0) AS NR_LOTE_NFSE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE (CD_SERIE = " & Cod_Serie_Enviar_Dados_NFSE & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Val(ed_Filial.Text) & ")"
            End If

            ' Abrir_RecordSet opens the SELECT, and the current method and form names are passed
            ' along with it. SQL is then cleared because the variable is not reused.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Numero_Lote_NFSE, SQL)
            SQL = String.Empty

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Gerando Número do Lote NFS-e."
            System.Windows.Forms.Application.DoEvents()

            ' The entry gets the stored lot plus one. For example, a stored 41 becomes 42 on the
            ' entry, and the series row is then set to 42 as well. Each direct UPDATE of
            ' TBL_NOTAS_FATURAMENTO in this method is followed by GravarMD5 for the same
            ' CD_LANCAMENTO, which keeps that row's hash in step with its new values.
            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET " & "NR_LOTE_NFSE = " & Tb_Numero_Lote_NFSE.Fields("NR_LOTE_NFSE").Value + 1 & " WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
            GravarMD5($"CD_LANCAMENTO = {lbl_Cod.Text}", "TBL_NOTAS_FATURAMENTO", "")

            'ATUALIZAR ULTIMO LOTE NFSE
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando Última Lote NFS-e."
            System.Windows.Forms.Application.DoEvents()

            If Not X_Somente_Gerar_Dados Then
                ' Advances the series counter to the value just given to the entry, using the same
                ' series source as the SELECT. The next entry of this series then reads it and
                ' gets the following lot.
                CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET " & "NR_LOTE_NFSE = " & Tb_Numero_Lote_NFSE.Fields("NR_LOTE_NFSE").Value + 1 & " WHERE (CD_SERIE = " & Val(txt_SerieNF.Text) & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Val(ed_Filial.Text) & ")")
            Else
                CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET " & "NR_LOTE_NFSE = " & Tb_Numero_Lote_NFSE.Fields("NR_LOTE_NFSE").Value + 1 & " WHERE (CD_SERIE = " & Cod_Serie_Enviar_Dados_NFSE & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Val(ed_Filial.Text) & ")")
            End If

            ' The recordset is closed and released once both UPDATEs have consumed its single
            ' value.
            Tb_Numero_Lote_NFSE.Close()
            Tb_Numero_Lote_NFSE = Nothing

            ' Numbering of the entry itself: interactive runs go through Documento_NotaFiscal,
            ' while data-only runs use the variant for sending NFS-e data. The check below depends
            ' on this call having filled ed_Documento and closed the entry.
            If Not X_Somente_Gerar_Dados Then
                Documento_NotaFiscal(False, True, False)
            Else
                Documento_NotaFiscal_Numero_Enviar_NFSE()
            End If

            ' Both transmission paths need a numeric document number and a closed entry, because
            ' the number becomes the RPS number in file names and web-service calls. If numbering
            ' did not complete, the run stops here with False.
            If Not IsNumeric(Me.ed_Documento.Text) Or _statusLancamento <> EStatusLancamento.Fechado Then
                MsgBox("Lançamento Atual ainda não foi Faturado. Processo não pode ser Realizado.", 48, My.Application.Info.Title)
                Exit Function
            End If

            ' Library path. DocumentosEletronicos.NFSE builds and transmits the note itself, so
            ' none of the XSD, signing or polling steps of the other branch run here.
            If integracaoPE Then

                Dim certificado As Security.Cryptography.X509Certificates.X509Certificate2
                certificado = Funcoes.ObterCertificado()

                Dim processoCompleto = False
                Dim consultarAposTransmitir = False
                ' The municipality code from ObterCodigoMunicipio drives both the NFSE
                ' configuration and the per-municipality special cases below. Note configuration
                ' is requested for the transmission service of the provider in Ds_Software_NFSE.
                Dim codigoMunicipio = ObterCodigoMunicipio(cdRaisMunicipio)

                Dim nfse As New Mivorio.PequenasEmpresas.DocumentosEletronicos.NFSE(codigoMunicipio, certificado, ambiente, ObterNotaConfiguracao(cdRaisMunicipio, TipoServicoNfseEnum.Transmissao, Ds_Software_NFSE), False)
                Dim notaTransmitir = ObterNotaTransmitir(lbl_Cod.Text, Ds_Software_NFSE, codigoMunicipio)

                ' ObterNotaTransmitir returns Nothing when no note can be built for the entry. The
                ' run then ends with False, before anything is sent.
                If notaTransmitir Is Nothing Then
                    Documento_NFSE = False
                    Exit Function
                End If

                ' For this one municipality a successful transmission is always followed by a
                ' consultation, even when the response already carries an NFS-e number.
                If codigoMunicipio = "2910800" Then
                    consultarAposTransmitir = True
                End If

                ' Transmitir returns the raw response Xml, the Protocolo and a Mensagens
                ' collection of key/value pairs. Any message at all is treated as a rejection, and
                ' an empty collection is treated as success.
                Dim retorno = nfse.Transmitir(notaTransmitir)

                If retorno.Mensagens.Count > 0 Then

                    ' Municipality-specific handling. If the response holds a lot receipt with a
                    ' Protocolo, the content of that receipt tag is stored as the protocol. When
                    ' the first message reports the lot as not yet processed, the user may consult
                    ' once. Accepting clears gerarMensagemNfse so the generic rejection box below
                    ' is not shown as well. This method only clears that form-level flag and never
                    ' sets it.
                    If codigoMunicipio = "2307304" Then
                        If retorno.Xml.Contains("<RecepcionarLoteRpsResposta>") And retorno.Xml.Contains("<Protocolo>") Then
                            GravarProtocoloNfse(ObterConteudoTagXml(retorno.Xml, "<RecepcionarLoteRpsResposta>"), Me.lbl_Cod.Text, 2)
                        End If
                        If retorno.Mensagens.FirstOrDefault.Value.Contains("Lote não processado") Then
                            If MsgBox("Lote em processamento, deseja consultar novamente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                ConsultarNFSe(Me.lbl_Cod.Text, cdRaisMunicipio, ambiente, Ds_Software_NFSE, Nothing, 1)
                                gerarMensagemNfse = False
                            End If
                        End If
                    End If

                    If gerarMensagemNfse Then
                        ' Lists every message as "key - value" on its own line. For example,
                        ' messages {E1: "CNPJ inválido", E2: "Data inválida"} show as two lines
                        ' under the heading.
                        MsgBox($"NFS-e não autorizada!{Environment.NewLine}{String.Join(Environment.NewLine, retorno.Mensagens.Select(Function(d) $"{d.Key} - {d.Value}"))}", vbCritical + vbOKOnly, My.Application.Info.Title)
                    End If

                    ' Rejections are always recorded with whatever protocol and messages came
                    ' back, and the entry code is parsed to Long with 0 as fallback. This also
                    ' runs in the municipality branch above, after its own protocol save.
                    GravarProtocoloNfse(codigoMunicipio, Funcoes.ToLong(Me.lbl_Cod.Text, 0), retorno.Protocolo, retorno.Mensagens)
                Else
                    Dim numeroRetorno = ObterNumeroRetornoNfse(retorno.Xml)
                    ' Number, verification code, RPS date and link are parsed from the response
                    ' XML. For this one municipality the lot number is taken from the note that
                    ' was sent instead of the XML.
                    Dim numeroLote = If(codigoMunicipio = "4114807", notaTransmitir.NumeroLote, ObterNumeroLote(retorno.Xml))
                    Dim codigoVerificacao = ObterCodigoVerificacao(retorno.Xml)
                    Dim dataRps = ObterDataRps(retorno.Xml)
                    Dim linkNota = ObterLinkNfse(retorno.Xml)
                    ' Success is assumed from the empty message list. It is replaced by
                    ' ConsultarNFSe's result when a consultation is needed.
                    processoCompleto = True

                    'Gravação da NF

                    If String.IsNullOrWhiteSpace(numeroRetorno) Or consultarAposTransmitir Then
                        ' With no NFS-e number in the response, or for the always-consult
                        ' municipality, the protocol is copied onto the note and ConsultarNFSe is
                        ' asked to settle the result. Its Boolean decides whether the success box
                        ' appears. Nothing is written directly here, so the entry's NFS-e fields
                        ' are left to that call.
                        notaTransmitir.Protocolo = retorno.Protocolo
                        processoCompleto = ConsultarNFSe(Me.lbl_Cod.Text, cdRaisMunicipio, ambiente, Ds_Software_NFSE, notaTransmitir, 10)
                    Else

                        ' Stores the returned NFS-e data with CD_STATUS_NFSE = 4, the status the
                        ' end of this method treats as issued. Every text value has its quotes
                        ' doubled. An empty lot and a blank link are written as NULL. A blank RPS
                        ' date makes both the protocol and the emission date fall back to the
                        ' current time. For example, lot "" and number "57" give NR_LOTE_NFSE =
                        ' NULL and NR_NUMERO_NFSE = '57'.
                        CnBanco.Execute(String.Format("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET
                            NR_LOTE_NFSE = {0},
                            NR_NUMERO_NFSE = {1},
                            NR_PROTOCOLO_NFSE = '{2}',
                            DT_PROTOCOLO_NFSE = {3},
                            DT_EMISSAO_NFSE = {4},
                            CD_STATUS_NFSE = 4,
                            DS_VERIFICACAO_NFSE = '{5}',
                            DS_LINK_IMPRESSAO_RPS_NFSE = {6}
                            WHERE CD_LANCAMENTO = {7}",
                            If(numeroLote = "", "NULL", "'" & Replace(numeroLote, "'", "''") & "'"),
                            "'" & Replace(numeroRetorno, "'", "''") & "'",
                            Replace(retorno.Protocolo, "'", "''"),
                            If(dataRps.Trim = "", FormatStandardDateTime(Now), FormatStandardDateTime(dataRps)),
                            If(dataRps.Trim = "", FormatStandardDateTime(Now), FormatStandardDateTime(dataRps)),
                            Replace(codigoVerificacao, "'", "''"),
                            IIf(String.IsNullOrWhiteSpace(linkNota), "NULL", "'" & Replace(linkNota, "'", "''") & "'"),
                            Me.lbl_Cod.Text))
                        GravarMD5($"CD_LANCAMENTO = {Me.lbl_Cod.Text}", "TBL_NOTAS_FATURAMENTO", "")
                    End If

                    If processoCompleto Then
                        MsgBox("NFS-e Gerada com Sucesso!", 64, My.Application.Info.Title)
                    End If
                End If

                ' The response XML is saved against the entry whether the note was accepted or
                ' rejected.
                Funcoes.GravarXML(Me.lbl_Cod.Text, retorno.Xml)

                ' Also keeps a copy on disk under NFSe\Lotes, creating the folder on first use.
                ' The file is named from the provider's CPF/CNPJ and the RPS number. For example,
                ' CNPJ 12345678000199 and number 57 give rps_12345678000199_57_.xml. The
                ' StreamWriter constructor overwrites an existing file of that name, so a
                ' retransmission replaces the earlier copy.
                If Not String.IsNullOrWhiteSpace(retorno.Xml) Then

                    If Not Directory.Exists(Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes")) Then
                        Directory.CreateDirectory(Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes"))
                    End If

                    Using sw As StreamWriter = New StreamWriter(Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes", $"rps_{notaTransmitir.Prestador.CPFCNPJ}_{notaTransmitir.Numero}_.xml"))
                        sw.Write(retorno.Xml)
                    End Using
                End If
            Else

                ' Legacy path. jalneMex.nfse gets all of its context from this Conexao: user,
                ' period, state, the main status label for progress text, both database
                ' connections, company/branch/user codes, menus, proxy, and whether payment
                ' installments go into the RPS XML.
                Dim conexao As New jalneMex.Conexao

                'Conexao
                conexao.Ds_Usuario = My.Forms.frm_Principal.st_Usuario.Text
                conexao.Ds_Periodo = My.Forms.frm_Principal.st_Periodo.Text
                conexao.Ds_UF = My.Forms.frm_Principal.st_UF.Text
                conexao.st_Status_Principal = My.Forms.frm_Principal.st_Status
                conexao.Tag_Exportacao = ""
                conexao.frm_Pai_Principal = My.Forms.frm_Principal
                conexao.CnBanco_Principal = CnBanco

                conexao.CnBanco_Log_Principal = CnBanco_Log
                conexao.X_Database_Log_Principal = X_Database_Log

                conexao.Codigo_Empresa_Principal = Codigo_Empresa
                conexao.Codigo_Filial_Principal = Codigo_Filial
                conexao.Codigo_Usuario_Principal = Codigo_Usuario
                conexao.ErrorProvider_Principal = My.Forms.frm_Principal.ErrorProvider
                conexao.img_Menus_Principal = My.Forms.frm_Principal.img_Menus
                conexao.sta_Menu_Principal = My.Forms.frm_Principal.sta_Menu

                conexao.Proxy_Principal = Get_Proxy()

                conexao.X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE_Principal = X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE

                Dim nfse As New jalneMex.nfse(conexao)

                ' The document number and entry code set here are what the XML builders and
                ' senders below work on. Cod_Rais_Municipio is read from this object afterwards.
                nfse.Nr_Documento = Me.ed_Documento.Text
                nfse.Cod_Lancamento = Me.lbl_Cod.Text

                Dim Ds_Mensagem As String
                Dim Ds_Versao_Schema As String
                Dim Ds_Codigo_IBGE As String
                Dim Ds_Nr_Cpf_Cnpf As String


                ' Providers in the first list cannot be sent from here and must go through the RPS
                ' export menu. For municipal systems the municipality decides: some are
                ' export-only, the supported ones jump into the shared sending path of Case Else,
                ' and any other is refused.
                Select Case Ds_Software_NFSE

                    Case "CONAM", "GEFISCO", "IPM", "MODERNA", "NOTABLU"

                        MsgBox("NFS-e deve ser Gerada Através do [ Menu Arquivos / Exportar RPS NFS-e ] de Acordo com o Módulo NFS-e Configurado no Cadastro da Filial.!", 48, My.Application.Info.Title)
                        Exit Function

                    Case "PRÓPRIO DO MUNICÍPIO"

                        Select Case nfse.Cod_Rais_Municipio
                            Case "4300406", "4304705", "4205407", "4209102", "3136702"
                                MsgBox("NFS-e deve ser Gerada Através do [ Menu Arquivos / Exportar RPS NFS-e ] de Acordo com o Módulo NFS-e Configurado no Cadastro da Filial.!", 48, My.Application.Info.Title)
                                Exit Function
                            Case "3506508", "4307005", "4108304", "5208707", "4115200", "2408102", "3534401", _
                                 "3534708", "2611606", "2927408", "1600600", "4318705", "3205002", "3550308"
                                GoTo INICIO_VALIDACAO_XML_RPS
                            Case Else
                                MsgBox("NFS-e não Disponível para o Município Atual.!", 48, My.Application.Info.Title)
                                Exit Function
                        End Select

                    Case Else
INICIO_VALIDACAO_XML_RPS:

                        'XML - RPS
                        If lbl_RPS.ToString.IndexOf("LOTE NFS-e NÃO PROCESSADO.") >= 0 Or lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM ERRO.") >= 0 Then
                            If MsgBox("A nota já possui um protocolo associado." & Chr(13) & _
                                      "Recomenda-se consultar a situação da nota" & Chr(13) & _
                                      "antes de tentar transmiti-la novamente." & Chr(13) & "Deseja consultar a situação da nota?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                If Consulta_Situacao_Lote_NFSE_WS() Then
                                    If lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM SUCESSO") >= 0 Then
                                        If MsgBox("NFS-e já encontra-se com Protocolo de Transmissão." & Chr(13) & "Deseja Imprimir a RPS?", 36, My.Application.Info.Title) = 7 Then
                                            Exit Function
                                        Else
                                            Relatorio_RPS()
                                        End If
                                    End If
                                End If

                                Exit Function
                            End If
                        End If

                        ' Every provider except the three listed signs with a certificate. The
                        ' certificate name is kept in the form field Ds_Nome_Certificado, so while
                        ' it stays filled later runs skip Busca_Nome_X509. A blank result from
                        ' that lookup ends the run with False.
                        If Not Funcoes.Contains(Ds_Software_NFSE, {"SIGISS", "SIMPLISS", "AGILI BLUE - CORE"}) Then
                            'Documento Digital
                            If Trim(Ds_Nome_Certificado) = "" Then
                                Ds_Nome_Certificado = nfse.Busca_Nome_X509()
                                If Trim(Ds_Nome_Certificado) = "" Then
                                    Exit Function
                                End If
                            End If
                            nfse.Ds_Nome_Certificado = Ds_Nome_Certificado
                        End If

                        nfse.Ambiente_NFSE()

                        'WEBSERVICE
                        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Schema NFS-e."
                        ' WebService looks up the reception method for the provider and returns
                        ' the XSD schema version and a message through its arguments. Both are
                        ' cleared first so the blank test below only sees what this lookup
                        ' returned. A failed lookup or an empty version stops the run, because
                        ' every XML below is validated against that schema.
                        System.Windows.Forms.Application.DoEvents()

                        Ds_Mensagem = ""
                        Ds_Versao_Schema = ""
                        Ds_Codigo_IBGE = ""

                        If Not nfse.WebService("RecepcionarLoteRps", Ds_Versao_Schema, Ds_Mensagem, True) Then
                            Exit Function
                        End If

                        If Trim(Ds_Versao_Schema) = "" Then
                            MsgBox("Arquivo de Schema XSD não Configurado para Envio de NFS-e.", 48, My.Application.Info.Title)
                            Exit Function
                        End If

                        'XML - RPS

                        Select Case Ds_Software_NFSE
                            ' Despite its name, Ds_Codigo_IBGE receives the schema folder under
                            ' NFSe\Schemas. The value is chosen by provider, and for municipal
                            ' systems by municipality code. Providers without a case keep an empty
                            ' folder name, and most of them are the ones excluded from the
                            ' schema-file check below.
                            Case "ABACO"
                                Ds_Codigo_IBGE = "ABACO"
                            Case "ABASE"
                                Ds_Codigo_IBGE = "ABASE"
                            Case "AGILI"
                                Ds_Codigo_IBGE = "AGILI"
                            Case "AGILI BLUE"
                                Ds_Codigo_IBGE = "AGILI BLUE"
                            Case "AGILI BLUE - CORE"
                                Ds_Codigo_IBGE = "AGILI BLUE - CORE"
                            Case "BOA-NOTA"
                                Ds_Codigo_IBGE = "BoaNota"
                            Case "DBSELLER"
                                Ds_Codigo_IBGE = "DBSELLER"
                            Case "DSFNET"
                                Ds_Codigo_IBGE = "DSFNET"
                            Case "DUETO"
                                Ds_Codigo_IBGE = "DUETO"
                            Case "EQUIPLANO"
                                Ds_Codigo_IBGE = "EQUIPLANO"
                            Case "E-TRANSPARENCIA"
                                Ds_Codigo_IBGE = "E-TRANSPARENCIA"
                            Case "FINTELISS"
                                Ds_Codigo_IBGE = "FIntelISS"
                            Case "FLY-NOTA"
                                Ds_Codigo_IBGE = "FlyNota"
                            Case "GINFES", "GINFES-FORTALEZA"
                                Ds_Codigo_IBGE = "Ginfes"
                            Case "GOVBR"
                                Ds_Codigo_IBGE = "GOVBR"
                            Case "INFISC"
                                Ds_Codigo_IBGE = "INFISC"
                            Case "ISISS"
                                Ds_Codigo_IBGE = "ISISS"
                            Case "ISSINTEL"
                                Ds_Codigo_IBGE = "IssIntel"
                            Case "ISSNET"
                                Ds_Codigo_IBGE = "IssNet"
                            Case "MODERNA"
                                Ds_Codigo_IBGE = "MODERNA"
                            Case "NOTACONTROL"
                                Ds_Codigo_IBGE = "NotaControl"
                            Case "NOTA LEGAL", "BHSISS"
                                Ds_Codigo_IBGE = "NotaLegal"
                            Case "PUBLICA"
                                Ds_Codigo_IBGE = "PUBLICA"
                            Case "SIMPLISS"
                                Ds_Codigo_IBGE = "SIMPLISS"
                            Case "WEBISS"
                                Ds_Codigo_IBGE = "WebIss"
                            Case "SIGISS"
                                Ds_Codigo_IBGE = "SIGISS"
                            Case "THEMA"
                                Ds_Codigo_IBGE = "THEMA"
                            Case "ELOTECH"
                                Ds_Codigo_IBGE = "ELOTECH"
                            Case "FISS-LEX"
                                Ds_Codigo_IBGE = "FISS-LEX"
                            Case "GOV-DIGITAL"
                                Ds_Codigo_IBGE = "GOV-DIGITAL"
                            Case "PRÓPRIO DO MUNICÍPIO"
                                Select Case nfse.Cod_Rais_Municipio
                                    Case "3506508"
                                        Ds_Codigo_IBGE = "Birigui_SP"
                                    Case "4307005"
                                        Ds_Codigo_IBGE = "Erechim_RS"
                                    Case "4108304"
                                        Ds_Codigo_IBGE = "Foz_Iguacu_PR"
                                    Case "5208707"
                                        Ds_Codigo_IBGE = "Goiania_GO"
                                    Case "3136702"
                                        Ds_Codigo_IBGE = "Juiz_Fora_MG"
                                    Case "4115200"
                                        Ds_Codigo_IBGE = "Maringa_PR"
                                    Case "2408102"
                                        Ds_Codigo_IBGE = "Natal_RN"
                                    Case "3534401"
                                        Ds_Codigo_IBGE = "Osasco_SP"
                                    Case "3534708"
                                        Ds_Codigo_IBGE = "Ourinhos_SP"
                                    Case "2611606"
                                        Ds_Codigo_IBGE = "Recife_PE"
                                    Case "2927408"
                                        Ds_Codigo_IBGE = "Salvador_BA"
                                    Case "1600600"
                                        Ds_Codigo_IBGE = "Santana_AP"
                                    Case "4318705"
                                        Ds_Codigo_IBGE = "Sao_Leopoldo_RS"
                                    Case "3205002"
                                        Ds_Codigo_IBGE = "Serra_ES"
                                    Case "3550308"
                                        Ds_Codigo_IBGE = "Sao_Paulo_SP"

                                End Select
                        End Select

                        'Dados Prestador
                        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Empresa."
                        System.Windows.Forms.Application.DoEvents()

                        ' The provider's CPF/CNPJ is read for the global Codigo_Filial and
                        ' stripped of punctuation, so "12.345.678/0001-99" becomes
                        ' "12345678000199". That form goes into every rps_{cnpj}_{document}_.xml
                        ' path below.
                        Ds_Nr_Cpf_Cnpf = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial, "", "")
                        Ds_Nr_Cpf_Cnpf = Replace(Ds_Nr_Cpf_Cnpf, ".", "")
                        Ds_Nr_Cpf_Cnpf = Replace(Ds_Nr_Cpf_Cnpf, "/", "")
                        Ds_Nr_Cpf_Cnpf = Replace(Ds_Nr_Cpf_Cnpf, "-", "")

                        ' For FLY-NOTA and DSFNET an existing protocol offers a consultation
                        ' instead of a resend. It first consults the lot situation and then the
                        ' lot, each time fetching the schema version, building the request,
                        ' validating it and sending it. After both, the entry is reloaded and the
                        ' run ends. Both requests are validated from the same consSitNFSe.xml
                        ' path. Declining continues to the resend.
                        If ed_NrProtocoloNFE.Text <> "" Then
                            Select Case Ds_Software_NFSE
                                Case "FLY-NOTA", "DSFNET"
                                    If MsgBox("A nota já possui um protocolo associado." & Chr(13) & _
                                              "Recomenda-se consultar a situação da nota antes de tentar transmiti-la novamente." & Chr(13) & _
                                              "Deseja consultar a situação da nota?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                                        If Not nfse.WebService("ConsultarSituacaoLoteRps", Ds_Versao_Schema_Consulta, Ds_Mensagem_Consulta, True) Then
                                            MessageBox.Show("Não foi possível consultar a situação da nota.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Function
                                        End If

                                        If String.IsNullOrWhiteSpace(Ds_Versao_Schema_Consulta) Then
                                            MessageBox.Show("Arquivo de Schema XSD para consulta NFS-e não configurado.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Function
                                        End If

                                        nfse.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                                        If Not nfse.ValidaXml($"{My.Application.Info.DirectoryPath}\NFSe\consSitNFSe.xml", $"{My.Application.Info.DirectoryPath}\NFSe\Schemas\{Ds_Codigo_IBGE}\{Ds_Versao_Schema_Consulta}.xsd", Ds_Software_NFSE, 0) Then
                                            Exit Function
                                        End If

                                        nfse.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, Me.ed_Documento.Text, Ds_Mensagem_Consulta, 0)

                                        If Not nfse.WebService("ConsultarLoteRps", Ds_Versao_Schema_Consulta, Ds_Mensagem_Consulta, True) Then
                                            MessageBox.Show("Não foi possível consultar o lote da nota.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Function
                                        End If

                                        If String.IsNullOrWhiteSpace(Ds_Versao_Schema_Consulta) Then
                                            MessageBox.Show("Arquivo de Schema XSD para consulta NFS-e não configurado.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Function
                                        End If

                                        nfse.XML_Consulta_NFSE_Lote(Me.lbl_Cod.Text, Me.ed_Documento.Text, Ds_Software_NFSE)

                                        If Not nfse.ValidaXml($"{My.Application.Info.DirectoryPath}\NFSe\consSitNFSe.xml", $"{My.Application.Info.DirectoryPath}\NFSe\Schemas\{Ds_Codigo_IBGE}\{Ds_Versao_Schema_Consulta}.xsd", Ds_Software_NFSE, 0) Then
                                            Exit Function
                                        End If

                                        nfse.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, Me.ed_Documento.Text, Ds_Mensagem_Consulta, 0)

                                        Codigo_Pesquisado = lbl_Cod.Text
                                        Localizar()

                                        Exit Function
                                    End If

                            End Select
                        End If

                        ' Providers whose XML is not checked against an XSD here skip the
                        ' existence test. All others need NFSe\Schemas\{folder}\{version}.xsd on
                        ' disk before anything is generated.
                        Select Case Ds_Software_NFSE
                            Case "CONSIST e.ISS", "E-TRANSPARENCIA", "IPM WS", "ISS ONLINE", "GOVERNA", "MGM"
                            Case Else
                                If Not File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Codigo_IBGE & "\" & Ds_Versao_Schema & ".xsd") Then
                                    MsgBox("Arquivo de Schema XSD não Existe para Envio de NFS-e.", 48, My.Application.Info.Title)
                                    Exit Function
                                End If
                        End Select

                        ' "NÃO CONFIGURADO" and an empty provider both mean the branch has no
                        ' reception module configured.
                        Select Case Ds_Software_NFSE
                            Case "NÃO CONFIGURADO"
                                MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", 48, My.Application.Info.Title)
                                Exit Function
                            Case ""
                                MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", 48, My.Application.Info.Title)
                                Exit Function
                            Case Else
                                ' CONSIST e.ISS first builds and sends a separate validation
                                ' request, and a rejection there stops the run before the RPS is
                                ' generated.
                                If Ds_Software_NFSE = "CONSIST e.ISS" Then
                                    nfse.XML_VALIDA_RPS_NFE(lbl_Cod.Text, "1", Ds_Software_NFSE, Ds_Nr_Cpf_Cnpf)
                                    If Not nfse.WS_Enviar_Validacao_NFE(Ds_Nome_Certificado, Ds_Software_NFSE, "1", Ds_Mensagem, Ds_Nr_Cpf_Cnpf, 0) Then
                                        Exit Function
                                    End If
                                End If

                                ' Under this condition an RPS numbered "1" is generated and
                                ' checked per provider. Failed checks write the file from the
                                ' Validacao folder to the database and stop. Signed providers must
                                ' first get a non-empty result from Assinar_XML over the Validacao
                                ' target.
                                If Not IsNumeric(Me.ed_Documento.Text) Or _statusLancamento <> EStatusLancamento.Fechado Then

                                    nfse.XML_RPS(lbl_Cod.Text, "1", Ds_Software_NFSE, Ds_Nr_Cpf_Cnpf, Ds_Nome_Certificado, nfse.Cod_Rais_Municipio)

                                    Select Case Ds_Software_NFSE
                                        Case "ABASE", "ABACO", "CONSIST e.ISS", "E-TRANSPARENCIA", "IPM WS", "ISS ONLINE", "GOVERNA", "GOV-DIGITAL", "SIMPLISS"
                                            Select Case Ds_Software_NFSE
                                                Case "ABASE"
                                                    If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_Nr_Cpf_Cnpf & "_1_.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Codigo_IBGE & "\" & Ds_Versao_Schema & ".xsd", Ds_Software_NFSE, 0) Then
                                                        nfse.Grava_XML_DataBase(lbl_Cod.Text, Me.ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_Nr_Cpf_Cnpf & "_" & Me.ed_Documento.Text & "_.xml")
                                                        Exit Function
                                                    End If
                                                Case "ABACO", "CONSIST e.ISS", "E-TRANSPARENCIA", "IPM WS", "ISS ONLINE", "GOVERNA", "GOV-DIGITAL"
                                                    nfse.Grava_XML_DataBase(lbl_Cod.Text, Me.ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & Ds_Nr_Cpf_Cnpf & "_" & Me.ed_Documento.Text & "_.xml")
                                                Case "SIMPLISS"
                                                    If nfse.ValidaXml($"{My.Application.Info.DirectoryPath}\NFSe\Geradas\rps_{Ds_Nr_Cpf_Cnpf}_{Me.ed_Documento.Text}_.xml", $"{My.Application.Info.DirectoryPath}\NFSe\Schemas\{Ds_Codigo_IBGE}\{Ds_Versao_Schema}.xsd", Ds_Software_NFSE, 0) Then
                                                    Else
                                                        Exit Function
                                                    End If
                                            End Select
                                        Case Else
                                            If nfse.Assinar_XML("1", My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & Ds_Nr_Cpf_Cnpf & "_1_.xml", Ds_Nome_Certificado, "Validacao", "Id", 0, Ds_Nr_Cpf_Cnpf) <> "" Then
                                                Select Case Ds_Software_NFSE
                                                    Case "AGILI", "AGILI BLUE", "AGILI BLUE - CORE", "BOA-NOTA", "DBSELLER", "DSFNET", "DUETO", _
                                                        "EQUIPLANO", "FINTELISS", "FLY-NOTA", "GINFES", "INFISC", "ISISS", "ISSINTEL", "ISSNET", "MODERNA", _
                                                        "NOTACONTROL-ABRASF", "NOTA LEGAL", "PUBLICA", "SIMPLISS", "WEBISS", "ELOTECH", "FISS-LEX", _
                                                        "GOV-DIGITAL", "BHSISS", "GINFES-FORTALEZA"
                                                        If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_Nr_Cpf_Cnpf & "_1_.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Codigo_IBGE & "\" & Ds_Versao_Schema & ".xsd", Ds_Software_NFSE, 0) Then
                                                            nfse.Grava_XML_DataBase(lbl_Cod.Text, Me.ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_Nr_Cpf_Cnpf & "_" & Me.ed_Documento.Text & "_.xml")
                                                            Exit Function
                                                        End If
                                                    Case "PRÓPRIO DO MUNICÍPIO"
                                                        Select Case nfse.Cod_Rais_Municipio
                                                            Case "3506508", "3534708", "3205002"
                                                            Case Else
                                                                If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_Nr_Cpf_Cnpf & "_1_.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Codigo_IBGE & "\" & Ds_Versao_Schema & ".xsd", Ds_Software_NFSE, 0) Then
                                                                    nfse.Grava_XML_DataBase(lbl_Cod.Text, Me.ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_Nr_Cpf_Cnpf & "_" & Me.ed_Documento.Text & "_.xml")
                                                                    Exit Function
                                                                End If
                                                        End Select
                                                    Case "NOTACONTROL"
                                                        nfse.Grava_XML_DataBase(lbl_Cod.Text, Me.ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Validacao\rps_" & Ds_Nr_Cpf_Cnpf & "_" & Me.ed_Documento.Text & "_.xml")
                                                End Select
                                            End If
                                    End Select

                                End If

                                ' This second check on a blank provider name uses Trim, so a name
                                ' of spaces only is caught even though the empty-string case above
                                ' was not triggered.
                                If Trim(Ds_Software_NFSE) = "" Then
                                    MsgBox("Software Validador da NFS-e não Configurado!" & vbNewLine & "Verifique o Cadastro da Filial.", 48, My.Application.Info.Title)
                                    Exit Function
                                End If

                                ' Generates the RPS with the real document number. The paths used
                                ' next show it is written as
                                ' NFSe\Geradas\rps_{cnpj}_{document}_.xml.
                                nfse.XML_RPS(Me.lbl_Cod.Text, Me.ed_Documento.Text, Ds_Software_NFSE, Ds_Nr_Cpf_Cnpf, Ds_Nome_Certificado, nfse.Cod_Rais_Municipio)

                                ' Providers sent unsigned. Most just store the generated file in
                                ' the database. SIMPLISS instead validates it against the schema
                                ' and stops on failure without storing it here. MGM does nothing
                                ' at this step.
                                Select Case Ds_Software_NFSE
                                    Case "CONSIST e.ISS", "E-TRANSPARENCIA", "IPM WS", "ISS ONLINE", "GOVERNA", "SIMPLISS", "MGM"
                                        Select Case Ds_Software_NFSE
                                            Case "CONSIST e.ISS", "E-TRANSPARENCIA", "IPM WS", "ISS ONLINE", "GOVERNA"
                                                nfse.Grava_XML_DataBase(lbl_Cod.Text, Me.ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & Ds_Nr_Cpf_Cnpf & "_" & Me.ed_Documento.Text & "_.xml")
                                            Case "SIMPLISS"

                                                If nfse.ValidaXml($"{My.Application.Info.DirectoryPath}\NFSe\Geradas\rps_{Ds_Nr_Cpf_Cnpf}_{Me.ed_Documento.Text}_.xml", $"{My.Application.Info.DirectoryPath}\NFSe\Schemas\{Ds_Codigo_IBGE}\{Ds_Versao_Schema}.xsd", Ds_Software_NFSE, 0) Then
                                                Else
                                                    Exit Function
                                                End If

                                        End Select
                                    Case Else
                                        ' The signed file goes to NFSe\Assinadas under the same
                                        ' name. A non-empty return from Assinar_XML is taken as
                                        ' success, and only then is the signed file validated and
                                        ' stored. A validation failure stops the run before
                                        ' storing. Three municipal codes skip both steps, and
                                        ' NOTACONTROL stores without validating.
                                        If nfse.Assinar_XML(Me.ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & Ds_Nr_Cpf_Cnpf & "_" & Me.ed_Documento.Text & "_.xml", Ds_Nome_Certificado, "Assinadas", "Id", 0, Ds_Nr_Cpf_Cnpf) <> "" Then
                                            Select Case Ds_Software_NFSE
                                                Case "ABACO", "ABASE", "AGILI", "AGILI BLUE", "AGILI BLUE - CORE", "BOA-NOTA", "DBSELLER", "DSFNET", "DUETO", _
                                                    "EQUIPLANO", "FINTELISS", "FLY-NOTA", "GINFES", "INFISC", "ISISS", "ISSINTEL", "ISSNET", "MODERNA", _
                                                    "NOTACONTROL-ABRASF", "NOTA LEGAL", "PUBLICA", "SIMPLISS", "WEBISS", "FISS-LEX", "GOV-DIGITAL", _
                                                    "BHSISS", "GINFES-FORTALEZA"
                                                    If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & Ds_Nr_Cpf_Cnpf & "_" & Me.ed_Documento.Text & "_.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Codigo_IBGE & "\" & Ds_Versao_Schema & ".xsd", Ds_Software_NFSE, 0) Then
                                                        Exit Function
                                                    End If
                                                    nfse.Grava_XML_DataBase(lbl_Cod.Text, Me.ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & Ds_Nr_Cpf_Cnpf & "_" & Me.ed_Documento.Text & "_.xml")
                                                Case "PRÓPRIO DO MUNICÍPIO"
                                                    Select Case nfse.Cod_Rais_Municipio
                                                        Case "3506508", "3534708", "3205002"
                                                        Case Else
                                                            If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & Ds_Nr_Cpf_Cnpf & "_" & Me.ed_Documento.Text & "_.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Codigo_IBGE & "\" & Ds_Versao_Schema & ".xsd", Ds_Software_NFSE, 0) Then
                                                                Exit Function
                                                            End If
                                                            nfse.Grava_XML_DataBase(lbl_Cod.Text, Me.ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & Ds_Nr_Cpf_Cnpf & "_" & Me.ed_Documento.Text & "_.xml")
                                                    End Select
                                                Case "NOTACONTROL"
                                                    nfse.Grava_XML_DataBase(lbl_Cod.Text, Me.ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & Ds_Nr_Cpf_Cnpf & "_" & Me.ed_Documento.Text & "_.xml")
                                            End Select
                                        End If
                                End Select
                        End Select

                        'WebService

                        nfse.WS_Enviar(Ds_Nome_Certificado, Ds_Software_NFSE, Me.ed_Documento.Text, Ds_Mensagem, Ds_Nr_Cpf_Cnpf, 0)

                        'Consulta

                        Codigo_Pesquisado = lbl_Cod.Text
                        ' WS_Enviar has just posted the RPS. Reloading the entry picks up the
                        ' protocol that the consultation checks below rely on.
                        Localizar()

                        ' Consultation phase. MGM only consults the situation, and providers
                        ' absent from both lists are not consulted at all. For the rest, the
                        ' consultation schema is resolved first: GOVBR uses ConsultarLoteRps and
                        ' the others ConsultarSituacaoLoteRps. If the reloaded entry still has no
                        ' NR_PROTOCOLO_NFSE, the send produced nothing to consult and the run
                        ' ends.
                        Select Case Ds_Software_NFSE

                            Case "ABACO", "ABASE", "AGILI", "AGILI BLUE", "AGILI BLUE - CORE", "BOA-NOTA", "BHSISS", "DBSELLER", "CONSIST e.ISS", "DSFNET", "DUETO", _
                                "EQUIPLANO", "E-TRANSPARENCIA", "FINTELISS", "FLY-NOTA", "GINFES", "GOVBR", "INFISC", "GOVERNA", "ISISS", "ISSINTEL", "ISSNET", "ISS ONLINE", _
                                "MODERNA", "NOTA LEGAL", "PUBLICA", "PRÓPRIO DO MUNICÍPIO", "SIMPLISS", "WEBISS", "SIGISS", "THEMA", "ELOTECH", "FISS-LEX", "GOV-DIGITAL", "GINFES-FORTALEZA"

                                Select Case Ds_Software_NFSE
                                    Case "ISS ONLINE", "GOVERNA"
                                    Case "E-TRANSPARENCIA"
                                        ' E-TRANSPARENCIA consults the lot right away, and only
                                        ' when a protocol is on screen. The wait-and-consult step
                                        ' below is later switched off for it.
                                        If Trim(ed_NrProtocoloNFE.Text) <> "" Then
                                            nfse.XML_Consulta_NFSE_Lote(lbl_Cod.Text, Me.ed_Documento.Text, Ds_Software_NFSE)
                                            nfse.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, Me.ed_Documento.Text, Ds_Mensagem, 0)
                                        End If
                                    Case Else
                                        Dim Ds_Metodo_Consulta As String = IIf(Ds_Software_NFSE = "GOVBR", "ConsultarLoteRps", "ConsultarSituacaoLoteRps")

                                        If Not nfse.WebService(Ds_Metodo_Consulta, Ds_Versao_Schema, Ds_Mensagem, True) Then
                                            Exit Function
                                        End If

                                        Select Case Ds_Software_NFSE
                                            Case "CONSIST e.ISS"
                                            Case Else
                                                If Trim(Ds_Versao_Schema) = "" Then
                                                    MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", 48, My.Application.Info.Title)
                                                    Exit Function
                                                End If

                                                If Not File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Codigo_IBGE & "\" & Ds_Versao_Schema & ".xsd") Then
                                                    MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Existe.", 48, My.Application.Info.Title)
                                                    Exit Function
                                                End If
                                        End Select

                                        Codigo_Pesquisado = lbl_Cod.Text
                                        Localizar()

                                        If IsDBNull(TbNotaFaturamento.Fields("NR_PROTOCOLO_NFSE").Value) Then
                                            Exit Function
                                        End If
                                End Select

                                ' SituacaoNfse switches off the delayed consultation for
                                ' E-TRANSPARENCIA and for seven municipal codes. Those runs fall
                                ' straight through to the final updates.
                                Dim SituacaoNfse As Boolean
                                SituacaoNfse = True

                                Select Case Ds_Software_NFSE
                                    Case "E-TRANSPARENCIA"
                                        SituacaoNfse = False
                                    Case "PRÓPRIO DO MUNICÍPIO"

                                        Select Case nfse.Cod_Rais_Municipio
                                            Case "3506508", "3534708", "4307005", "3136702", "1600600", "3534401", "3205002"
                                                SituacaoNfse = False
                                        End Select

                                End Select

                                If SituacaoNfse Then

                                    ' The provider needs time to process the lot, so the calling
                                    ' thread sleeps before consulting; values are milliseconds.
                                    ' For example, 30000 is 30 s, ISSNET waits 50 s and ABACO 5 s.
                                    ' The NOTA LEGAL group does not wait.
                                    Select Case Ds_Software_NFSE

                                        Case "CONSIST e.ISS", "DSFNET", "GOVBR", "MODERNA", "PRÓPRIO DO MUNICÍPIO", "SIMPLISS"
                                            System.Threading.Thread.Sleep(30000)

                                        Case "NOTA LEGAL", "GOV-DIGITAL", "BHSISS", "THEMA"

                                        Case "GINFES", "WEBISS", "GINFES-FORTALEZA"
                                            System.Threading.Thread.Sleep(40000)

                                        Case "ISSNET"
                                            System.Threading.Thread.Sleep(50000)

                                        Case "ABACO"
                                            System.Threading.Thread.Sleep(5000)

                                        Case "BOA-NOTA"
                                            System.Threading.Thread.Sleep(25000)

                                        Case Else
                                            System.Threading.Thread.Sleep(30000)

                                    End Select

                                    ' GOVERNA and CONSIST e.ISS are not consulted here, and ISS
                                    ' ONLINE consults only the lot. INFISC consults the situation,
                                    ' then resolves and checks the lot schema and reloads the
                                    ' entry, but sends no lot query afterwards.
                                    Select Case Ds_Software_NFSE
                                        Case "GOVERNA", "CONSIST e.ISS"
                                        Case "ISS ONLINE"
                                            nfse.XML_Consulta_NFSE_Lote(lbl_Cod.Text, Me.ed_Documento.Text, Ds_Software_NFSE)
                                            nfse.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, Me.ed_Documento.Text, Ds_Mensagem, 0)
                                        Case "INFISC"

                                            nfse.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, Me.ed_Documento.Text, Ds_Software_NFSE)
                                            nfse.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, Me.ed_Documento.Text, Ds_Mensagem, 0)

                                            If Not nfse.WebService("ConsultarLoteRps", Ds_Versao_Schema, Ds_Mensagem, True) Then
                                                Exit Function
                                            End If

                                            If Trim(Ds_Versao_Schema) = "" Then
                                                MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Configurado.", 48, My.Application.Info.Title)
                                                Exit Function
                                            End If

                                            If Not File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Codigo_IBGE & "\" & Ds_Versao_Schema & ".xsd") Then
                                                MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Existe.", 48, My.Application.Info.Title)
                                                Exit Function
                                            End If

                                            Codigo_Pesquisado = lbl_Cod.Text
                                            Localizar()

                                            If IsDBNull(TbNotaFaturamento.Fields("NR_PROTOCOLO_NFSE").Value) Then
                                                Exit Function
                                            End If

                                        Case Else

                                            ' The default sequence consults the situation first,
                                            ' validating the request unless the provider is GOVBR.
                                            ' It then resolves the lot-consultation schema and
                                            ' reloads the entry, stopping if there is still no
                                            ' protocol. WEBISS waits a further 40 s before the lot
                                            ' query.
                                            nfse.XML_Consulta_NFSE_Situacao(Me.lbl_Cod.Text, Me.ed_Documento.Text, Ds_Software_NFSE)

                                            If Ds_Software_NFSE <> "GOVBR" Then
                                                If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Codigo_IBGE & "\" & Ds_Versao_Schema & ".xsd", Ds_Software_NFSE, 0) Then
                                                    Exit Function
                                                End If
                                            End If

                                            nfse.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, Me.ed_Documento.Text, Ds_Mensagem, 0)

                                            If Not nfse.WebService("ConsultarLoteRps", Ds_Versao_Schema, Ds_Mensagem, True) Then
                                                Exit Function
                                            End If

                                            If Trim(Ds_Versao_Schema) = "" Then
                                                MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Configurado.", 48, My.Application.Info.Title)
                                                Exit Function
                                            End If

                                            If Not File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Codigo_IBGE & "\" & Ds_Versao_Schema & ".xsd") Then
                                                MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Existe.", 48, My.Application.Info.Title)
                                                Exit Function
                                            End If

                                            Codigo_Pesquisado = lbl_Cod.Text
                                            Localizar()

                                            If IsDBNull(TbNotaFaturamento.Fields("NR_PROTOCOLO_NFSE").Value) Then
                                                Exit Function
                                            End If

                                            Select Case Ds_Software_NFSE
                                                Case "WEBISS"
                                                    System.Threading.Thread.Sleep(40000)
                                            End Select

                                            ' Two municipal codes skip the lot query and jump
                                            ' straight to the final updates. All other providers
                                            ' build the lot request, validate it (GOVBR excepted)
                                            ' and send it.
                                            Select Case Ds_Software_NFSE
                                                Case "PRÓPRIO DO MUNICÍPIO"
                                                    Select Case nfse.Cod_Rais_Municipio
                                                        Case "5208707", "4115200"
                                                            GoTo FIM_CONSULTA_SITUACAO
                                                        Case Else
                                                            nfse.XML_Consulta_NFSE_Lote(lbl_Cod.Text, Me.ed_Documento.Text, Ds_Software_NFSE)
                                                            If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Codigo_IBGE & "\" & Ds_Versao_Schema & ".xsd", Ds_Software_NFSE, 0) Then
                                                                Exit Function
                                                            End If
                                                            nfse.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, Me.ed_Documento.Text, Ds_Mensagem, 0)
                                                    End Select
                                                Case Else
                                                    nfse.XML_Consulta_NFSE_Lote(lbl_Cod.Text, Me.ed_Documento.Text, Ds_Software_NFSE)
                                                    If Ds_Software_NFSE <> "GOVBR" Then
                                                        If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Codigo_IBGE & "\" & Ds_Versao_Schema & ".xsd", Ds_Software_NFSE, 0) Then
                                                            Exit Function
                                                        End If
                                                    End If
                                                    nfse.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, Me.ed_Documento.Text, Ds_Mensagem, 0)
                                            End Select

                                    End Select

                                End If

                            Case "MGM"
                                nfse.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, Me.ed_Documento.Text, Ds_Mensagem, 0)

                        End Select

                End Select

            End If


' Every path that is not stopped earlier reaches this point, including the library path. The
' financial titles are updated from the issued NFS-e, then the entry is reloaded so the status
' read next is current, and then the automatic boleto data is refreshed.
FIM_CONSULTA_SITUACAO:
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Verificando Série NF."
            System.Windows.Forms.Application.DoEvents()

            AtualizarFinanceiroNFSe(lbl_Cod.Text)
            Codigo_Pesquisado = Me.lbl_Cod.Text
            Localizar()

            dadosBoletoAutomaticoNuemeroNfse()

            Cursor.Current = System.Windows.Forms.Cursors.Default

            Select Case Ds_Software_NFSE

                ' For FLY-NOTA and DSFNET an NFS-e that did not reach status 4 turns on the ByVal
                ' flag, which only affects the rest of this call. The flag suppresses printing and
                ' leads to the data-only ending. For example, status 2 sets the flag, skips
                ' printing and returns False.
                Case "FLY-NOTA", "DSFNET"
                    If TbNotaFaturamento.Fields("CD_STATUS_NFSE").Value <> 4 Then
                        X_Somente_Gerar_Dados = True
                    End If

            End Select

            ' The RPS is printed only in interactive runs that have a protocol on screen. SIMPLISS
            ' and COPLAN additionally need a non-empty lbl_RPS. For example, SIMPLISS with an
            ' empty label prints nothing.
            If Not X_Somente_Gerar_Dados Then
                If Not Me.ed_NrProtocoloNFE.Text.Trim.Equals("") Then
                    If Not Funcoes.Contains(Ds_Software_NFSE, {"SIMPLISS", "COPLAN"}) OrElse
                            Not Me.lbl_RPS.Text.Trim.Equals("") Then
                        Relatorio_RPS()
                    End If
                End If
            End If

            If X_Somente_Gerar_Dados Then
                ' In data-only mode status 4 means issued. In that case the protocol and NFS-e
                ' number are appended to DS_OBS and the call returns True; any other status
                ' returns False. A NULL observation is replaced outright and an existing one is
                ' extended after a space. For example, "Obra A" with protocol 123 and number 45
                ' becomes "Obra A Protocolo NFSe: 123 Numero NFSe: 45".
                If TbNotaFaturamento.Fields("CD_STATUS_NFSE").Value = 4 Then

                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando Observação Dados NFS-e."
                    System.Windows.Forms.Application.DoEvents()

                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = CASE WHEN DS_OBS IS NULL THEN 'Protocolo NFSe: ' + CAST(NR_PROTOCOLO_NFSE AS VARCHAR) + ' Numero NFSe: ' + CAST(NR_NUMERO_NFSE AS VARCHAR) ELSE DS_OBS + ' Protocolo NFSe: ' + CAST(NR_PROTOCOLO_NFSE AS VARCHAR) + ' Numero NFSe: ' + CAST(NR_NUMERO_NFSE AS VARCHAR) END WHERE CD_LANCAMENTO = " & Me.lbl_Cod.Text)
                    GravarMD5($"CD_LANCAMENTO = {Me.lbl_Cod.Text}", "TBL_NOTAS_FATURAMENTO", "")
                    Return True

                Else
                    Return False
                End If
            End If

        Catch ex As Exception

            ' Any exception ends the run with the default False. The message first goes through
            ' TratarErroRetornoCertificadoDigital, is tagged with this method's name, and is
            ' reported through Trata_Erros for this form.
            Trata_Erros(TratarErroRetornoCertificadoDigital(ex.Message) & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Function
End Class
