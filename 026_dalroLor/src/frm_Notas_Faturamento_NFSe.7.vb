' Saves a service-invoice billing header from this form into TBL_NOTAS_FATURAMENTO through the
' ADODB recordset TbNotaFaturamento, after validating the fields and the customer's credit. Gravar
' records each validation problem on the main form's ErrorProvider and stops in one place if any
' remain. Otherwise it inserts a row when lbl_Cod is not numeric, or updates the loaded row when
' it is. After Update it generates the tax bases and header totals, checks the tax rules, reloads
' the record through Codigo_Pesquisado and Localizar, and then recalculates payments and
' installments. RecalcularPagamentos passes the saved code in txt_Codigo to the payment service.
Imports System.Reflection
Imports ADODB
Imports CrystalDecisions.[Shared]
Imports CrystalDecisions.CrystalReports.Engine
Imports nMivorio.Tools.MetodosExtensao
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.Helper
Imports Mivorio.Empresarial.Entities.Configuracoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Servico.IntegracaoApiServico
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.WebServices.WebCalculoImpostos

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

#Region "Procedimentos Private"
    ''' <summary>
    ''' Runs validation first and writes only when it passes. A numeric lbl_Cod means the record
    ''' already exists and the row loaded by Localizar is edited; any other value means a new
    ''' record.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Stops when the save button is disabled, so a save started by any other route follows
            ' the button's enabled state.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moves focus off the active control before the fields are read. Formata_Campos then
            ' normalizes their text.
            SendKeys.Send("{TAB}")
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' These checks do not exit. Each one sets a message on its control, so the user sees
            ' every problem at once when Verifica_ErrorProvider is called further down.
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(ed_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Carteira.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_FrPagto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtEmissao.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_SerieNF.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The inactive-series check runs even when the series text is not numeric. In that
            ' case the same control can receive a second message.
            If Not Valida_Serie_Inativa(txt_SerieNF.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Série Inativa, selecione outra.", ErrorIconAlignment.MiddleLeft)
            End If

            ' If the date is outside the allowed edit window, the save stops here without showing
            ' the combined validation message.
            If IsDate(txt_DtEmissao.Text) Then
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If

            ' A discount equal to the total is rejected as well. With services at 100, a discount
            ' of 100 is an error and 99.99 passes. The check only runs when the services value is
            ' above zero.
            If CDbl(ed_VlServicos.Text) > 0 Then
                If CDbl(txt_VlDesconto.Text) >= CDbl(ed_VlServicos.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
                End If
            End If


            '>>>Pendencias financeiras
            If IsNumeric(txt_Cliente.Text) Then
                ' Shows the customer's open receivables with a balance above zero, ordered by due
                ' date. This only informs the user and never sets an error.
                If X_Exibir_Pendecia_Financeira Then
                    Call Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, "")
                End If
            End If

            '>>> Bloqueio Ultima Venda Vencido
            If X_Bloquear_Lcto_Dias_Venda_Vencido Then
                Dim x_fora_pesquisa As Boolean = False

                ' There are three outcomes. If the function returns True, the authorization form
                ' decides through X_Autorizou_Credito. If it returns False and x_fora_pesquisa is
                ' still False, the sale is rejected. If it returns False and x_fora_pesquisa was
                ' set to True, the save continues.
                If Bloqueia_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda, x_fora_pesquisa) Then
                    frm_Chamou = Me.Name & "_Compra_Vencida"
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Not X_Autorizou_Credito Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    Else
                        ' Setting an empty message clears the earlier error on txt_Cliente, so it
                        ' no longer counts in Verifica_ErrorProvider.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                ElseIf x_fora_pesquisa = False Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If

            If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) Then
                ' A False result means the customer is blocked for credit sales. A True result
                ' clears any previous error on the field.
                If Not Get_Cliente_Bloqueado(Me, txt_FrPagto.Text, txt_Cliente.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Faturamento Bloqueado para esse Cliente nas Vendas a Prazo.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If IsNumeric(lbl_Cod.Text) Then
                ' Runs only for existing records, because new records have no numeric lbl_Cod yet.
                Call Verifica_Entidade_Lancamento(Me.TbNotaFaturamento, "CD_CLIENTE", Me.txt_Cliente, Me)
            End If

            ' The operation type is required only when the public-entity configuration applies.
            ' Otherwise any earlier error on that field is cleared so it cannot block the save.
            Dim verificouConfiguracao = VerificaConfiguracaoEntidadePublica()

            If verificouConfiguracao Then
                If Not IsNumeric(txtTipoOperacao.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "Código Tipo Operação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' This is the single abort point for all accumulated field errors.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                Call Loading_Inicia(False)

                Dim X_Param As String = ""

                ' The query on CD_LANCAMENTO = 0 opens an empty set that is ready for AddNew. If
                ' the recordset is already open for an existing record, it stays on the row that
                ' Localizar loaded. If it is open but the record is new, it is reopened so the new
                ' row is not added to the previously loaded set.
                If Me.TbNotaFaturamento.State = ObjectStateEnum.adStateClosed Then
                    X_Param = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = 0)"
                    Me.TbNotaFaturamento.Open(X_Param, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    X_Param = String.Empty
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    Me.TbNotaFaturamento.Close()

                    X_Param = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = 0)"
                    Me.TbNotaFaturamento.Open(X_Param, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    X_Param = String.Empty
                End If

                If Not IsNumeric(Me.lbl_Cod.Text) Then
                    ' The creator and origin are set only on insert. CD_USUARIOAT below is
                    ' overwritten on every save.
                    TbNotaFaturamento.AddNew()
                    TbNotaFaturamento.Fields("CD_USUARIO").Value = Codigo_Usuario
                    TbNotaFaturamento.Fields("CD_ORIGEM_DADOS").Value = 0
                End If

                TbNotaFaturamento.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                TbNotaFaturamento.Fields("CD_STATUS").Value = ed_Status.Text
                TbNotaFaturamento.Fields("CD_EMPRESA").Value = Codigo_Empresa
                TbNotaFaturamento.Fields("CD_CLIENTE").Value = txt_Cliente.Text
                TbNotaFaturamento.Fields("CD_FILIAL").Value = ed_Filial.Text
                TbNotaFaturamento.Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                TbNotaFaturamento.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                TbNotaFaturamento.Fields("CD_SERIE_NF").Value = txt_SerieNF.Text
                ' Always stores 9, the code this form uses for no freight.
                TbNotaFaturamento.Fields("CD_FRETE").Value = 9 '>>> PADRAO, SEM OCORRENCIA DE FRETE
                TbNotaFaturamento.Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                TbNotaFaturamento.Fields("DS_OBS").Value = txt_OBS.Text
                ' An empty intermediary is stored as NULL instead of an empty string.
                TbNotaFaturamento.Fields("CD_INTERMEDIARIO_SERVICO").Value = If(txt_IntermediarioServico.Text <> "", txt_IntermediarioServico.Text, DBNull.Value)
                If IsNumeric(txt_Moeda.Text) Then
                    TbNotaFaturamento.Fields("CD_MOEDA").Value = txt_Moeda.Text
                Else
                    TbNotaFaturamento.Fields("CD_MOEDA").Value = DBNull.Value
                End If
                TbNotaFaturamento.Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)
                TbNotaFaturamento.Fields("NR_FINALIDADE_NFE").Value = txt_FinalidadeNFSe.Text.ToInt
                TbNotaFaturamento.Fields("NR_TIPO_FINALIDADE_NFE").Value = cmb_TipoNotaFinalidade.SelectedValue

                If IsNumeric(txt_TabelaContabil.Text) Then
                    TbNotaFaturamento.Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text
                Else
                    TbNotaFaturamento.Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                End If

                If IsNumeric(txt_OBSSped.Text) Then
                    TbNotaFaturamento.Fields("CD_MENSAGEM").Value = txt_OBSSped.Text
                Else
                    TbNotaFaturamento.Fields("CD_MENSAGEM").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                    TbNotaFaturamento.Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
                Else
                    TbNotaFaturamento.Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value
                End If

                If IsNumeric(txt_Cidade.Text) Then
                    TbNotaFaturamento.Fields("CD_MUNICIPIO_SERVICO").Value = txt_Cidade.Text
                Else
                    TbNotaFaturamento.Fields("CD_MUNICIPIO_SERVICO").Value = DBNull.Value
                End If

                ' Unlike the other optional codes, a non-numeric value here leaves the field
                ' unchanged instead of setting it to NULL.
                If IsNumeric(txt_IntermediadorPagamento.Text) Then
                    TbNotaFaturamento.Fields("CD_INTERMEDIADOR_PAGAMENTO").Value = txt_IntermediadorPagamento.Text
                End If

                If txt_DtCompetencia.Text <> "" Then
                    ' With UtilizaApi = 3 the field holds a full date, and text shorter than 8
                    ' characters falls back to the emission date. Otherwise the field holds month
                    ' and year, and "01/" is prefixed to store the first day of that month. For
                    ' example, text of the form MM/yyyy becomes 01/MM/yyyy.
                    If _configuracaoNfse IsNot Nothing AndAlso _configuracaoNfse.UtilizaApi = 3 Then
                        TbNotaFaturamento.Fields("DT_COMPETENCIA").Value = If(Len(txt_DtCompetencia.Text) < 8, Convert.ToDateTime(txt_DtEmissao.Text), Convert.ToDateTime(txt_DtCompetencia.Text))
                    Else
                        TbNotaFaturamento.Fields("DT_COMPETENCIA").Value = Convert.ToDateTime($"01/{txt_DtCompetencia.Text}")
                    End If
                End If

                ' The document number and key are taken from the screen only in retroactive entry.
                ' Otherwise they are left as stored.
                If X_Digitacao_Retroativa Then
                    If IsNumeric(ed_Documento.Text) Then
                        TbNotaFaturamento.Fields("NR_DOCUMENTO").Value = ed_Documento.Text
                    End If
                    If IsNumeric(ed_NFE.Text) Then
                        TbNotaFaturamento.Fields("NR_CHAVE_NFE").Value = ed_NFE.Text
                    End If
                End If

                ' The discount is written only when the values were changed. Otherwise the stored
                ' discount is kept.
                If X_Alterou_Valores Then
                    TbNotaFaturamento.Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                End If

                '>>>Busca Inscrição Estadual para Substituição Tributária
                frm_Principal.st_Status.Text = "Aguarde.. Pesquisando se Filial Possui Inscrição ST."
                Application.DoEvents()

                ' The same filter, built from the customer's state, the company and the branch, is
                ' used twice. It first counts rows, then reads NR_IE. When there is no match,
                ' NR_IE_ST is set to NULL.
                If Busca_Count("SEL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO", "DS_UF = '" & Busca_UF_Entidades(Me, txt_Cliente.Text) & "' AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & ed_Filial.Text) > 0 Then
                    TbNotaFaturamento.Fields("NR_IE_ST").Value = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name,
                                                                                    Name, "NR_IE",
                                                                                    "SEL_EMPRESAS_FILIAIS_SUBSTITUTO_TRIBUTARIO",
                                                                                    "DS_UF = '" & Busca_UF_Entidades(Me, txt_Cliente.Text) & "' AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & ed_Filial.Text, "", "")
                Else
                    TbNotaFaturamento.Fields("NR_IE_ST").Value = DBNull.Value
                End If

                ' Uses the server's clock instead of the workstation's.
                TbNotaFaturamento.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If IsNumeric(txtTipoOperacao.Text) Then
                    TbNotaFaturamento.Fields("NR_TIPO_OPERACAO_PUBLICO").Value = txtTipoOperacao.Text
                Else
                    TbNotaFaturamento.Fields("NR_TIPO_OPERACAO_PUBLICO").Value = DBNull.Value
                End If

                ' After Update, CD_LANCAMENTO holds the saved key, including the generated key for
                ' a new row. The services below read it.
                TbNotaFaturamento.Update()

                Dim lancamentoImposto = New LancamentoImpostoServico(TipoLancamentoImpostoServico.NotaFiscal)
                ' The tax bases are generated before the header totals are calculated, and both
                ' use the same key. LongValue turns a missing key into 0.
                lancamentoImposto.GerarBaseCalculoImpostosServicos(CInt(LongValue(TbNotaFaturamento.Fields("CD_LANCAMENTO"), 0)))

                _reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_FATURAMENTO", TbNotaFaturamento.Fields("CD_LANCAMENTO").Value, txt_Cliente.Text)

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                Application.DoEvents()

                ' For a new record, the key is copied into lbl_Cod and txt_Codigo, so a later save
                ' takes the update path.
                If Not IsNumeric(lbl_Cod.Text) Then
                    lbl_Cod.Text = TbNotaFaturamento.Fields("CD_LANCAMENTO").Value
                    txt_Codigo.Text = lbl_Cod.Text

                    Codigo_Pesquisado = lbl_Cod.Text
                    Call Localizar()

                Else
                    Codigo_Pesquisado = lbl_Cod.Text
                    Call Localizar()
                End If

                ' The record is reloaded after the tax rule check, so the form shows what is
                ' stored after that check runs.
                Verifica_Regra_Impostos(Me, lbl_Cod.Text, 1)

                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()

                ' Payments and installments are recalculated only when a record code is present.
                If txt_Codigo.Text <> "" Then
                    RecalcularPagamentos()
                    GerarParcelasAutomaticamente(False)
                End If

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' On any failure, edits not yet sent by Update are discarded, including a row just
            ' added with AddNew. This happens only when the recordset is open (State 1) and
            ' positioned on a row.
            If TbNotaFaturamento.State = 1 AndAlso Not TbNotaFaturamento.BOF AndAlso Not TbNotaFaturamento.EOF Then TbNotaFaturamento.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates the receivable payments of the invoice identified by txt_Codigo, so it must run
    ''' after the record has been saved and its code filled in.
    ''' </summary>
    Private Sub RecalcularPagamentos()
        Dim pagamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Fatura, TipoPagamento.Receber, txt_Codigo.Text)
        pagamentoServico.RecalcularPagamentos()
    End Sub
#End Region
End Class
