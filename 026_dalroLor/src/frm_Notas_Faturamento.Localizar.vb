' Loads a saved invoice entry into the screen and keeps the screen's status fields in step with
' it. Localizar reads one row of SEL_NOTAS_FATURAMENTO for Codigo_Pesquisado, fills code fields,
' values, dates and description labels, and builds the NF-e and NFS-e status texts. It then sets
' buttons and loads the totals. Novo clears the screen for a new entry instead.
' AtualizarStatusLancamento writes both the stored status (_statusLancamento, which the slip
' routine checks) and the displayed one, so it must run after the NF-e status is known.
Imports System.ComponentModel
Imports System.Reflection
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports nMivorio.Tools
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports nMivorio.Utils.Extensions

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Base repository the payment-form validation is built on, as in the sibling invoice screens.
    ''' </summary>
    Private Repositorio As New Mivorio.Empresarial.Repositorio.RepositorioBase

    ''' <summary>
    ''' Loads the entry in Codigo_Pesquisado (SEL_NOTAS_FATURAMENTO) into the screen: the reverse of
    ''' Gravar. Zero means no pending search. An entry with no series gets the branch's active
    ''' series, saved at once, and is then loaded again.
    ''' </summary>
    Public Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            ' Without the recordset object nothing is loaded, and Codigo_Pesquisado keeps its
            ' value for a later call.
            If TbNotaFaturamento Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            With TbNotaFaturamento

                ' State 1 is adStateOpen. The same recordset object is reused for every load, and
                ' ADO does not allow Open on a recordset that is already open.
                If .State = 1 Then .Close()

                Loading_Principal(True)

                ' The view is filtered by the entry code, and only the current row is read below.
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 1, TbNotaFaturamento, "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & CLng(Codigo_Pesquisado) & ")")

                ' The search is done: the code is cleared so a later call does not reload it.
                Codigo_Pesquisado = 0

                ' When the entry is not found, the screen keeps what it already showed. Because
                ' Codigo_Pesquisado is already zero, a repeated call does nothing.
                If .RecordCount = 0 Then
                    Loading_Principal(False)
                    Exit Sub
                End If

                ' Lancamento is rebuilt from the key columns before any control is filled.
                Lancamento = New Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal With {
                    .Codigo = TbNotaFaturamento.Fields("CD_LANCAMENTO").Value,
                    .CodigoEmpresa = TbNotaFaturamento.Fields("CD_EMPRESA").Value,
                    .CodigoFilial = TbNotaFaturamento.Fields("CD_FILIAL").Value,
                    .CodigoEntidade = TbNotaFaturamento.Fields("CD_CLIENTE").Value
                }

                ' A NULL or non-numeric column leaves its control untouched, so that control keeps
                ' the text it had before this load. The entry code goes to both txt_Codigo and
                ' lbl_Cod, and the form's other routines read one or the other.
                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then txt_Codigo.Text = .Fields("CD_LANCAMENTO").Value
                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then lbl_Cod.Text = .Fields("CD_LANCAMENTO").Value
                If IsNumeric(.Fields("CD_SINTEGRA").Value) Then lbl_Cod_Modelo.Text = .Fields("CD_SINTEGRA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_CLIENTE").Value) Then txt_Cliente.Text = .Fields("CD_CLIENTE").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_SERIE_NF").Value) Then txt_SerieNF.Text = .Fields("CD_SERIE_NF").Value
                If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                If IsNumeric(.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then txt_Transportador_Redespacho.Text = .Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                If IsNumeric(.Fields("CD_VEICULO").Value) Then txt_Veiculo.Text = .Fields("CD_VEICULO").Value
                If IsNumeric(.Fields("CD_MOEDA").Value) Then txt_Moeda.Text = .Fields("CD_MOEDA").Value
                If IsNumeric(.Fields("CD_MENSAGEM").Value) Then txt_OBSSped.Text = .Fields("CD_MENSAGEM").Value
                If IsNumeric(.Fields("CD_ENTIDADE_INTERMEDIADOR").Value) Then txtEntidadeIntermediador.Text = .Fields("CD_ENTIDADE_INTERMEDIADOR").Value
                If IsNumeric(.Fields("CD_INTERMEDIADOR_PAGAMENTO").Value) Then txtIntermediadorPagador.Text = .Fields("CD_INTERMEDIADOR_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_TOMADOR_FRETE").Value) Then txt_tomador_Frete.Text = .Fields("CD_TOMADOR_FRETE").Value
                If IsNumeric(.Fields("CD_VENDEDOR_INDICADOR").Value) Then txt_Vendedor_Indicador_Venda.Text = .Fields("CD_VENDEDOR_INDICADOR").Value
                If IsNumeric(.Fields("CD_CONVENIO").Value) Then lbl_Convenio.Text = .Fields("CD_CONVENIO").Value
                If IsNumeric(.Fields("CD_FRETE").Value) Then txt_Frete.Text = .Fields("CD_FRETE").Value
                If IsNumeric(.Fields("CD_MUNICIPIO_SERVICO").Value) Then txtCidade.Text = .Fields("CD_MUNICIPIO_SERVICO").Value
                If IsNumeric(.Fields("CD_INTERMEDIARIO_SERVICO").Value) Then txt_IntermediarioServico.Text = .Fields("CD_INTERMEDIARIO_SERVICO").Value
                If IsNumeric(.Fields("CD_UNIDADE_PRODUTIVA").Value) Then txtUnidadeProdutiva.Text = .Fields("CD_UNIDADE_PRODUTIVA").Value
                If IsNumeric(.Fields("CD_ULTIMA_CLASSIFICACAO").Value) Then txtUltimaClassificacao.Text = .Fields("CD_ULTIMA_CLASSIFICACAO").Value
                If IsNumeric(.Fields("CD_OBRA").Value) Then txtObra.Text = .Fields("CD_OBRA").Value
                If IsNumeric(.Fields("CD_ORDEM_SERVICO").Value) Then txt_CdOrdemServico.Text = .Fields("CD_ORDEM_SERVICO").Value
                If IsNumeric(.Fields("CD_TABELA_CONTABIL").Value) Then txt_TabelaContabil.Text = .Fields("CD_TABELA_CONTABIL").Value
                If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                If IsNumeric(.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value) Then txtEnderecoEntrega.Text = .Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value
                If IsNumeric(.Fields("NR_ITEM_ENDERECO_RETIRADA_NF").Value) Then txtLocalRetirada.Text = .Fields("NR_ITEM_ENDERECO_RETIRADA_NF").Value
                If IsNumeric(.Fields("NR_TIPO_NFE").Value) Then txt_Tipo_NFe.Text = .Fields("NR_TIPO_NFE").Value

                If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then
                    lbl_Orcamento.Text = "Nota Fiscal Referente ao Orçamento: " & .Fields("CD_ORCAMENTO").Value
                Else
                    lbl_Orcamento.Text = ""
                End If
                ' An imported-budgets value replaces the single budget text when both exist. For
                ' example, CD_ORCAMENTO 15 with CD_ORCAMENTOS_IMPORTADOS "15, 16" shows the
                ' imported list.
                If Not IsDBNull(.Fields("CD_ORCAMENTOS_IMPORTADOS").Value) Then lbl_Orcamento.Text = "Nota Fiscal Referente ao Orçamento: " & .Fields("CD_ORCAMENTOS_IMPORTADOS").Value

                ' The NF-e status goes first: the entry status shown depends on it.
                AtualizarStatusNfe(Trim(CStr(If(IsNumeric(.Fields("CD_STATUS_NFE_RETORNO").Value), .Fields("CD_STATUS_NFE_RETORNO").Value, ""))).ToInt(),
                                   Trim(CStr(If(Not IsDBNull(.Fields("DS_STATUS_NFE_RETORNO").Value), .Fields("DS_STATUS_NFE_RETORNO").Value, ""))))
                ' The cancellation protocol date is passed as text, or as an empty string when the
                ' column is not a date.
                AtualizarDescricaoStatusNfeDataCancelamento(Trim(CStr(If(IsDate(.Fields("DT_PROTOCOLO_NFE_CANCELAMENTO").Value), .Fields("DT_PROTOCOLO_NFE_CANCELAMENTO").Value, ""))))
                ' A NULL or non-numeric status is passed to ToInt as empty text.
                AtualizarStatusLancamento(Trim(CStr(If(IsNumeric(.Fields("CD_STATUS").Value), .Fields("CD_STATUS").Value, ""))).ToInt())

                If IsNumeric(.Fields("VL_FRETE").Value) Then txt_VlFrete_NF.Text = .Fields("VL_FRETE").Value
                If IsNumeric(.Fields("VL_SEGURO").Value) Then txt_VlSeguro.Text = .Fields("VL_SEGURO").Value
                If IsNumeric(.Fields("VL_OUTRAS").Value) Then txt_VlOutras.Text = .Fields("VL_OUTRAS").Value
                If IsNumeric(.Fields("VL_DESCONTO").Value) Then txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                If IsNumeric(.Fields("VL_FRETE_FOB").Value) Then txt_VlFrete_FOB.Text = .Fields("VL_FRETE_FOB").Value
                If IsNumeric(.Fields("PR_DESCONTO_FINANCEIRO").Value) Then txt_PrDesconto_Financeiro.Text = .Fields("PR_DESCONTO_FINANCEIRO").Value
                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then txt_QtdeVolumes.Text = .Fields("NR_QUANTIDADE").Value
                If IsNumeric(.Fields("NR_PESO_LIQUIDO").Value) Then txt_NrPeso_Liquido.Text = .Fields("NR_PESO_LIQUIDO").Value
                If IsNumeric(.Fields("NR_PESO_BRUTO").Value) Then txt_NrPeso_Bruto.Text = .Fields("NR_PESO_BRUTO").Value
                If IsNumeric(.Fields("VL_TOTAL").Value) Then ed_VlTotalNF.Text = .Fields("VL_TOTAL").Value

                ' A positive rate is shown with four decimals and the currency total recalculated.
                If IsNumeric(.Fields("VL_COTACAO").Value) Then txt_VlCotacao.Text = .Fields("VL_COTACAO").Value
                If IsNumeric(.Fields("VL_COTACAO").Value) AndAlso .Fields("VL_COTACAO").Value > 0 Then
                    txt_VlCotacao.Text = Format(.Fields("VL_COTACAO").Value, "N4")
                    ' Runs only for a positive rate, after the box is rewritten. With a rate of 0
                    ' the raw text stays and the currency total is not recalculated.
                    CalcularTotalMoeda()
                End If

                ' Unlike the numeric fields above, the NF-e key, protocol and document number are
                ' cleared when NULL, so no value from the previous entry remains. An empty key is
                ' what opens the NFS-e block further down.
                If Not IsDBNull(.Fields("NR_CHAVE_NFE").Value) Then ed_NFE.Text = .Fields("NR_CHAVE_NFE").Value Else ed_NFE.Text = ""
                If Not IsDBNull(.Fields("NR_PROTOCOLO_NFE").Value) Then ed_NrProtocoloNFE.Text = .Fields("NR_PROTOCOLO_NFE").Value Else ed_NrProtocoloNFE.Text = ""
                If Not IsDBNull(.Fields("NR_DOCUMENTO").Value) Then ed_Documento.Text = .Fields("NR_DOCUMENTO").Value Else ed_Documento.Text = ""
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("DS_ESPECIE").Value) Then txt_Especie.Text = .Fields("DS_ESPECIE").Value
                If Not IsDBNull(.Fields("DS_MARCA").Value) Then txt_Marca.Text = .Fields("DS_MARCA").Value
                If Not IsDBNull(.Fields("DS_LACRES").Value) Then txt_Lacres.Text = .Fields("DS_LACRES").Value
                If Not IsDBNull(.Fields("NR_ORDEM_COMPRA").Value) Then txt_NrOrdemCompra.Text = .Fields("NR_ORDEM_COMPRA").Value
                If Not IsDBNull(.Fields("DS_LOCAL_EMBARQUE_EXPORTACAO").Value) Then txt_Local_Embarque.Text = .Fields("DS_LOCAL_EMBARQUE_EXPORTACAO").Value
                If Not IsDBNull(.Fields("DS_UF_EMBARQUE_EXPORTACAO").Value) Then txt_UF_Embarque.Text = .Fields("DS_UF_EMBARQUE_EXPORTACAO").Value
                If Not IsDBNull(.Fields("DS_NUMERACAO_VOLUMES").Value) Then txt_NrVolumes.Text = .Fields("DS_NUMERACAO_VOLUMES").Value
                If Not IsDBNull(.Fields("NR_ORDEM_CARREGAMENTO").Value) Then txt_NrOrdemCarregamento.Text = .Fields("NR_ORDEM_CARREGAMENTO").Value

                If IsDate(.Fields("DT_EMISSAO").Value) Then txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                ' Only the date part of the departure is shown; the time comes from HR_SAIDA into
                ' its own box.
                If IsDate(.Fields("DT_SAIDA").Value) Then txt_DtSaida.Text = Format(.Fields("DT_SAIDA").Value, "dd/MM/yyyy")
                If Not IsDBNull(.Fields("HR_SAIDA").Value) Then txt_Hora_Saida.Text = .Fields("HR_SAIDA").Value
                If IsDate(.Fields("DT_PREVISAO_ENTREGA").Value) Then txtDtPrevisaoEntrega.Text = Format(.Fields("DT_PREVISAO_ENTREGA").Value, "dd/MM/yyyy")
                ' The registration and update moments are shown with the default date-to-text
                ' conversion, unformatted.
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                ' Gravar stores the competence as the first day of the typed MM/yyyy.
                If IsDate(.Fields("DT_COMPETENCIA").Value) Then txt_DtCompetencia.Text = Format(CDate(.Fields("DT_COMPETENCIA").Value), "MM/yyyy")

                ' The combos hold "code - description" items; Gravar stores the first character.
                If Not IsDBNull(.Fields("NR_DESTINO_OPERACAO").Value) Then SelecionarItemCombo(cmb_Nr_Destino_Operacao, CStr(.Fields("NR_DESTINO_OPERACAO").Value))
                If Not IsDBNull(.Fields("NR_IND_PRES").Value) Then SelecionarItemCombo(cmb_Nr_Ind_Pres, CStr(.Fields("NR_IND_PRES").Value))
                ' These three combos are selected by position: the stored number is the item
                ' index, so 1 selects the second item. A number equal to or above the item count
                ' leaves the current selection.
                If IsNumeric(.Fields("X_INTERMEDIADOR_MARKETPLACE").Value) AndAlso CInt(.Fields("X_INTERMEDIADOR_MARKETPLACE").Value) < cmbIntermediadorMarketplace.Items.Count Then cmbIntermediadorMarketplace.SelectedIndex = CInt(.Fields("X_INTERMEDIADOR_MARKETPLACE").Value)
                If IsNumeric(.Fields("X_FATURAMENTO_AUTORIZADO").Value) AndAlso CInt(.Fields("X_FATURAMENTO_AUTORIZADO").Value) < cmb_Aut_Fat.Items.Count Then cmb_Aut_Fat.SelectedIndex = CInt(.Fields("X_FATURAMENTO_AUTORIZADO").Value)
                If IsNumeric(.Fields("X_DISPENSADO_LICITACAO").Value) AndAlso CInt(.Fields("X_DISPENSADO_LICITACAO").Value) < cmbDispensadoLicicacao.Items.Count Then cmbDispensadoLicicacao.SelectedIndex = CInt(.Fields("X_DISPENSADO_LICITACAO").Value)

                If IsNumeric(.Fields("NR_TIPO_OPERACAO_PUBLICO").Value) Then txtTipoOperacao.Text = .Fields("NR_TIPO_OPERACAO_PUBLICO").Value

                Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                ' NFS-e details are shown only when there is no NF-e key.
                lbl_RPS.Text = ""
                ' A NULL or 0 status also means there is no NFS-e. In this block the NFS-e
                ' protocol replaces the NF-e protocol shown in ed_NrProtocoloNFE.
                If Trim(ed_NFE.Text) = "" AndAlso IsNumeric(.Fields("CD_STATUS_NFSE").Value) AndAlso .Fields("CD_STATUS_NFSE").Value <> 0 Then
                    If Not IsDBNull(.Fields("NR_PROTOCOLO_NFSE").Value) Then ed_NrProtocoloNFE.Text = .Fields("NR_PROTOCOLO_NFSE").Value.ToString()
                    If Not IsDBNull(.Fields("NR_NUMERO_NFSE").Value) Then
                        lbl_RPS.Text = "NFS-e Nr.: " & .Fields("NR_NUMERO_NFSE").Value
                        ' The NFS-e number and verification code are kept in form fields,
                        ' alongside Cod_Lancamento_RPS set below.
                        Nr_Documento_RPS = CStr(.Fields("NR_NUMERO_NFSE").Value)
                    End If
                    If Not IsDBNull(.Fields("NR_LOTE_NFSE").Value) Then lbl_RPS.Text = lbl_RPS.Text & "  Lote: " & .Fields("NR_LOTE_NFSE").Value
                    If Not IsDBNull(.Fields("DS_VERIFICACAO_NFSE").Value) Then
                        lbl_RPS.Text = lbl_RPS.Text & "  Cód. Verificação: " & .Fields("DS_VERIFICACAO_NFSE").Value
                        Ds_Codigo_RPS = CStr(.Fields("DS_VERIFICACAO_NFSE").Value)
                    End If
                    ' Status 1, 2, 3 and 5 replace the whole label, dropping the number, lot and
                    ' code built above; 4 appends to them. For example, number 120, lot 7 and code
                    ' AB give "NFS-e Nr.: 120  Lote: 7  Cód. Verificação: AB   LOTE NFS-e
                    ' PROCESSADO COM SUCESSO.". Any other status keeps the details alone.
                    Select Case .Fields("CD_STATUS_NFSE").Value
                        Case 1
                            lbl_RPS.Text = "LOTE NFS-e NÃO RECEBIDO."
                        Case 2
                            lbl_RPS.Text = "LOTE NFS-e NÃO PROCESSADO."
                        Case 3
                            lbl_RPS.Text = "LOTE NFS-e PROCESSADO COM ERRO."
                        Case 4
                            lbl_RPS.Text = lbl_RPS.Text + "   LOTE NFS-e PROCESSADO COM SUCESSO."
                        Case 5
                            lbl_RPS.Text = "NFS-e CANCELADA."
                    End Select
                End If
                ' Set for every loaded entry, whether it has an NFS-e or not.
                Cod_Lancamento_RPS = txt_Codigo.Text

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' The payment label joins the view's payment form description with the
                ' descriptions of every payment recorded for this entry as a receivable.
                Dim pagamentoLancamento = New PagamentoLancamentoServico(OrigemPagamento.Nota, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, CInt(txt_Codigo.Text))
                lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value & " " & pagamentoLancamento.ObterDescricoesTodosPagamentos()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                ' Only DS_CLIENTE is checked; CNPJ, state registration, city and UF are
                ' concatenated as they come.
                If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then lbl_Cliente.Text = .Fields("DS_CLIENTE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ_CLIENTE").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE_CLIENTE").Value & "  -  " & .Fields("DS_CIDADE_CLIENTE").Value & "/" & .Fields("DS_UF_CLIENTE").Value
                If Not IsDBNull(.Fields("DS_SERIE_NF").Value) Then lbl_SerieNF.Text = .Fields("DS_SERIE_NF").Value
                If Not IsDBNull(.Fields("DS_MOEDA").Value) Then lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                If Not IsDBNull(.Fields("DS_MENSAGEM").Value) Then lbl_OBSSped.Text = .Fields("DS_MENSAGEM").Value
                If Not IsDBNull(.Fields("DS_VENDEDOR_INDICADOR").Value) Then lbl_Vendedor_Indicador_Venda.Text = .Fields("DS_VENDEDOR_INDICADOR").Value
                If Not IsDBNull(.Fields("DS_USUARIO_AUTORIZOU_CREDITO").Value) Then lbl_UsuarioAutorizou_Credito.Text = .Fields("DS_USUARIO_AUTORIZOU_CREDITO").Value
                If Not IsDBNull(.Fields("DS_MUNICIPIO_SERVICO").Value) Then lbl_Cidade.Text = .Fields("DS_MUNICIPIO_SERVICO").Value
                If Not IsDBNull(.Fields("DS_INTERMEDIARIO_SERVICO").Value) Then lbl_IntermediarioServico.Text = .Fields("DS_INTERMEDIARIO_SERVICO").Value
                If Not IsDBNull(.Fields("DS_TABELA_CONTABIL").Value) Then lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                ' The price table label needs both the code and the description to be present.
                If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) AndAlso Not IsDBNull(.Fields("DS_TABELA_PRECO").Value) Then lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value

                ' The credit-limit text is appended to the client label built above, so this line
                ' must stay after it.
                lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
                lbl_Tipo_NFe.Text = Get_Tipo_NFe(txt_Tipo_NFe.Text)

                ' A missing series is filled from the default series or the branch's active one,
                ' saved to the entry, and the entry is loaded again with it.
                If Not IsNumeric(txt_SerieNF.Text) Then
                    Dim Canc_Serie As New CancelEventArgs
                    Dim StSerieNota As String

                    ' A configured default series wins. Otherwise the lookup uses the active
                    ' series for the entry's branch in ed_Filial and the session company.
                    If IsNumeric(Nr_Serie_Padrao_NF) Then
                        StSerieNota = Nr_Serie_Padrao_NF
                    Else
                        StSerieNota = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SERIE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1", "", "")
                    End If

                    If IsNumeric(StSerieNota) Then
                        txt_SerieNF.Text = StSerieNota
                        ' The series field's Validating handler is called directly with a new
                        ' CancelEventArgs, so the same validation runs as when the user leaves the
                        ' field. Its Cancel flag is not read.
                        txt_SerieNF_Validating(Me, Canc_Serie)
                        txt_DescCampo = ""
                        ' The series is written to the row and GravarMD5 is run for it before the
                        ' entry is reloaded.
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_SERIE_NF = " & txt_SerieNF.Text & " WHERE CD_LANCAMENTO = " & lbl_Cod.Text)
                        GravarMD5($"CD_LANCAMENTO = {lbl_Cod.Text}", "TBL_NOTAS_FATURAMENTO", "")
                        ' Codigo_Pesquisado was cleared above, so it is set again for the nested
                        ' Localizar to pass its zero check. That call finds a numeric series and
                        ' does not recurse again. Exit Sub stops this outer call from finishing
                        ' with the old row.
                        Codigo_Pesquisado = CLng(lbl_Cod.Text)
                        Localizar()
                        Exit Sub
                    End If

                    ' With no series available the user is warned and the form closes.
                    MsgBox("Nenhuma Série de Nota Fiscal esta Vinculada para a Filial Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Me.Close()
                    Loading_Principal(False)
                    Exit Sub
                End If

                ' Button state 4 is used after a load; Novo uses 1.
                Controla_Botoes(4)

                ' _statusNfe was set by AtualizarStatusNfe above. The denegation mark is appended
                ' after AtualizarStatusLancamento has written lbl_Status, so it is not
                ' overwritten.
                If {EStatusNfe.Denegada301, EStatusNfe.Denegada302}.Contains(_statusNfe) Then
                    lbl_Status.Text += " [ NF-e DENEGADA ]."
                End If

                Verifica_Serie_NF()
                ' The NF-e personalization check runs only when btn_NFE is enabled at this point.
                If btn_NFE.Enabled Then Verifica_Personalizacao_NFE()

                Loading_Principal(False)

            End With

            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text
            End If
            ' Totals are loaded only after the recordset block has finished, for every load that
            ' reaches here.
            Carrega_Totais_NF()
            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The loading overlay is hidden before the error is reported so it does not stay on
            ' screen.
            Loading_Principal(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the combo item whose text starts with the stored code (the items read
    ''' "code - description").
    ''' </summary>
    Private Sub SelecionarItemCombo(ByVal combo As ComboBox, ByVal codigo As String)
        ' The first item whose text starts with the code wins, so code 1 also matches an item
        ' starting with 10 if that item comes first. No match leaves the selection unchanged.
        For i = 0 To combo.Items.Count - 1
            If combo.Items(i).ToString().StartsWith(codigo) Then
                combo.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the screen for a new entry. Comando 0 is the keyboard or button path: it does nothing
    ''' while btn_Novo is disabled and offers to save an entry being edited. Comando 2 also closes
    ''' the entry left open by a query.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Me.btn_Novo.Enabled = False Then Exit Sub

                If Me.btn_Editar.Enabled = False Then
                    ' Yes runs Gravar(0) before the screen is cleared; No clears it without
                    ' saving.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If Me.TbNotaFaturamento.State = 1 Then Me.TbNotaFaturamento.Close()
            End If

            Call Type_Cast(Me)

            Formata_Campos()

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
            ' Focus goes to the client field, the first input of a new entry.
            Me.txt_Cliente.Select()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the entry status: code in ed_Status, description in lbl_Status. An entry whose NF-e is
    ''' authorized is shown as closed, while _statusLancamento keeps the stored status.
    ''' </summary>
    Private Sub AtualizarStatusLancamento(valorStatusLancamento As Integer)
        ' The stored code is converted with 0 as the fallback given to ToEnum.
        Dim statusLancamento As EStatusLancamento? = valorStatusLancamento.ToEnum(CType(0, EStatusLancamento))
        ' _statusLancamento keeps the stored status. dadosBoletoAutomaticoNuemeroNfse checks it
        ' for Finalizado, so the slip decision ignores the display override below.
        _statusLancamento = statusLancamento.Value

        If _statusNfe = EStatusNfe.Autorizada Then
            statusLancamento = EStatusLancamento.Fechada
        End If

        ' _statusLancamentoFicticio holds the status as displayed, after the override.
        _statusLancamentoFicticio = statusLancamento.Value
        ' A status of 0 counts as none, so both status controls come out empty.
        If statusLancamento = 0 Then
            statusLancamento = Nothing
        End If

        ed_Status.Text = If(statusLancamento, "")
        lbl_Status.Text = If(statusLancamento?.BuscarDescricaoEnumerador(), "")
    End Sub

End Class
