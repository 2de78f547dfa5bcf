' Loads one order-settings record into this form, picked by the code left in the shared
' Variaveis.Codigo_Pesquisado, and spreads its columns over the form's text boxes, labels, combos
' and check boxes. Localizar reads and then clears that shared code, reopens the form-level
' recordset TbConfiguracao_Pedidos on the database object DBO.SEL_CONFIGURACOES_PEDIDOS, and
' copies the single row field by field. Code, date and text columns are guarded, so a Null leaves
' the control as it was. The option columns are turned straight into combo indexes or check
' states, so a Null or out-of-range value there aborts the load through the Catch block. Status
' text on frm_Principal and the Loading_Inicia/Loading_Fim pair frame the work, and only a load
' that reaches the end calls Controla_Botoes(4).
Imports System.Runtime.CompilerServices
Imports nMivorio.Utilitarios
Imports Mivorio.SuporteOnline

Partial Public Class frm_Pedidos_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "Procedures Locais"

    ''' <summary>
    ''' Fills the form from the record whose code the caller left in Variaveis.Codigo_Pesquisado; it
    ''' takes no parameter and returns nothing, and its whole effect is on controls, the shared code
    ''' and the status bar.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' Zero means no record was chosen, so the method returns before touching the status
            ' bar, the loading display or the recordset.
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)
            ' Application.DoEvents processes pending window messages, so this text is painted
            ' before the query below blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            ' This is paired with the Loading_Fim(False) calls below.
            Loading_Inicia(False)

            ' The recordset is a form-level object reused on every call, so each search replaces
            ' whatever it held before.
            With TbConfiguracao_Pedidos
                ' A State of 1 is ADO's open state; an ADO Recordset that is still open cannot be
                ' opened again, so it is closed first.
                If .State = 1 Then .Close()

                ' The code is concatenated as a number, e.g. a code of 7 gives "SELECT * FROM
                ' DBO.SEL_CONFIGURACOES_PEDIDOS WHERE (CD_CONFIGURACAO = 7)", so at most the rows
                ' with that code come back.
                Dim sSql As String = "SELECT * FROM DBO.SEL_CONFIGURACOES_PEDIDOS " & _
                                     "WHERE (CD_CONFIGURACAO = " & Variaveis.Codigo_Pesquisado & ")"

                ' With the connection argument omitted, Open uses the ActiveConnection already set
                ' on TbConfiguracao_Pedidos; the cursor is dynamic with pessimistic locking.
                .Open(sSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' The shared code is cleared as soon as the query has run, before the row count is
                ' checked, so a code with no matching row is also used up and a repeated call
                ' exits at the zero check.
                Variaveis.Codigo_Pesquisado = 0
                sSql = String.Empty

                ' With no row the controls keep their earlier contents, and only the loading
                ' display is closed.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' IsNumeric returns False for DBNull, so a Null code leaves its text box holding
                ' its previous value instead of raising an error; e.g. a Null CD_FILIAL keeps
                ' whatever txt_Filial already showed.
                If IsNumeric(.Fields("CD_CONFIGURACAO").Value) = True Then lbl_Cod.Text = .Fields("CD_CONFIGURACAO").Value
                If IsNumeric(.Fields("CD_EMPRESA").Value) = True Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) = True Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) = True Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) = True Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_MOEDA").Value) = True Then txt_Moeda.Text = .Fields("CD_MOEDA").Value
                If IsNumeric(.Fields("CD_FRETE").Value) = True Then txt_Frete.Text = .Fields("CD_FRETE").Value
                If IsNumeric(.Fields("CD_SERIE_PADRAO_NF").Value) = True Then txt_Serie_Padrao_NF.Text = .Fields("CD_SERIE_PADRAO_NF").Value
                If IsNumeric(.Fields("CD_SERIE_PADRAO_NFS").Value) = True Then txt_Serie_Padrao_NFS.Text = .Fields("CD_SERIE_PADRAO_NFS").Value
                If IsNumeric(.Fields("NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_PEDIDOS").Value) = True Then txt_NrRegistros_Ultimas_Vendas_Pedidos.Text = .Fields("NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_PEDIDOS").Value
                If IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) = True Then txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                If IsNumeric(.Fields("CD_TIPO_PEDIDO_PADRAO").Value) = True Then txt_Tipo_Pedido.Text = .Fields("CD_TIPO_PEDIDO_PADRAO").Value

                ' Text columns are guarded with IsDBNull instead, because any non-Null text is
                ' accepted as it is.
                If IsDBNull(.Fields("DS_TIPO_ITEM_ORDEM_PRODUTO").Value) = False Then txt_Tipo_Item_OP.Text = .Fields("DS_TIPO_ITEM_ORDEM_PRODUTO").Value

                ' These three columns are assigned without conversion or guard, relying on Visual
                ' Basic's implicit conversion, so the stored number is the list position itself: 0
                ' selects the first entry, 2 the third.
                cmb_Abre_Pedidos.SelectedIndex = .Fields("NR_TELA_PEDIDO_PENDENTE_ABRIR").Value
                cmb_Metodo_VlUnitario.SelectedIndex = .Fields("NR_METODO_VALOR_UNITARIO_FATURAMENTO").Value
                cmb_Metodo_DescontoRateado.SelectedIndex = .Fields("NR_METODO_DESCONTO_RATEADO").Value
                ' Each option column becomes a list position through Convert.ToInt32: 0 or False
                ' selects the first entry and 1 or True the second. A Null value makes
                ' Convert.ToInt32 throw, and a number past the end of the list makes SelectedIndex
                ' throw, so either one ends the load in the Catch block with the later controls
                ' unfilled.
                cmb_Restricoes.SelectedIndex = Convert.ToInt32(.Fields("X_USA_RESTRICAO").Value)
                cmb_Permitir_Produto_Zerado.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_ITEM_VALOR_ZERO").Value)
                cmb_Permitir_Servico_Zerado.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_SERVICO_VALOR_ZERO").Value)
                cmb_Gerar_Carteira_Obs_NF.SelectedIndex = Convert.ToInt32(.Fields("X_OBS_CARTEIRA_NF").Value)
                cmb_Gerar_FrPagto_Obs_NF.SelectedIndex = Convert.ToInt32(.Fields("X_OBS_FORMA_PAGAMENTO_NF").Value)
                cmb_Gerar_Vendedor_Obs_NF.SelectedIndex = Convert.ToInt32(.Fields("X_OBS_VENDEDOR_NF").Value)
                cmb_Calcula_VlDesconto.SelectedIndex = Convert.ToInt32(.Fields("X_CALCULA_DESCONTO").Value)
                ' The integer is converted implicitly to Boolean, so any non-zero value checks the
                ' box and 0 clears it.
                ckb_PrDesconto_Item_Superior_FrPagto.Checked = Convert.ToInt32(.Fields("X_RESTRICAO_PR_DESCONTO_ITEM_FORMA_PAGAMENTO").Value)
                cmb_Enviar_Email.SelectedIndex = Convert.ToInt32(.Fields("X_ENVIAR_EMAIL").Value)
                cmb_Validar_Estoque.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDA_ESTOQUE").Value)
                cmb_Validar_Estoque_Outros_Pedidos.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDA_ESTOQUE_QUANTIDADE_PEDIDO_ANTERIOR").Value)
                cmb_Ordem_Alfabetica.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_ITENS_ORDEM_ALFABETICA").Value)
                cmb_Exibir_Itens_Pesquisa.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_ITENS_PESQUISA").Value)
                cmb_Exibir_Dados_Estoque.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_DADOS_ESTOQUE").Value)
                cmb_Finaliza_OS.SelectedIndex = Convert.ToInt32(.Fields("X_FINALIZA_ORDEM_PRODUCAO_GERADA").Value)
                cmb_Atualiza_Valor_Venda_FrPagto.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_VALOR_VENDA_ALTERA_FORMA_PAGAMENTO").Value)
                cmb_Atualiza_Valor_Venda_Carteira.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_VALOR_VENDA_ALTERA_CARTEIRA").Value)
                cmb_Agrupar_Produtos.SelectedIndex = Convert.ToInt32(.Fields("X_AGRUPAR_PRODUTOS_IMPORTACAO").Value)
                cmb_Exportar_OBS_Ordem_Producao.SelectedIndex = Convert.ToInt32(.Fields("X_EXPORTAR_OBS_ORDEM_PRODUCAO").Value)
                cmb_Obrigatorio_Informar_Obs_Web.SelectedIndex = Convert.ToInt32(.Fields("X_OBSERVACAO_OBRIGATORIA_WEB").Value)
                cmb_Custo_Medio_Importar_Outras_NF.SelectedIndex = Convert.ToInt32(.Fields("X_USA_CUSTO_MEDIO_IMPORTAR_OUTRAS_NF").Value)
                Cmb_Informa_Valor_Unitario_Frete_Pedido_Web.SelectedIndex = Convert.ToInt32(.Fields("X_INFORMA_VALOR_UNITARIO_FRETE_PEDIDO_WEB").Value)
                cmb_Parcelas_DtEntrega.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_PARCELAS_DT_ENTREGA").Value)
                cmb_Exibir_Perdidos_Importacao.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_PEDIDOS_STATUS_PERDIDO_IMPORTACAO").Value)
                cmb_Validar_Saldo_Importacao_Parcial.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_SALDO_IMPORTACAO_PARCIAL").Value)
                cmb_Exportar_Parcelas_NF.SelectedIndex = Convert.ToInt32(.Fields("X_EXPORTAR_PARCELAS_NF").Value)
                cmb_Exportar_Cod_Pedido_OBS_NF.SelectedIndex = Convert.ToInt32(.Fields("X_EXPORTAR_CODIGO_PEDIDO_OBS_NF").Value)
                cmb_Atualiza_Veiculo_Montagem_Carga.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_VEICULO_MONTAGEM_CARGA").Value)
                cmb_Atualiza_Transportador_Montagem_Carga.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_TRANSPORTADOR_MONTAGEM_CARGA").Value)
                cmb_Adicionar_Email_Cliente_OBS_NF.SelectedIndex = Convert.ToInt32(.Fields("X_ADICIONAR_EMAIL_ENTIDADE_OBS_NF").Value)
                cmb_Exibir_Consulta_Estoque_Lote.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_CONSULTA_ESTOQUE_LOTES").Value)
                cmb_Validar_Vendas_APrazo.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_VENDAS_APRAZO").Value)
                cmb_Exportar_Obs_Item.SelectedIndex = Convert.ToInt32(.Fields("X_EXPORTAR_OBS_ITEM").Value)
                cmb_Permitir_Faturar_PD_OP_Pendente.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_FATURAR_PEDIDO_OP_PENDENTE").Value)
                cmb_Zerar_Desconto_Alterar_FrPagto.SelectedIndex = Convert.ToInt32(.Fields("X_ZERAR_DESCONTO_ALTERAR_FORMA_PAGAMENTO").Value)
                cmb_Faturamento_Rapido.SelectedIndex = Convert.ToInt32(.Fields("X_FATURAMENTO_RAPIDO").Value)
                cmb_Regra_Obs_Gerar_NF.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_REGRA_OBS_GERAR_NF").Value)
                cmb_Exibir_Outras_NF_Faturamento_Agrupado_Pedido.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_OUTRAS_NF_FATURAMENTO_AGRUPADO").Value)
                cmb_Gravar_OBS_Item_OP.SelectedIndex = Convert.ToInt32(.Fields("X_GRAVAR_OBS_ITEM_ORDEM_PRODUCAO").Value)
                cmb_Gerar_Saldo_Integral.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_SALDO_INTEGRAL").Value)
                cmb_Obrigatorio_Informar_Tipo_Pedido.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGATORIO_INFORMAR_TIPO_PEDIDO").Value)
                cmb_Validar_Melhor_Dia_Forma_Pagamento.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").Value)
                cmb_Obriga_Nro_Ordem_Entrega.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGATORIO_INFORMAR_NUMERO_ORDEM_ENTREGA").Value)
                cmb_Gerar_Parcelas_Impressao.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_PARCELAS_IMPRESSAO").Value)
                cmb_Gerar_Regra_Observacoes_Automaticamente.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_OBSERVACAO_REGRA_AUTOMATICO").Value)
                cmb_Gerar_Requisicao_Importar_Cotep1704.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_REQUISICAO_IMPORTAR_COTEPE").Value)
                cmb_Obrigatorio_Informar_Data_Entrega_Itens.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGATORIO_INFORMAR_DATA_ENTREGA_ITENS").Value)
                cmb_Obrigatorio_Informar_Transportador.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGATORIO_INFORMAR_TRANSPORTADOR").Value)
                cmb_Bloquear_Pendencia_Financeira.SelectedIndex = Convert.ToInt32(.Fields("X_SOLICITA_BLOQUEIO_PENDENCIA_FINANCEIRA").Value)
                cmb_Exibir_Estoque_Almoxarifado_Pedido_Rapido.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBE_ESTOQUE_ALMOXARIFADO_PEDIDO_RAPIDO").Value)
                cmb_Utiliza_Comando.SelectedIndex = Convert.ToInt32(.Fields("X_USA_COMANDO_PEDIDO_WEB").Value)
                cmb_Utiliza_Modelo.SelectedIndex = Convert.ToInt32(.Fields("X_USA_MODELO_PEDIDO_WEB").Value)
                cmb_Adiantamento_Cliente.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_ADIANTAMENTO_CLIENTE").Value)
                cmb_ProcessarImpostosApiEmpresarialServerApp.SelectedIndex = Convert.ToInt32(.Fields("X_PROCESSAR_IMPOSTOS_PEDIDOS_APIEMPRESARIAL_SERVERAPP").Value)
                cmbAmbienteIntegracaoMobile.SelectedIndex = Convert.ToInt32(.Fields("X_AMBIENTE_MOBILE").Value)
                cmbIntegracaoAutomatizada.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRACAO_AUTOMATIZADA").Value)
                cmbIntegrarGradeTributaria.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRAR_GRADE_TRIBUTARIA").Value)
                cmbIntegrarProdutoPorCodigoInteligente.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRAR_CODIGO_INTELIGENTE_MATERIAL").Value)
                cmbEnviaBloqueio.SelectedIndex = Convert.ToInt32(.Fields("X_ENVIA_BLOQUEIO").Value)
                ' These check boxes take the raw field value through implicit conversion, so the
                ' columns are expected to hold a Boolean or a number; a Null here also ends in the
                ' Catch block.
                cbIntegrarProdutosMercos.Checked = .Fields("X_INTEGRAR_PRODUTOS_MERCOS").Value
                cbIntegrarPromocoesMercos.Checked = .Fields("X_INTEGRAR_PROMOCOES_MERCOS").Value
                cbImportarClientesMercos.Checked = .Fields("X_IMPORTAR_CLIENTES_MERCOS").Value
                cbExportarClientesMercos.Checked = .Fields("X_EXPORTAR_CLIENTES_MERCOS").Value
                cbIntegrarFinanceiroMercos.Checked = .Fields("X_INTEGRAR_FINANCEIRO_MERCOS").Value
                cbIntegrarEstoqueMercos.Checked = .Fields("X_INTEGRAR_ESTOQUE_MERCOS").Value
                cbIntegrarPedidosMercos.Checked = .Fields("X_INTEGRAR_PEDIDOS_MERCOS").Value
                cbIntegrarNotasFiscaisMercos.Checked = .Fields("X_INTEGRAR_NOTASFISCAIS_MERCOS").Value
                cmbTipoIntegracao.SelectedIndex = Convert.ToInt32(.Fields("NR_TIPO_INTEGRACAO").Value)
                ' IsDate guards the date columns, and the control receives the date's default
                ' string form; a Null or non-date value leaves the previous text in place.
                If IsDate(.Fields("DT_INTEGRACAO_AUTOMATIZADA_MOBILE").Value) = True Then cmbIntegracaoAutomatizadaTempo.Text = .Fields("DT_INTEGRACAO_AUTOMATIZADA_MOBILE").Value
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' The status text changes between the option fields and the description fields,
                ' and DoEvents repaints it before the remaining assignments.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                ' Description columns fill the read-only labels beside the code text boxes; every
                ' one is Null-guarded, so a missing description keeps the label's previous text.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_EMPRESA").Value) = False Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                If IsDBNull(.Fields("DS_FILIAL").Value) = False Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If IsDBNull(.Fields("DS_CARTEIRA").Value) = False Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                If IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) = False Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                If IsDBNull(.Fields("DS_MOEDA").Value) = False Then lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                If IsDBNull(.Fields("DS_FRETE").Value) = False Then lbl_Frete.Text = .Fields("DS_FRETE").Value
                If IsDBNull(.Fields("DS_SERIE_PADRAO_NF").Value) = False Then lbl_Serie_Padrao_NF.Text = .Fields("DS_SERIE_PADRAO_NF").Value
                If IsDBNull(.Fields("DS_SERIE_PADRAO_NFS").Value) = False Then lbl_Serie_Padrao_NFS.Text = .Fields("DS_SERIE_PADRAO_NFS").Value
                If IsDBNull(.Fields("DS_ALMOXARIFADO_PADRAO").Value) = False Then lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                If IsDBNull(.Fields("DS_TIPO_PEDIDO_PADRAO").Value) = False Then lbl_Tipo_Pedido.Text = .Fields("DS_TIPO_PEDIDO_PADRAO").Value
                ' DS_ENTIDADE is written into two labels, so both show the same entity
                ' description.
                If IsDBNull(.Fields("DS_ENTIDADE").Value) = False Then lbl_entidade_Intermediadora.Text = .Fields("DS_ENTIDADE").Value
                If IsDBNull(.Fields("DS_ENTIDADE").Value) = False Then lbl_vendedorPadrao.Text = .Fields("DS_ENTIDADE").Value
                ' Integration keys and credentials are loaded into plain text boxes like the other
                ' fields.
                If IsDBNull(.Fields("DS_CHAVE_API").Value) = False Then txtChaveApi.Text = .Fields("DS_CHAVE_API").Value
                If IsDBNull(.Fields("DS_CHAVE_APLICACAO").Value) = False Then txtChaveAplicacao.Text = .Fields("DS_CHAVE_APLICACAO").Value
                If IsDBNull(.Fields("DS_CHAVE_API_NOTA").Value) = False Then txtChaveApiNota.Text = .Fields("DS_CHAVE_API_NOTA").Value
                ' Unlike the option columns above, this interval index is Null-guarded, so a Null
                ' leaves the combo's current selection.
                If IsDBNull(.Fields("NR_INTERVALO_INTEGRACAO").Value) = False Then cmbIntervalo.SelectedIndex = .Fields("NR_INTERVALO_INTEGRACAO").Value
                ' CD_ENTIDADE_INTERMEDIADORA fills two text boxes, matching the two labels filled
                ' from DS_ENTIDADE above.
                If IsNumeric(.Fields("CD_ENTIDADE_INTERMEDIADORA").Value) = True Then txtEntidadeIntermediadora.Text = .Fields("CD_ENTIDADE_INTERMEDIADORA").Value
                If IsNumeric(.Fields("CD_ENTIDADE_INTERMEDIADORA").Value) = True Then txtVendedorPadraoPluggTo.Text = .Fields("CD_ENTIDADE_INTERMEDIADORA").Value
                If IsDBNull(.Fields("DS_USUARIO_PLUGTO").Value) = False Then txtUsuarioPlugTo.Text = .Fields("DS_USUARIO_PLUGTO").Value
                If IsDBNull(.Fields("DS_SENHA_PLUGTO").Value) = False Then txtSenhaPlugTo.Text = .Fields("DS_SENHA_PLUGTO").Value
                If IsDBNull(.Fields("DS_MOBILE_CHAVE_APLICACAO").Value) = False Then txtMobileChaveAplicacao.Text = .Fields("DS_MOBILE_CHAVE_APLICACAO").Value
                If IsDBNull(.Fields("DS_MOBILE_CHAVE_EMPRESA").Value) = False Then txtMobileChaveEmpresa.Text = .Fields("DS_MOBILE_CHAVE_EMPRESA").Value
                ' This column is unguarded like the other option columns.
                cmbPlataformaIntegracao.SelectedIndex = Convert.ToInt32(.Fields("NR_PLATAFORMA_INTEGRACAO").Value)
                ' The stored status number first goes through ValidarStatusPedidoLojaIntegrada,
                ' and the value it returns, not the raw stored number, becomes the combo position.
                cmbImportarPedidosStatusEspecifico.SelectedIndex = ValidarStatusPedidoLojaIntegrada(Convert.ToInt32(.Fields("NR_STATUS_PEDIDO_INTEGRACAO").Value))

            End With

            ' Runs after the recordset block so that the focused control's freshly loaded text is
            ' what lands in Variaveis.txt_DescCampo; with no focused control the shared value is
            ' left as it was.
            If Me.ActiveControl IsNot Nothing Then
                Variaveis.txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Reached only when every assignment above succeeded, so only a full load goes on to
            ' Controla_Botoes(4) and the "Pronto." status.
            Call Loading_Fim(False)
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' GetCurrentMethod().Name gives "Localizar" here, so the message names the routine in
            ' which the query or a field conversion failed.
            Dim st_Mensagem As String = ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name
            ' The form's Name goes with the message to the shared handler Trata_Erros.
            Call Trata_Erros(st_Mensagem, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
