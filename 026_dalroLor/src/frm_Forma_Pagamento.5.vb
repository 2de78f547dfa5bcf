' Saves one payment-method record from the form's controls into TBL_FINANCEIRO_FORMAS_PAGAMENTO
' through the ADO recordset TbFrPagto. Gravar first checks two uniqueness rules against other
' rows: the default import type, through ValidarTipoPadraoImportacao, and the default eCommerce
' form. It then flags required fields on frm_Principal's shared error provider and stops if any
' flag remains. Otherwise it appends a new row, or edits the current one when lbl_Cod already
' holds a number, copies each control into its column and calls Update. It then may link branches,
' reads back the new identity on insert and reloads the record through Localizar.
Partial Public Class frm_Forma_Pagamento
    Inherits System.Windows.Forms.Form

    ' Commands of Busca_DataHora_Servidor: 1 date, 3 time, 4 date and time.
    Private Enum DataHoraServidor As Byte
        ''' <summary>
        ''' Only the date-and-time command is declared here, and Gravar passes it to stamp
        ''' DT_ATUALIZACAO with the server clock instead of the workstation clock.
        ''' </summary>
        BuscarDataHoraBD = 4
    End Enum

#Region "Rotinas"

    ''' <summary>
    ''' Runs validation, then the write, inside one Try block, so a failure at any step after the
    ''' recordset edit starts lands in the Catch, which discards the pending row before reporting.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            ' The save button's enabled state gates the whole routine, whatever the caller, and
            ' leaving here shows no message.
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Tab is queued to move focus off the control being edited, so its leave and
            ' validation handlers can run while DoEvents pumps messages, before any value is read.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Pumps the message queue so the status text repaints and the queued Tab is processed
            ' before the checks.
            Application.DoEvents()
            ' Runs before every check, so the checks see the values as Formata_Campos leaves them.
            Formata_Campos()

            ' The lookup runs only when this method is marked as the default import type, and its
            ' result then blocks the save. A result of 0 means no other method holds that
            ' type.
            Dim codigoFormaPagamento = If(chkPadraoTipoPagamento.Checked, ValidarTipoPadraoImportacao(), 0)
            ' Example: if method 7 already holds import type 3 and this form has the box checked,
            ' the message cites code 7 and nothing is saved.
            If codigoFormaPagamento > 0 AndAlso chkPadraoTipoPagamento.Checked Then
                MsgBox($"Já existe a forma de pagamento código {codigoFormaPagamento} com o padrão de tipo de pagamento informado.", MsgBoxStyle.Information, "Atenção")
                Exit Sub
            End If

            ' This lookup always runs, but its result blocks only when the eCommerce box is
            ' checked, the code found is positive and it differs from txt_Codigo. Because the
            ' comparison is on text, finding this same record (12 against "12") does not block. A
            ' result of 0 never blocks.
            codigoFormaPagamento = ValidarFormaPagamentoPadraoEcommerce()
            If codigoFormaPagamento.ToString <> txt_Codigo.Text AndAlso ckxPadraoEcommerce.Checked Then
                If (codigoFormaPagamento > 0) Then
                    MsgBox($"Já existe a forma de pagamento código {codigoFormaPagamento} com o padrão de Formas eCommerce: {cbxFormaPagamentoEcommerce.SelectedItem} informado.", MsgBoxStyle.Information, "Atenção")
                    Exit Sub
                End If
            End If

            ' Only sets the flag here; whether saving stops is decided once, by the error-provider
            ' check further down.
            If (Trim(txt_FrPagto.Text) = "") Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nome da Forma de Pagamento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' When index 1 of cmb_X_PDV is chosen, the fiscal-receipt name and the wallet code
            ' become required. Each check either sets its message or passes an empty one, so a
            ' field fixed since the last attempt no longer blocks.
            If cmb_X_PDV.SelectedIndex = 1 Then
                If (Trim(txt_NomeCupom_Fiscal.Text) = "") Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NomeCupom_Fiscal, "Nome da Forma de Pagamento no Cupom Fiscal é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NomeCupom_Fiscal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                If (Trim(txt_Carteira.Text) = "") Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The entity code must be numeric when the TEF-entity financial option is at index 1.
            ' Any other choice clears the entity message, so it cannot block a save.
            If cmb_Gerar_Financeiro_NF_Entidade_TEF.SelectedIndex = 1 Then
                If Not IsNumeric(txt_Entidade.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório Caso o Campo Gerar Financeiro NF para Entidades TEF = SIM.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' When the DF-e payment link is checked, a blank or whitespace-only checking account
            ' is flagged.
            If chkVincularPagamentoDfe.Checked Then
                If String.IsNullOrWhiteSpace(txt_ContaCorrente.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_ContaCorrente, "Código da Conta Corrente é Obrigatório Caso o Campo Víncular Pagamento no DF-e Estiver Marcado.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_ContaCorrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' All flags set above are judged together at this point. On any flag, a single message
            ' is shown and Seta_Foco_Erro gets the same provider and form, and nothing is written.
            If (Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub

            End If


            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbFrPagto 'Gravar

                Dim ComandoSQL As String = ""
                ' An unopened recordset is opened with the filter CD_FORMA_PAGAMENTO = 0, so
                ' AddNew has the table's columns. The cursor is dynamic with pessimistic locking.
                ' An already open recordset keeps its current row, and the assignments below edit
                ' that row.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    ComandoSQL = "SELECT TBL_FINANCEIRO_FORMAS_PAGAMENTO.* " & _
                                        "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                                        "WHERE (CD_FORMA_PAGAMENTO = 0)"
                    .Open(ComandoSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    ComandoSQL = String.Empty
                End If

                ' A non-numeric lbl_Cod means a new record. Only then is a row appended and the
                ' creating user stored, while CD_USUARIOAT is overwritten on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("DS_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                ' Most choices are stored as SelectedIndex, so the stored number depends on each
                ' combo's item order. Reordering items changes the meaning of values already
                ' saved.
                .Fields("X_VERIFICA_CREDITO").Value = cmb_VerificarCredito.SelectedIndex
                .Fields("CD_TIPO_PAGAMENTO").Value = cmb_Tipo_Pagto.SelectedIndex
                .Fields("X_PDV").Value = cmb_X_PDV.SelectedIndex
                .Fields("X_OBRIGATORIO_SENHA_SUPERVISOR_FECHAMENTO_VENDA").Value = cmb_Obrigatorio_Senha_Supervisor_Fechamento_Venda.SelectedIndex
                .Fields("X_PDV_CONSULTA_CHEQUE").Value = cmb_X_PDV_CONSULTA_CHEQUE.SelectedIndex
                .Fields("X_VERIFICA_PARCELAS").Value = cmb_VerificaParcelas.SelectedIndex
                .Fields("X_TEF").Value = cmb_TEF.SelectedIndex
                .Fields("X_TEF_POS").Value = cmb_TEF_POS.SelectedIndex
                .Fields("X_CAIXA_DIARIO").Value = cmb_Caixa_Diario.SelectedIndex
                .Fields("X_CONTAS_ARECEBER").Value = cmb_Contas_Receber.SelectedIndex
                .Fields("X_CARNE").Value = cmb_Carne.SelectedIndex
                .Fields("X_CHEQUE").Value = cmb_Cheque.SelectedIndex
                .Fields("X_ENTRADA_PERCENTUAL").Value = cmb_Entrada_Percentual.SelectedIndex
                .Fields("X_COPIA_CUPOM").Value = cmb_Copia_Cupom.SelectedIndex
                .Fields("X_ABRE_GAVETA_PDV").Value = cmb_Abre_Gaveta_Dinheiro.SelectedIndex
                .Fields("X_GERAR_DIFERENCA_PRIMEIRA_PARCELA").Value = cmb_GerarDiferencaPrimeiraParcela.SelectedIndex
                .Fields("X_SOMENTE_COMPRA").Value = cmb_Exibir_Somente_Compra.SelectedIndex
                .Fields("X_SOMENTE_VENDA").Value = cmb_Exibir_Somente_Venda.SelectedIndex
                .Fields("X_IPI_PRIMEIRA_PARCELA").Value = cmb_Total_IPI_Primeira_Parcela.SelectedIndex
                .Fields("X_ICMSST_PRIMEIRA_PARCELA").Value = cmb_Total_ICMSST_Primeira_Parcela.SelectedIndex
                .Fields("X_SOMAR_FCPST_PRIMEIRA_PARCELA").Value = cmb_Somar_Total_FCP_ST_Primeira_Parcela.SelectedIndex
                .Fields("X_DESCONTA_RETENCAO_PARCELAS").Value = cmb_Desconta_Retencao.SelectedIndex
                .Fields("X_INTEGRACAO_PEDIDO_WEB").Value = cmb_Integracao_web.SelectedIndex
                .Fields("X_GERAL_CONDICAO_ESPECIAL").Value = cmb_Geral_Condicao_Especial.SelectedIndex
                .Fields("X_DESCONTA_RETENCAO_PIS_COFINS_PARCELAS").Value = cmb_Desconta_Retencao_Pis_Cofins.SelectedIndex
                .Fields("X_FRETE_PRIMEIRA_PARCELA").Value = cmb_Total_Frete_Primeira_Parcela.SelectedIndex
                .Fields("X_CALCULAR_ADICIONAL_PRIMEIRA_PARCELA").Value = cmb_Calcular_Adicional_Primeira_Parcela.SelectedIndex
                .Fields("X_ENTRADA_VALOR").Value = cmb_Entrada_Valor.SelectedIndex
                .Fields("NR_PARCELAMENTO").Value = cmbParcelamento.SelectedIndex
                .Fields("NR_PADRAO_GERAR_FINANCEIRO_TEF").Value = cmb_Padrao_Gerar_Financeiro_TEF.SelectedIndex
                .Fields("X_DETALHAR_PARCELAS_XML_NFE").Value = cmb_Detalhar_Parcelas_XML_NFe.SelectedIndex
                ' Stores the first two characters of the NFC-e payment type text. An item starting
                ' with "03" stores "03", and an empty text stores an empty string.
                .Fields("NR_FORMA_PAGAMENTO_NFE").Value = Mid(cmb_Tipo_Pagamento_NFCe.Text, 1, 2)
                .Fields("NR_METODO_INDICE_VENDA").Value = cmb_Metodo_Calculo_Indice_Venda.SelectedIndex
                .Fields("X_DESCONTA_RETENCOES_PRIMEIRA_PARCELA").Value = cmb_Desconta_Retencao_Primeira_Parcela.SelectedIndex
                .Fields("X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA").Value = cmb_Gerar_Financeiro_NF_Entidade_TEF.SelectedIndex
                .Fields("NR_METODO_TITULOS_VENCIDO_FIM_SEMANA").Value = cmb_Metodo_Titulos_Vencimento_Fim_Semana.SelectedIndex
                .Fields("X_ABRIR_DETALHAMENTO_PARCELAS_FECHAMENTO_VENDA_PDV").Value = cmb_Abrir_Detalhamento_Parcelas_Fechamento_Venda_PDV.SelectedIndex
                .Fields("X_IMPRIMIR_COMPROVANTE_TROCA_PDV").Value = cmb_Imprimir_Comprovante_Troca.SelectedIndex

                ' A blank fiscal-receipt name is written as DBNull, not as an empty string.
                If Trim(txt_NomeCupom_Fiscal.Text) <> "" Then
                    .Fields("DS_FORMA_PAGAMENTO_ECF").Value = txt_NomeCupom_Fiscal.Text
                Else
                    .Fields("DS_FORMA_PAGAMENTO_ECF").Value = System.DBNull.Value
                End If

                ' Each optional code below is written only when IsNumeric accepts the text,
                ' otherwise DBNull. The two day fields are the exception and fall back to 0.
                If IsNumeric(txt_Carteira.Text) Then
                    .Fields("CD_CARTEIRA_PDV").Value = txt_Carteira.Text
                Else
                    .Fields("CD_CARTEIRA_PDV").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Tabela_Contabil.Text) Then
                    .Fields("CD_TABELA_CONTABIL").Value = txt_Tabela_Contabil.Text
                Else
                    .Fields("CD_TABELA_CONTABIL").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Entidade.Text) Then
                    .Fields("CD_ENTIDADE_TEF").Value = txt_Entidade.Text
                Else
                    .Fields("CD_ENTIDADE_TEF").Value = System.DBNull.Value
                End If

                If IsNumeric(txtTabelaContabil.Text) Then
                    .Fields("CD_TABELA_CONTABIL_PDV").Value = txtTabelaContabil.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_PDV").Value = System.DBNull.Value
                End If

                ' A non-numeric due day stores 0 rather than NULL, and the cutover day below
                ' follows the same rule.
                If IsNumeric(txt_NrDia_Padrao_Vencimento.Text) Then
                    .Fields("NR_DIA_PADRAO_VENCIMENTO").Value = txt_NrDia_Padrao_Vencimento.Text
                Else
                    .Fields("NR_DIA_PADRAO_VENCIMENTO").Value = 0
                End If

                If IsNumeric(txt_NrDia_Padrao_Virada.Text) Then
                    .Fields("NR_DIA_PADRAO_DA_VIRADA").Value = txt_NrDia_Padrao_Virada.Text
                Else
                    .Fields("NR_DIA_PADRAO_DA_VIRADA").Value = 0
                End If

                If IsNumeric(txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                Else
                    .Fields("CD_MOEDA").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Status_Situacao_Fluxo_Orcamentos.Text) Then
                    .Fields("CD_STATUS_SITUACAO_FLUXOGRAMA_ORCAMENTOS").Value = txt_Status_Situacao_Fluxo_Orcamentos.Text
                Else
                    .Fields("CD_STATUS_SITUACAO_FLUXOGRAMA_ORCAMENTOS").Value = System.DBNull.Value
                End If

                If IsNumeric(txtBandeira.Text) Then
                    .Fields("CD_BANDEIRA").Value = txtBandeira.Text
                Else
                    .Fields("CD_BANDEIRA").Value = System.DBNull.Value
                End If

                If IsNumeric(txtCarteiraDigital.Text) Then
                    .Fields("NR_CARTEIRA_DIGITAL").Value = txtCarteiraDigital.Text
                Else
                    .Fields("NR_CARTEIRA_DIGITAL").Value = System.DBNull.Value
                End If

                ' The checking account is only tested for blank text, not for being numeric,
                ' before it is stored.
                If Trim(txt_ContaCorrente.Text) <> "" Then
                    .Fields("CD_CONTA_CORRENTE").Value = txt_ContaCorrente.Text
                Else
                    .Fields("CD_CONTA_CORRENTE").Value = System.DBNull.Value
                End If

                ' The DF-e link checkbox is stored as a Boolean.
                If chkVincularPagamentoDfe.Checked Then
                    TbFrPagto.Fields("X_VINCULAR_PAGAMENTO").Value = True
                Else
                    TbFrPagto.Fields("X_VINCULAR_PAGAMENTO").Value = False
                End If

                .Fields("NR_EXIBIR_QR_CODE").Value = cmbExibirQrCode.SelectedIndex
                .Fields("X_DADOS_TRANSACAO_POS").Value = cmbTransacaoDadosPos.SelectedIndex
                .Fields("X_GERA_NFCE").Value = cmbGerarNFCE.SelectedIndex
                ' CDbl converts with the current culture. Empty or non-numeric text in any of
                ' these boxes throws, and the Catch then cancels the row being built.
                .Fields("PR_ADMINISTRADORA_TEF").Value = CDbl(txt_PrAdministradora_TEF.Text)
                .Fields("VL_MAXIMO_DESCONTO").Value = CDbl(txt_VlMaximoDesconto.Text)
                .Fields("PR_MAXIMO_DESCONTO").Value = CDbl(txt_PrMaximoDesconto.Text)
                .Fields("PR_MAXIMO_DESCONTO_PRODUTO_PROMOCAO").Value = CDbl(txt_PrMaximoDesconto_Produto_Promocao.Text)
                .Fields("VL_ADICIONAL_PARCELAS").Value = CDbl(txt_VlAdicional.Text)
                .Fields("PR_ADICIONAL_PARCELAS").Value = CDbl(txt_PrAdicional.Text)
                .Fields("PR_TABELA_PRECO_MARKUP").Value = CDbl(txt_PrMarkup_Tabela_Preco.Text)
                .Fields("PR_COMISSAO").Value = CDbl(txt_PrComissao.Text)

                .Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value = CDbl(txt_VlMinimo_Venda_Descontos.Text)
                .Fields("PR_DESCONTO_SUGERIDO").Value = CDbl(txt_PrDesconto_Sugerido.Text)
                .Fields("VL_MINIMO_PARCELA").Value = CDbl(txt_VlMinimo_Parcela.Text)
                .Fields("PR_INDICE_VENDA").Value = CDbl(txt_PrIndice_Venda.Text)
                .Fields("PR_JURO_COMPOSTO").Value = CDbl(txt_PrJuro_Composto.Text)

                ' Stores the same integer that ValidarTipoPadraoImportacao searches for, e.g. "03"
                ' becomes 3. An unchecked box stores NULL, so this record stops holding any
                ' default import type.
                If chkPadraoTipoPagamento.Checked Then
                    .Fields("NR_TIPO_PADRAO_IMPORTACAO").Value = Convert.ToInt32(cmb_Tipo_Pagamento_NFCe.SelectedItem.Substring(0, 2))
                Else
                    .Fields("NR_TIPO_PADRAO_IMPORTACAO").Value = System.DBNull.Value
                End If

                .Fields("X_PADRAO_ECOMMERCE").Value = ckxPadraoEcommerce.Checked
                ' The eCommerce form index is stored even when the eCommerce default box is
                ' unchecked.
                .Fields("CD_FORMA_PAGAMENTO_ECOMMERCE").Value = cbxFormaPagamentoEcommerce.SelectedIndex

                If Trim(txt_Extensao_Contabil.Text) <> "" Then
                    .Fields("DS_EXTENSAO_CONTABIL_FR_PGTO").Value = txt_Extensao_Contabil.Text
                Else
                    .Fields("DS_EXTENSAO_CONTABIL_FR_PGTO").Value = System.DBNull.Value
                End If

                .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
                ' Asks the server for date and time with command 4, keeping the update stamp on
                ' the database clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(DataHoraServidor.BuscarDataHoraBD)
                .Fields("X_IGNORAR_CONTABILIZACAO_FINANCEIRA").Value = cmbIgnorarContabilizacaoFinanceira.SelectedIndex

                ' Writes the new or edited row. Any database error jumps to the Catch before the
                ' identity or reload steps run.
                .Update()
            End With

            ' Branch linking runs only after the row is written, and only when
            ' validarFiliaisCarteiraPagamento is true.
            If validarFiliaisCarteiraPagamento Then
                VincularFiliaisFormaPagamento()
            End If


            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' For a new record the identity is read only after Update. The code is then stored in
            ' Codigo_Pesquisado so Localizar reloads the form from what was saved.
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = Busca_Identity("TBL_FINANCEIRO_FORMAS_PAGAMENTO")
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen. CancelUpdate is called only when the recordset is positioned
            ' on a row, which discards the half-filled new or edited values.
            If TbFrPagto.State = 1 AndAlso Not TbFrPagto.BOF AndAlso Not TbFrPagto.EOF Then TbFrPagto.CancelUpdate()
            ' Appends the running method's name to the message so the error report shows which
            ' routine failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the code of another payment method that holds the selected import type, with 0
    ''' passed as the fallback. When txt_Codigo is numeric, that record is excluded. Example: code
    ''' 12 with an item starting "03" gives WHERE CD_FORMA_PAGAMENTO &lt;&gt; 12 AND
    ''' NR_TIPO_PADRAO_IMPORTACAO = 3.
    ''' </summary>
    Private Function ValidarTipoPadraoImportacao() As Integer
        ' The trailing AND joins this optional filter to the type filter. With no numeric code,
        ' the condition is empty and every row is searched.
        Dim condicao = If(IsNumeric(txt_Codigo.Text), $"CD_FORMA_PAGAMENTO <> {txt_Codigo.Text} AND", "")
        Dim SqlConsulta = $"SELECT TOP 1 CD_FORMA_PAGAMENTO FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE {condicao} NR_TIPO_PADRAO_IMPORTACAO = {Convert.ToInt32(cmb_Tipo_Pagamento_NFCe.SelectedItem.Substring(0, 2))}"
        Return retornarValorConsulta(Of Integer)(SqlConsulta, 0, False)
    End Function

#End Region


End Class
