' Loads one payment-method record, chosen by Codigo_Pesquisado, from the
' SEL_FINANCEIRO_FORMAS_PAGAMENTO view into the form's controls through the shared ADODB recordset
' TbFrPagto. Code, amount, percentage and date columns go into text boxes and labels only when
' they hold usable values. Flag and option columns become combo box indexes, so each combo's item
' order must match the stored numbers. After the fields are filled, branch links may be loaded,
' the intervals grid is reloaded and the buttons are switched to their post-search state. Any
' exception is passed to Trata_Erros together with the method name.
Imports ADODB
Imports System.Windows.Forms.DataVisualization.Charting
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.IntegracaoDeskManager

Partial Public Class frm_Forma_Pagamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects the caller to set Codigo_Pesquisado first, and consumes it, so a second call without
    ''' a new code does nothing.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' With no search code there is nothing to load, so the method leaves before touching
            ' the status bar or the loading indicator.
            If Codigo_Pesquisado = Nothing Then Exit Sub
            Type_Cast(Me)
            Dim Sql As String = ""
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the "Aguarde" status text repaint before the query blocks the UI
            ' thread.
            Application.DoEvents()
            Loading_Inicia(False)
            With TbFrPagto
                ' An ADO Recordset raises an error if Open is called while it is already open, so
                ' a recordset left open by an earlier search is closed first.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                'Código
                Sql = "SELECT * FROM DBO.SEL_FINANCEIRO_FORMAS_PAGAMENTO WHERE (CD_FORMA_PAGAMENTO = " & Codigo_Pesquisado & ")"
                ' The -1 options value leaves the command type unspecified, so ADO decides how to
                ' treat the SQL text.
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)
                ' Clearing the code right after the query makes the early exit at the top apply
                ' until a caller sets a new code.
                Codigo_Pesquisado = Nothing
                Sql = String.Empty
                '========================================================================================
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                Else
                    ' IsNumeric returns False for DBNull, so a null column leaves its text box
                    ' untouched instead of raising an error.
                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_Codigo.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then lbl_Cod.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                    If IsNumeric(.Fields("CD_CARTEIRA_PDV").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA_PDV").Value
                    If IsNumeric(.Fields("CD_TABELA_CONTABIL").Value) Then txt_Tabela_Contabil.Text = .Fields("CD_TABELA_CONTABIL").Value
                    If IsNumeric(.Fields("VL_MAXIMO_DESCONTO").Value) Then txt_VlMaximoDesconto.Text = .Fields("VL_MAXIMO_DESCONTO").Value
                    If IsNumeric(.Fields("PR_MAXIMO_DESCONTO").Value) Then txt_PrMaximoDesconto.Text = .Fields("PR_MAXIMO_DESCONTO").Value
                    If IsNumeric(.Fields("PR_MAXIMO_DESCONTO_PRODUTO_PROMOCAO").Value) Then txt_PrMaximoDesconto_Produto_Promocao.Text = .Fields("PR_MAXIMO_DESCONTO_PRODUTO_PROMOCAO").Value
                    If IsNumeric(.Fields("VL_ADICIONAL_PARCELAS").Value) Then txt_VlAdicional.Text = .Fields("VL_ADICIONAL_PARCELAS").Value
                    If IsNumeric(.Fields("PR_ADICIONAL_PARCELAS").Value) Then txt_PrAdicional.Text = .Fields("PR_ADICIONAL_PARCELAS").Value
                    If IsNumeric(.Fields("PR_ADMINISTRADORA_TEF").Value) Then txt_PrAdministradora_TEF.Text = .Fields("PR_ADMINISTRADORA_TEF").Value
                    If IsNumeric(.Fields("PR_TABELA_PRECO_MARKUP").Value) Then txt_PrMarkup_Tabela_Preco.Text = .Fields("PR_TABELA_PRECO_MARKUP").Value
                    If IsNumeric(.Fields("PR_COMISSAO").Value) Then txt_PrComissao.Text = .Fields("PR_COMISSAO").Value
                    If IsNumeric(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) Then txt_VlMinimo_Venda_Descontos.Text = .Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value
                    If IsNumeric(.Fields("PR_DESCONTO_SUGERIDO").Value) Then txt_PrDesconto_Sugerido.Text = .Fields("PR_DESCONTO_SUGERIDO").Value
                    If IsNumeric(.Fields("VL_MINIMO_PARCELA").Value) Then txt_VlMinimo_Parcela.Text = .Fields("VL_MINIMO_PARCELA").Value
                    If IsNumeric(.Fields("PR_INDICE_VENDA").Value) Then txt_PrIndice_Venda.Text = .Fields("PR_INDICE_VENDA").Value
                    If IsNumeric(.Fields("PR_JURO_COMPOSTO").Value) Then txt_PrJuro_Composto.Text = .Fields("PR_JURO_COMPOSTO").Value
                    If IsNumeric(.Fields("CD_ENTIDADE_TEF").Value) Then txt_Entidade.Text = .Fields("CD_ENTIDADE_TEF").Value
                    If IsNumeric(.Fields("NR_DIA_PADRAO_VENCIMENTO").Value) Then txt_NrDia_Padrao_Vencimento.Text = .Fields("NR_DIA_PADRAO_VENCIMENTO").Value
                    If IsNumeric(.Fields("NR_DIA_PADRAO_DA_VIRADA").Value) Then txt_NrDia_Padrao_Virada.Text = .Fields("NR_DIA_PADRAO_DA_VIRADA").Value
                    If IsNumeric(.Fields("CD_MOEDA").Value) Then txt_Moeda.Text = .Fields("CD_MOEDA").Value
                    If IsNumeric(.Fields("CD_STATUS_SITUACAO_FLUXOGRAMA_ORCAMENTOS").Value) Then txt_Status_Situacao_Fluxo_Orcamentos.Text = .Fields("CD_STATUS_SITUACAO_FLUXOGRAMA_ORCAMENTOS").Value
                    If IsNumeric(.Fields("CD_BANDEIRA").Value) Then txtBandeira.Text = .Fields("CD_BANDEIRA").Value
                    If IsNumeric(.Fields("CD_TABELA_CONTABIL_PDV").Value) Then txtTabelaContabil.Text = .Fields("CD_TABELA_CONTABIL_PDV").Value
                    ' Description columns are only copied when not null, because assigning DBNull
                    ' to Text would fail.
                    If Not IsDBNull(.Fields("DS_BANDEIRA").Value) Then lblBandeira.Text = .Fields("DS_BANDEIRA").Value
                    If Not IsDBNull(.Fields("DS_TABELA_CONTABIL_PDV").Value) Then lblTabelaContabil.Text = .Fields("DS_TABELA_CONTABIL_PDV").Value
                    If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                    If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO_ECF").Value) Then txt_NomeCupom_Fiscal.Text = .Fields("DS_FORMA_PAGAMENTO_ECF").Value
                    If Not IsDBNull(.Fields("DS_EXTENSAO_CONTABIL_FR_PGTO").Value) Then txt_Extensao_Contabil.Text = .Fields("DS_EXTENSAO_CONTABIL_FR_PGTO").Value
                    ' IsDate filters out null or non-date values, so these labels keep their prior
                    ' text in that case.
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    ' Each flag is converted to Int32 and used directly as the combo index, so a
                    ' Boolean True selects item 1 and False selects item 0. A DBNull here makes
                    ' Convert.ToInt32 throw, which jumps to the Catch block and leaves every later
                    ' control unfilled.
                    cmb_VerificarCredito.SelectedIndex = Convert.ToInt32(.Fields("X_VERIFICA_CREDITO").Value)
                    ' This assignment has no Convert call and relies on VB's implicit conversion
                    ' of the field value to the Integer index.
                    cmb_Tipo_Pagto.SelectedIndex = .Fields("CD_TIPO_PAGAMENTO").Value
                    cmb_X_PDV.SelectedIndex = Convert.ToInt32(.Fields("X_PDV").Value)
                    cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGATORIO_SENHA_SUPERVISOR_FECHAMENTO_VENDA").Value)
                    cmb_X_PDV_CONSULTA_CHEQUE.SelectedIndex = Convert.ToInt32(.Fields("X_PDV_CONSULTA_CHEQUE").Value)
                    cmb_VerificaParcelas.SelectedIndex = Convert.ToInt32(.Fields("X_VERIFICA_PARCELAS").Value)
                    cmb_TEF.SelectedIndex = Convert.ToInt32(.Fields("X_TEF").Value)
                    cmb_TEF_POS.SelectedIndex = Convert.ToInt32(.Fields("X_TEF_POS").Value)
                    cmbParcelamento.SelectedIndex = Convert.ToInt32(.Fields("NR_PARCELAMENTO").Value)
                    cmb_Carne.SelectedIndex = Convert.ToInt32(.Fields("X_CARNE").Value)
                    cmb_Cheque.SelectedIndex = Convert.ToInt32(.Fields("X_CHEQUE").Value)
                    cmb_Entrada_Percentual.SelectedIndex = Convert.ToInt32(.Fields("X_ENTRADA_PERCENTUAL").Value)
                    cmb_Entrada_Valor.SelectedIndex = Convert.ToInt32(.Fields("X_ENTRADA_VALOR").Value)
                    cmb_Copia_Cupom.SelectedIndex = Convert.ToInt32(.Fields("X_COPIA_CUPOM").Value)
                    cmb_Abre_Gaveta_Dinheiro.SelectedIndex = Convert.ToInt32(.Fields("X_ABRE_GAVETA_PDV").Value)
                    cmb_Caixa_Diario.SelectedIndex = Convert.ToInt32(.Fields("X_CAIXA_DIARIO").Value)
                    cmb_Contas_Receber.SelectedIndex = Convert.ToInt32(.Fields("X_CONTAS_ARECEBER").Value)
                    cmb_GerarDiferencaPrimeiraParcela.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_DIFERENCA_PRIMEIRA_PARCELA").Value)
                    cmb_Exibir_Somente_Compra.SelectedIndex = Convert.ToInt32(.Fields("X_SOMENTE_COMPRA").Value)
                    cmb_Exibir_Somente_Venda.SelectedIndex = Convert.ToInt32(.Fields("X_SOMENTE_VENDA").Value)
                    cmb_Total_IPI_Primeira_Parcela.SelectedIndex = Convert.ToInt32(.Fields("X_IPI_PRIMEIRA_PARCELA").Value)
                    cmb_Total_ICMSST_Primeira_Parcela.SelectedIndex = Convert.ToInt32(.Fields("X_ICMSST_PRIMEIRA_PARCELA").Value)
                    cmb_Somar_Total_FCP_ST_Primeira_Parcela.SelectedIndex = Convert.ToInt32(.Fields("X_SOMAR_FCPST_PRIMEIRA_PARCELA").Value)
                    cmb_Desconta_Retencao.SelectedIndex = Convert.ToInt32(.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value)
                    cmb_Integracao_web.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRACAO_PEDIDO_WEB").Value)
                    cmb_Geral_Condicao_Especial.SelectedIndex = Convert.ToInt32(.Fields("X_GERAL_CONDICAO_ESPECIAL").Value)
                    cmb_Desconta_Retencao_Pis_Cofins.SelectedIndex = Convert.ToInt32(.Fields("X_DESCONTA_RETENCAO_PIS_COFINS_PARCELAS").Value)
                    cmb_Total_Frete_Primeira_Parcela.SelectedIndex = Convert.ToInt32(.Fields("X_FRETE_PRIMEIRA_PARCELA").Value)
                    cmb_Calcular_Adicional_Primeira_Parcela.SelectedIndex = Convert.ToInt32(.Fields("X_CALCULAR_ADICIONAL_PRIMEIRA_PARCELA").Value)
                    cmb_Padrao_Gerar_Financeiro_TEF.SelectedIndex = Convert.ToInt32(.Fields("NR_PADRAO_GERAR_FINANCEIRO_TEF").Value)
                    cmb_Detalhar_Parcelas_XML_NFe.SelectedIndex = Convert.ToInt32(.Fields("X_DETALHAR_PARCELAS_XML_NFE").Value)
                    ' Like CD_TIPO_PAGAMENTO, this value is assigned without Convert, so the
                    ' stored number must be a valid index of the method combo.
                    cmb_Metodo_Calculo_Indice_Venda.SelectedIndex = .Fields("NR_METODO_INDICE_VENDA").Value
                    cmb_Desconta_Retencao_Primeira_Parcela.SelectedIndex = Convert.ToInt32(.Fields("X_DESCONTA_RETENCOES_PRIMEIRA_PARCELA").Value)
                    cmb_Gerar_Financeiro_NF_Entidade_TEF.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA").Value)
                    cmb_Metodo_Titulos_Vencimento_Fim_Semana.SelectedIndex = Convert.ToInt32(.Fields("NR_METODO_TITULOS_VENCIDO_FIM_SEMANA").Value)
                    cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV.SelectedIndex = Convert.ToInt32(.Fields("X_ABRIR_DETALHAMENTO_PARCELAS_FECHAMENTO_VENDA_PDV").Value)
                    ' The NFe payment code is formatted to two digits plus a hyphen, so 3 becomes
                    ' "03-". FindString then returns the first item that starts with that prefix,
                    ' or -1 if none does.
                    cmb_Tipo_Pagamento_NFCe.SelectedIndex = _
                        cmb_Tipo_Pagamento_NFCe.FindString(Format(CDbl(.Fields("NR_FORMA_PAGAMENTO_NFE").Value), "00") & "-")
                    cmb_Imprimir_Comprovante_Troca.SelectedIndex = Convert.ToInt32(.Fields("X_IMPRIMIR_COMPROVANTE_TROCA_PDV").Value)
                    cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)
                    ' If no item matched the NFe code prefix, the first item is selected so the
                    ' combo is never left empty.
                    If cmb_Tipo_Pagamento_NFCe.SelectedIndex = -1 Then
                        cmb_Tipo_Pagamento_NFCe.SelectedIndex = 0
                    End If
                    cmbExibirQrCode.SelectedIndex = Convert.ToInt32(.Fields("NR_EXIBIR_QR_CODE").Value)
                    cmbTransacaoDadosPos.SelectedIndex = Convert.ToInt32(.Fields("X_DADOS_TRANSACAO_POS").Value)
                    ' Unlike the flags above, a null X_GERA_NFCE is tolerated and selects index 0.
                    cmbGerarNFCE.SelectedIndex = If(Not TbFrPagto.Fields("X_GERA_NFCE").Value.Equals(DBNull.Value), _
                                                     Convert.ToInt32(TbFrPagto.Fields("X_GERA_NFCE").Value), 0)
                    ' A null X_IGNORAR_CONTABILIZACAO_FINANCEIRA is treated the same way and falls
                    ' back to index 0.
                    cmbIgnorarContabilizacaoFinanceira.SelectedIndex = If(Not TbFrPagto.Fields("X_IGNORAR_CONTABILIZACAO_FINANCEIRA").Value.Equals(DBNull.Value), _
                     Convert.ToInt32(TbFrPagto.Fields("X_IGNORAR_CONTABILIZACAO_FINANCEIRA").Value), 0)
                    ' The field value is assigned straight to Checked, which depends on implicit
                    ' conversion to Boolean.
                    ckxPadraoEcommerce.Checked = .Fields("X_PADRAO_ECOMMERCE").Value
                    ' The e-commerce payment code is also used directly as the combo index, so
                    ' both must stay in the same order.
                    cbxFormaPagamentoEcommerce.SelectedIndex = .Fields("CD_FORMA_PAGAMENTO_ECOMMERCE").Value
                    If Not IsDBNull(.Fields("NR_CARTEIRA_DIGITAL").Value) Then txtCarteiraDigital.Text = .Fields("NR_CARTEIRA_DIGITAL").Value
                    ' This runs even when NR_CARTEIRA_DIGITAL is null, and then uses whatever text
                    ' the box already held.
                    CarregaDescricaoCarteira(txtCarteiraDigital.Text)
                    ' Any non-null import type checks the box, but a null never unchecks it, so a
                    ' check from a previous record can remain.
                    If Not IsDBNull(TbFrPagto.Fields("NR_TIPO_PADRAO_IMPORTACAO").Value) Then chkPadraoTipoPagamento.Checked = True

                    ' Creation and update user names are only copied when the view supplies them.
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    If Not IsDBNull(.Fields("DS_CARTEIRA_PDV").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA_PDV").Value
                    If Not IsDBNull(.Fields("DS_ENTIDADE_TEF").Value) Then lbl_Entidade.Text = .Fields("DS_ENTIDADE_TEF").Value
                    If Not IsDBNull(.Fields("DS_MOEDA").Value) Then lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                    If Not IsDBNull(.Fields("DS_STATUS_SITUACAO_FLUXOGRAMA_ORCAMENTOS").Value) Then lbl_Status_Situacao_Fluxo_Orcamentos.Text = .Fields("DS_STATUS_SITUACAO_FLUXOGRAMA_ORCAMENTOS").Value
                    ' The current account follows the same pattern as the other codes: a numeric
                    ' code fills the text box and a non-null description fills the label.
                    If IsNumeric(.Fields("CD_CONTA_CORRENTE").Value) Then txt_ContaCorrente.Text = .Fields("CD_CONTA_CORRENTE").Value
                    If Not IsDBNull(.Fields("DS_CONTA_CORRENTE").Value) Then lbl_ContaCorrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                    ' Only a True value changes the checkbox, and nothing here clears it
                    ' otherwise.
                    If TbFrPagto.Fields("X_VINCULAR_PAGAMENTO").Value = True Then
                        chkVincularPagamentoDfe.Checked = True
                    End If
                End If
            End With
            ' Branch links for this payment method are fetched only when
            ' validarFiliaisCarteiraPagamento is set.
            If validarFiliaisCarteiraPagamento Then
                BuscarFiliaisFormaPagamento()
            End If
            ' Stores the text of the focused control in txt_DescCampo after loading. The null
            ' check avoids an error when no control has focus.
            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text
            ' The intervals grid and the button state are refreshed only after all fields are
            ' filled, and "Pronto." is shown only when every step finishes without an exception.
            Carrega_Grid_Intervalos()
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The reported error combines the exception message with the current method's name,
            ' obtained through reflection, plus the form name.
            Trata_Erros(ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
