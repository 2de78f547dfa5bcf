' Saves the order-configuration screen as a row of TBL_CONFIGURACOES_PEDIDOS through the ADODB
' recordset TbConfiguracao_Pedidos. Gravar first checks the required codes with the main form's
' ErrorProvider. When creating, it refuses a second configuration for the same company and branch.
' It then copies the controls into the recordset's fields and calls Update. Whether it inserts or
' edits is decided by lbl_Cod: non-numeric text means a new row, whose identity is read back
' afterwards before Localizar is called.
#Region "Imports"

Imports ADODB
Imports Mivorio.Empresarial.IntegracaoTalroLix


#End Region

Partial Public Class frm_Pedidos_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the form, then inserts or updates the configuration row; every failure inside is
    ''' routed to Trata_Erros instead of propagating to the caller.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            ' Returns silently when saving is disabled, so keyboard shortcuts or menu calls cannot
            ' save while the button is off.
            If Not btn_Salvar.Enabled Then Exit Sub

            ' Sends TAB to the active window so focus leaves the control being edited before its
            ' text is read below.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint before the checks run on the UI thread.
            Application.DoEvents()

            ' Validação dos Campos.
            If Not IsNumeric(txt_Empresa.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Each failed check only marks its control and does not exit, so one pass flags every
            ' missing code; the decision to stop is taken once, after all checks.
            If Not IsNumeric(txt_Filial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Carteira.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_FrPagto.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Frete.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)


            ' The period is required only when automated integration is set to something other
            ' than the first option; with index 0 an empty period is accepted and later stored as
            ' NULL.
            If cmbIntegracaoAutomatizada.SelectedIndex <> 0 Then
                If String.IsNullOrEmpty(cmbIntegracaoAutomatizadaTempo.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, cmbIntegracaoAutomatizadaTempo, "Período Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If


            ' Verifica_ErrorProvider reports whether any control on this form still carries an
            ' error, which covers every mark set above; focus is moved to a flagged control before
            ' leaving.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' A non-numeric lbl_Cod means no record has been loaded yet, so this save will insert.
            If Not IsNumeric(lbl_Cod.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração para a Filial."
                Application.DoEvents()

                ' Uniqueness per company and branch is checked only for inserts; a non-empty
                ' CD_FILIAL result means a row already exists, e.g. company 1 and branch 2 already
                ' saved, and the save is abandoned.
                If Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FILIAL", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_FILIAL = " & txt_Filial.Text, "", "") <> "" Then
                    MsgBox("Já Existe uma Configuração de Pedidos para a Filial Atual.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            With TbConfiguracao_Pedidos
                ' State 0 is adStateClosed; the filter CD_CONFIGURACAO = 0 opens the table with
                ' pessimistic locking, and this recordset is then used as the target for AddNew.
                If .State = 0 Then
                    Dim Sql As String = "SELECT * FROM DBO.TBL_CONFIGURACOES_PEDIDOS WHERE (CD_CONFIGURACAO = 0)"
                    ' When the recordset is already open, the fields below are written to whatever
                    ' row it is currently positioned on.
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                ' The creating user is stamped only on insert, while CD_USUARIOAT below is
                ' overwritten on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                ' Empresa, Filial, Carteira, FrPagto and Frete are numeric at this point because
                ' of the checks above; Moeda is optional and becomes NULL when it is not a number.
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                If IsNumeric(txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                Else
                    .Fields("CD_MOEDA").Value = DBNull.Value
                End If
                .Fields("CD_FRETE").Value = txt_Frete.Text
                ' Option combos are stored by SelectedIndex, so the stored value is the position
                ' of the item in the list; reordering or inserting items changes the meaning of
                ' rows already saved.
                .Fields("X_USA_RESTRICAO").Value = cmb_Restricoes.SelectedIndex
                .Fields("X_PERMITIR_ITEM_VALOR_ZERO").Value = cmb_Permitir_Produto_Zerado.SelectedIndex
                .Fields("X_PERMITIR_SERVICO_VALOR_ZERO").Value = cmb_Permitir_Servico_Zerado.SelectedIndex
                .Fields("X_OBS_CARTEIRA_NF").Value = cmb_Gerar_Carteira_Obs_NF.SelectedIndex
                .Fields("X_OBS_FORMA_PAGAMENTO_NF").Value = cmb_Gerar_FrPagto_Obs_NF.SelectedIndex
                .Fields("X_OBS_VENDEDOR_NF").Value = cmb_Gerar_Vendedor_Obs_NF.SelectedIndex
                .Fields("X_CALCULA_DESCONTO").Value = cmb_Calcula_VlDesconto.SelectedIndex
                .Fields("X_VALIDA_ESTOQUE").Value = cmb_Validar_Estoque.SelectedIndex
                .Fields("X_VALIDA_ESTOQUE_QUANTIDADE_PEDIDO_ANTERIOR").Value = cmb_Validar_Estoque_Outros_Pedidos.SelectedIndex
                ' Check boxes are written as their Boolean Checked state, unlike the combos, which
                ' store indexes.
                .Fields("X_RESTRICAO_PR_DESCONTO_ITEM_FORMA_PAGAMENTO").Value = ckb_PrDesconto_Item_Superior_FrPagto.Checked
                .Fields("NR_TELA_PEDIDO_PENDENTE_ABRIR").Value = cmb_Abre_Pedidos.SelectedIndex
                .Fields("NR_METODO_VALOR_UNITARIO_FATURAMENTO").Value = cmb_Metodo_VlUnitario.SelectedIndex
                .Fields("NR_METODO_DESCONTO_RATEADO").Value = cmb_Metodo_DescontoRateado.SelectedIndex
                .Fields("X_ENVIAR_EMAIL").Value = cmb_Enviar_Email.SelectedIndex
                .Fields("X_GERAR_ITENS_ORDEM_ALFABETICA").Value = cmb_Ordem_Alfabetica.SelectedIndex
                .Fields("X_EXIBIR_ITENS_PESQUISA").Value = cmb_Exibir_Itens_Pesquisa.SelectedIndex
                .Fields("X_EXIBIR_DADOS_ESTOQUE").Value = cmb_Exibir_Dados_Estoque.SelectedIndex
                .Fields("X_FINALIZA_ORDEM_PRODUCAO_GERADA").Value = cmb_Finaliza_OS.SelectedIndex
                .Fields("X_ATUALIZA_VALOR_VENDA_ALTERA_FORMA_PAGAMENTO").Value = cmb_Atualiza_Valor_Venda_FrPagto.SelectedIndex
                .Fields("X_ATUALIZA_VALOR_VENDA_ALTERA_CARTEIRA").Value = cmb_Atualiza_Valor_Venda_Carteira.SelectedIndex
                .Fields("X_AGRUPAR_PRODUTOS_IMPORTACAO").Value = cmb_Agrupar_Produtos.SelectedIndex
                .Fields("X_EXPORTAR_OBS_ORDEM_PRODUCAO").Value = cmb_Exportar_OBS_Ordem_Producao.SelectedIndex
                .Fields("X_OBSERVACAO_OBRIGATORIA_WEB").Value = cmb_Obrigatorio_Informar_Obs_Web.SelectedIndex
                .Fields("X_USA_CUSTO_MEDIO_IMPORTAR_OUTRAS_NF").Value = cmb_Custo_Medio_Importar_Outras_NF.SelectedIndex
                .Fields("X_GERAR_PARCELAS_DT_ENTREGA").Value = cmb_Parcelas_DtEntrega.SelectedIndex
                .Fields("X_EXIBIR_PEDIDOS_STATUS_PERDIDO_IMPORTACAO").Value = cmb_Exibir_Perdidos_Importacao.SelectedIndex
                .Fields("X_VALIDAR_SALDO_IMPORTACAO_PARCIAL").Value = cmb_Validar_Saldo_Importacao_Parcial.SelectedIndex
                .Fields("X_EXPORTAR_PARCELAS_NF").Value = cmb_Exportar_Parcelas_NF.SelectedIndex
                .Fields("X_EXPORTAR_CODIGO_PEDIDO_OBS_NF").Value = cmb_Exportar_Cod_Pedido_OBS_NF.SelectedIndex
                .Fields("X_ATUALIZA_VEICULO_MONTAGEM_CARGA").Value = cmb_Atualiza_Veiculo_Montagem_Carga.SelectedIndex
                .Fields("X_ATUALIZA_TRANSPORTADOR_MONTAGEM_CARGA").Value = cmb_Atualiza_Transportador_Montagem_Carga.SelectedIndex
                .Fields("X_INFORMA_VALOR_UNITARIO_FRETE_PEDIDO_WEB").Value = Cmb_Informa_Valor_Unitario_Frete_Pedido_Web.SelectedIndex
                .Fields("X_ADICIONAR_EMAIL_ENTIDADE_OBS_NF").Value = cmb_Adicionar_Email_Cliente_OBS_NF.SelectedIndex
                .Fields("X_EXIBIR_CONSULTA_ESTOQUE_LOTES").Value = cmb_Exibir_Consulta_Estoque_Lote.SelectedIndex
                .Fields("X_VALIDAR_VENDAS_APRAZO").Value = cmb_Validar_Vendas_APrazo.SelectedIndex
                .Fields("X_EXPORTAR_OBS_ITEM").Value = cmb_Exportar_Obs_Item.SelectedIndex
                .Fields("X_PERMITIR_FATURAR_PEDIDO_OP_PENDENTE").Value = cmb_Permitir_Faturar_PD_OP_Pendente.SelectedIndex
                .Fields("X_ZERAR_DESCONTO_ALTERAR_FORMA_PAGAMENTO").Value = cmb_Zerar_Desconto_Alterar_FrPagto.SelectedIndex
                .Fields("X_FATURAMENTO_RAPIDO").Value = cmb_Faturamento_Rapido.SelectedIndex
                .Fields("X_ATUALIZA_REGRA_OBS_GERAR_NF").Value = cmb_Regra_Obs_Gerar_NF.SelectedIndex
                .Fields("X_EXIBIR_OUTRAS_NF_FATURAMENTO_AGRUPADO").Value = cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido.SelectedIndex
                .Fields("X_GRAVAR_OBS_ITEM_ORDEM_PRODUCAO").Value = cmb_Gravar_OBS_Item_OP.SelectedIndex
                .Fields("X_GERAR_SALDO_INTEGRAL").Value = cmb_Gerar_Saldo_Integral.SelectedIndex
                .Fields("X_OBRIGATORIO_INFORMAR_TIPO_PEDIDO").Value = cmb_Obrigatorio_Informar_Tipo_Pedido.SelectedIndex
                .Fields("X_USA_COMANDO_PEDIDO_WEB").Value = cmb_Utiliza_Comando.SelectedIndex
                .Fields("X_USA_MODELO_PEDIDO_WEB").Value = cmb_Utiliza_Modelo.SelectedIndex
                .Fields("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").Value = cmb_Validar_Melhor_Dia_Forma_Pagamento.SelectedIndex
                .Fields("X_OBRIGATORIO_INFORMAR_NUMERO_ORDEM_ENTREGA").Value = cmb_Obriga_Nro_Ordem_Entrega.SelectedIndex
                .Fields("X_GERAR_PARCELAS_IMPRESSAO").Value = cmb_Gerar_Parcelas_Impressao.SelectedIndex
                .Fields("X_GERAR_OBSERVACAO_REGRA_AUTOMATICO").Value = cmb_Gerar_Regra_Observacoes_Automaticamente.SelectedIndex
                .Fields("X_GERAR_REQUISICAO_IMPORTAR_COTEPE").Value = cmb_Gerar_Requisicao_Importar_Cotep1704.SelectedIndex
                .Fields("X_OBRIGATORIO_INFORMAR_DATA_ENTREGA_ITENS").Value = cmb_Obrigatorio_Informar_Data_Entrega_Itens.SelectedIndex
                .Fields("X_OBRIGATORIO_INFORMAR_TRANSPORTADOR").Value = cmb_Obrigatorio_Informar_Transportador.SelectedIndex
                .Fields("X_SOLICITA_BLOQUEIO_PENDENCIA_FINANCEIRA").Value = cmb_Bloquear_Pendencia_Financeira.SelectedIndex
                .Fields("X_EXIBE_ESTOQUE_ALMOXARIFADO_PEDIDO_RAPIDO").Value = cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido.SelectedIndex
                .Fields("X_EXIBIR_ADIANTAMENTO_CLIENTE").Value = cmb_Adiantamento_Cliente.SelectedIndex
                .Fields("X_PROCESSAR_IMPOSTOS_PEDIDOS_APIEMPRESARIAL_SERVERAPP").Value = cmb_ProcessarImpostosApiEmpresarialServerApp.SelectedIndex
                .Fields("X_AMBIENTE_MOBILE").Value = cmbAmbienteIntegracaoMobile.SelectedIndex
                .Fields("X_INTEGRACAO_AUTOMATIZADA").Value = cmbIntegracaoAutomatizada.SelectedIndex
                .Fields("NR_PLATAFORMA_INTEGRACAO").Value = cmbPlataformaIntegracao.SelectedIndex
                ' The selected item's text, with all spaces removed (for example "A B" becomes
                ' "AB"), is handed to ValidarStatusPedidoLojaIntegrada, and its result is stored;
                ' with no item selected, SelectedItem is Nothing, and the call fails into the
                ' Catch block.
                .Fields("NR_STATUS_PEDIDO_INTEGRACAO").Value = ValidarStatusPedidoLojaIntegrada(Me.cmbImportarPedidosStatusEspecifico.SelectedItem.Replace(" ", ""))
                .Fields("X_INTEGRAR_GRADE_TRIBUTARIA").Value = cmbIntegrarGradeTributaria.SelectedIndex
                .Fields("X_INTEGRAR_CODIGO_INTELIGENTE_MATERIAL").Value = cmbIntegrarProdutoPorCodigoInteligente.SelectedIndex
                .Fields("X_ENVIA_BLOQUEIO").Value = cmbEnviaBloqueio.SelectedIndex

                ' The eight Mercos integration switches are saved as independent Booleans; none
                ' depends on another here.
                .Fields("X_INTEGRAR_PRODUTOS_MERCOS").Value = cbIntegrarProdutosMercos.Checked
                .Fields("X_INTEGRAR_PROMOCOES_MERCOS").Value = cbIntegrarPromocoesMercos.Checked
                .Fields("X_IMPORTAR_CLIENTES_MERCOS").Value = cbImportarClientesMercos.Checked
                .Fields("X_EXPORTAR_CLIENTES_MERCOS").Value = cbExportarClientesMercos.Checked
                .Fields("X_INTEGRAR_FINANCEIRO_MERCOS").Value = cbIntegrarFinanceiroMercos.Checked
                .Fields("X_INTEGRAR_ESTOQUE_MERCOS").Value = cbIntegrarEstoqueMercos.Checked
                .Fields("X_INTEGRAR_PEDIDOS_MERCOS").Value = cbIntegrarPedidosMercos.Checked
                .Fields("X_INTEGRAR_NOTASFISCAIS_MERCOS").Value = cbIntegrarNotasFiscaisMercos.Checked

                .Fields("NR_TIPO_INTEGRACAO").Value = cmbTipoIntegracao.SelectedIndex

                ' An empty period becomes NULL; otherwise the combo text is written as typed, so
                ' its format must be one the column accepts.
                If String.IsNullOrEmpty(cmbIntegracaoAutomatizadaTempo.Text) Then
                    .Fields("DT_INTEGRACAO_AUTOMATIZADA_MOBILE").Value = DBNull.Value
                Else
                    .Fields("DT_INTEGRACAO_AUTOMATIZADA_MOBILE").Value = cmbIntegracaoAutomatizadaTempo.Text
                End If


                ' Series, warehouse and order-type codes are optional: non-numeric text, including
                ' blank, is stored as NULL rather than failing.
                If IsNumeric(txt_Serie_Padrao_NF.Text) Then
                    .Fields("CD_SERIE_PADRAO_NF").Value = txt_Serie_Padrao_NF.Text
                Else
                    .Fields("CD_SERIE_PADRAO_NF").Value = DBNull.Value
                End If

                If IsNumeric(txt_Serie_Padrao_NFS.Text) Then
                    .Fields("CD_SERIE_PADRAO_NFS").Value = txt_Serie_Padrao_NFS.Text
                Else
                    .Fields("CD_SERIE_PADRAO_NFS").Value = DBNull.Value
                End If

                If IsNumeric(txt_NrRegistros_Ultimas_Vendas_Pedidos.Text) Then
                    .Fields("NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_PEDIDOS").Value = txt_NrRegistros_Ultimas_Vendas_Pedidos.Text
                Else
                    ' The history count defaults to 0 instead of NULL when the text is not
                    ' numeric.
                    .Fields("NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_PEDIDOS").Value = 0
                End If

                If IsNumeric(txt_Almoxarifado.Text) Then
                    .Fields("CD_ALMOXARIFADO_PADRAO").Value = txt_Almoxarifado.Text
                Else
                    .Fields("CD_ALMOXARIFADO_PADRAO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Tipo_Pedido.Text) Then
                    .Fields("CD_TIPO_PEDIDO_PADRAO").Value = txt_Tipo_Pedido.Text
                Else
                    .Fields("CD_TIPO_PEDIDO_PADRAO").Value = DBNull.Value
                End If


                ' Trim is used only for the emptiness test, so whitespace-only text saves NULL,
                ' while any other text is stored untrimmed.
                If Trim(txt_Tipo_Item_OP.Text) <> "" Then
                    .Fields("DS_TIPO_ITEM_ORDEM_PRODUTO").Value = txt_Tipo_Item_OP.Text
                Else
                    .Fields("DS_TIPO_ITEM_ORDEM_PRODUTO").Value = DBNull.Value
                End If

                If Trim(txtChaveApi.Text) <> "" Then
                    .Fields("DS_CHAVE_API").Value = txtChaveApi.Text
                Else
                    .Fields("DS_CHAVE_API").Value = DBNull.Value
                End If

                If Trim(txtChaveAplicacao.Text) <> "" Then
                    .Fields("DS_CHAVE_APLICACAO").Value = txtChaveAplicacao.Text
                Else
                    .Fields("DS_CHAVE_APLICACAO").Value = DBNull.Value
                End If

                If Trim(txtChaveApiNota.Text) <> "" Then
                    .Fields("DS_CHAVE_API_NOTA").Value = txtChaveApiNota.Text
                Else
                    .Fields("DS_CHAVE_API_NOTA").Value = DBNull.Value
                End If

                .Fields("NR_INTERVALO_INTEGRACAO").Value = Me.cmbIntervalo.SelectedIndex

                If Trim(Me.txtEntidadeIntermediadora.Text <> "") Then
                    .Fields("CD_ENTIDADE_INTERMEDIADORA").Value = txtEntidadeIntermediadora.Text
                Else
                    .Fields("CD_ENTIDADE_INTERMEDIADORA").Value = DBNull.Value
                End If

                If Trim(Me.txtVendedorPadraoPluggTo.Text <> "") Then
                    .Fields("CD_ENTIDADE_INTERMEDIADORA").Value = txtVendedorPadraoPluggTo.Text
                Else
                    .Fields("CD_ENTIDADE_INTERMEDIADORA").Value = DBNull.Value
                End If

                If Trim(Me.txtMobileChaveAplicacao.Text <> "") Then
                    .Fields("DS_MOBILE_CHAVE_APLICACAO").Value = txtMobileChaveAplicacao.Text
                Else
                    .Fields("DS_MOBILE_CHAVE_APLICACAO").Value = DBNull.Value
                End If

                If Trim(Me.txtMobileChaveEmpresa.Text <> "") Then
                    .Fields("DS_MOBILE_CHAVE_EMPRESA").Value = txtMobileChaveEmpresa.Text
                Else
                    .Fields("DS_MOBILE_CHAVE_EMPRESA").Value = DBNull.Value
                End If

                If Trim(Me.txtUsuarioPlugTo.Text <> "") Then
                    .Fields("DS_USUARIO_PLUGTO").Value = txtUsuarioPlugTo.Text
                Else
                    .Fields("DS_USUARIO_PLUGTO").Value = DBNull.Value
                End If

                If Trim(Me.txtSenhaPlugTo.Text <> "") Then
                    .Fields("DS_SENHA_PLUGTO").Value = txtSenhaPlugTo.Text
                Else
                    .Fields("DS_SENHA_PLUGTO").Value = DBNull.Value
                End If

                ' The update timestamp comes from the server via Busca_DataHora_Servidor, not from
                ' the local clock.
                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                ' Update commits either the new row from AddNew or the edits to the current row.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Buscando Código Inserido.
            If Not IsNumeric(lbl_Cod.Text) Then
                ' The identity is read only after an insert; for an edit, lbl_Cod already holds
                ' the key.
                lbl_Cod.Text = Funcoes.Busca_Identity("TBL_CONFIGURACOES_PEDIDOS")
            End If
            ' CLng relies on lbl_Cod being numeric here; the saved key is placed in
            ' Variaveis.Codigo_Pesquisado before Localizar runs.
            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Call Localizar()

            ' Alterando o Status Textual para Pronto.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen; pending changes or an AddNew are cancelled only when the
            ' recordset is positioned on a row, so it is not left in edit mode for the next save.
            If TbConfiguracao_Pedidos.State = 1 AndAlso Not TbConfiguracao_Pedidos.BOF AndAlso Not TbConfiguracao_Pedidos.EOF Then TbConfiguracao_Pedidos.CancelUpdate()
            ' The message appended with the method name identifies where the error came from for
            ' Trata_Erros.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
